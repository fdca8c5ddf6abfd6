Namespace ClaimingResults
    ''' <summary>
    ''' Reply of an online patient verification.
    ''' </summary>
    Public Class OPVResult
        Public Property status As New OPVStatus
        Public Property patient As patient

        Public Sub New()
        End Sub

        ''' <summary>
        ''' Builds the status part for the card type ("Medicare" or "DVA") and an empty patient, for
        ''' replies that carry no patient.
        ''' </summary>
        Public Sub New(cardType As String)
            patient = New patient
            If cardType = "Medicare" Then status.medicare = New OPVCardStatus
            If cardType = "DVA" Then status.dva = New OPVCardStatus
        End Sub
    End Class

    Public Class OPVStatus
        Public Property medicare As OPVCardStatus
        Public Property dva As OPVCardStatus
    End Class

    Public Class OPVCardStatus
        Public Property code As Integer
        Public Property message As String
    End Class
End Namespace
