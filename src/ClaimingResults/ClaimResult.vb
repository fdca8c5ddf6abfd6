Imports DevExpress.Xpo
Imports myPractice.Data

Namespace ClaimingResults
    ''' <summary>
    ''' Reply of a claim, a claim status or a simulated processing request.
    ''' </summary>
    Public Class ClaimResult
        Public Property claimId As Integer
        Public Property message As String
        Public Property status As String
        Public Property transactionId As String
        Public Property errors As List(Of errors)
        Public _medicareClaimHistoryGUID As String

        ''' <summary>
        ''' Writes the status to the MedicareClaimHistory row with this GUID.
        ''' </summary>
        Public Sub UpdateStatus()
            Dim uow As New UnitOfWork
            Dim history = uow.GetObjectByKey(Of MedicareClaimHistory)(New Guid(_medicareClaimHistoryGUID))
            history.ClaimStatus = status
            If Not String.IsNullOrEmpty(message) Then history.ClaimMessage = message
            uow.CommitChanges()
        End Sub
    End Class
End Namespace
