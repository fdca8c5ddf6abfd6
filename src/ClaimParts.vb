''' <summary>
''' Plain property classes for the parts of a claim: assessment notes, benefits, lodgement flags
''' with a nested admission, dental detail, provider and request data. They carry no logic. Member
''' names keep their lowercase spelling as they stand, and every class can be built empty and filled
''' property by property.
''' </summary>
Public Class assessmentNote
    Public Property assessor() As String
    Public Property code() As String
    Public Property note() As String
End Class

Public Class benefit
    Public Property assessor() As String
    ''' <summary>
    ''' Decimal keeps money amounts exact, without binary floating-point rounding.
    ''' </summary>
    Public Property benefitPaid() As Decimal
End Class

Public Class flags
    Public Property hospitalInd() As Boolean
    Public Property serviceType() As String
    Public Property accountPaid() As Boolean
    Public Property dateOfLodgement() As String
    Public Property timeOfLodgement() As Integer
    ''' <summary>
    ''' The nested admission object stays Nothing unless it is assigned.
    ''' </summary>
    Public Property admission() As admission
    Public Property certifiedInd() As String
End Class

Public Class admission
    Public Property admissiondate() As String
    Public Property dischargeDate() As String
End Class

Public Class dental
    Public Property jaw() As String
    Public Property tooth() As Integer
    Public Property numberOfTeeth() As String
End Class

Public Class provider
    Public Property payee() As String
    Public Property servicing() As String
End Class

Public Class request
    ''' <summary>
    ''' Date is a Visual Basic keyword, so it needs brackets to be used as a property name.
    ''' </summary>
    Public Property [date]() As String
    Public Property provider() As String
    Public Property providerType() As String
    Public Property requestType() As String
    Public Property overrideCode() As String
End Class
