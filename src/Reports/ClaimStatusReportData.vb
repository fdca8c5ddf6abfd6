Imports DevExpress.Xpo

Namespace Reports
''' <summary>
''' Models a claim status record as nested classes. RootObject ties together flags, service items,
''' location, patient, provider and referral. The outer class only groups these types, and
''' NonPersistent on it keeps XPO from mapping it to storage.
''' </summary>
<NonPersistent()>
Public Class ClaimStatusReportData
    Public Class RootObject
        Public Property claimId As Integer
        Public Property flags As Flags
        Public Property items As List(Of Item)
        Public Property location As Location
        Public Property medicareClaimId As String
        Public Property patient As Patient
        Public Property provider As Provider
        Public Property referral As Referral
        Public Property status As String
        ''' <summary>
        ''' timeReceived must be an integer in the JSON, while timeSubmitted is Object so it can
        ''' take null or a value of any JSON type.
        ''' </summary>
        Public Property timeReceived As Integer
        Public Property timeSubmitted As Object
        Public Property transactionId As String
        Public Property type As String
    End Class

    Public Class Flags
        Public Property dateOfLodgement As String
        Public Property serviceType As String
    End Class

    ''' <summary>
    ''' This nested Item is separate from Reports.Item in the auth group data. Fields are reached
    ''' through the outer class name, as in ClaimStatusReportData.Item.
    ''' </summary>
    Public Class Item
        Public Property MedicareServiceId As String
        Public Property MedicareVoucherId As String
        Public Property chargeAmount As Double
        Public Property [date] As String
        Public Property itemNumber As String
    End Class

    Public Class Location
        Public Property name As String
        Public Property type As String
    End Class

    Public Class Dva
        Public Property number As String
    End Class

    Public Class Name
        Public Property family As String
        Public Property first As String
    End Class

    ''' <summary>
    ''' This nested Patient carries only the name, gender, birth date and DVA details. It has no
    ''' Medicare or address fields, unlike the patient class used for claims.
    ''' </summary>
    Public Class Patient
        Public Property dateOfBirth As String
        Public Property dva As Dva
        Public Property gender As String
        Public Property name As Name
    End Class

    Public Class Provider
        Public Property payee As String
        Public Property servicing As String
    End Class

    Public Class Referral
        Public Property [date] As String
        Public Property periodType As String
        Public Property provider As String
        Public Property providerType As String
    End Class
End Class
End Namespace
