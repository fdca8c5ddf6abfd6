Imports DevExpress.Xpo
Imports DevExpress.Data.Filtering
Imports myPractice.Data

' XpoDefault.DataLayer is one shared setting, so test classes must not run side by side.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class DataLayerTests
    ''' <summary>
    ''' xUnit builds a new instance for each test, so each test sets a new data layer. Every
    ''' parameterless UnitOfWork in that test then shares it.
    ''' </summary>
    Public Sub New()
        XpoDefault.DataLayer = New InMemoryDataLayer
    End Sub

    ''' <summary>
    ''' History builds a claim history row in the given unit of work. The row reaches the store only
    ''' when that unit commits.
    ''' </summary>
    Private Shared Function History(uow As UnitOfWork, appt As Appointments, claimId As Integer, transactionId As String, Optional cannotResubmit As Boolean = False) As MedicareClaimHistory
        Return New MedicareClaimHistory(uow) With {.Appointment = appt, .ClaimID = claimId, .ClaimTransactionID = transactionId, .CannotResubmit = cannotResubmit}
    End Function

    <Fact>
    Public Sub CommittedChangesReachOtherUnitsOfWorkAndDroppedOnesDoNot()
        Dim uow As New UnitOfWork
        Dim kept = History(uow, Nothing, 5, "T1")
        uow.CommitChanges()

        ' ClaimResult.UpdateStatus writes through its own unit of work.
        Dim result As New PelvaRio.ClaimingResults.ClaimResult With {.status = "PAID", .message = "done", ._medicareClaimHistoryGUID = kept.MedicareClaimHistoryGUID.ToString}
        ' The row is located by its GUID in text form. The check below reads it through a new unit
        ' of work, so PAID there proves the status was committed.
        result.UpdateStatus()
        Assert.Equal("PAID", New UnitOfWork().GetObjectByKey(Of MedicareClaimHistory)(kept.MedicareClaimHistoryGUID).ClaimStatus)

        Dim other As New UnitOfWork
        Dim row = other.GetObjectByKey(Of MedicareClaimHistory)(kept.MedicareClaimHistoryGUID)
        row.ClaimStatus = "CHANGED"
        Dim added = History(other, Nothing, 6, "T2")
        other.Delete(row)
        ' DropChanges discards all three pending changes in other: the status edit, the added T2
        ' row and the delete.
        other.DropChanges()

        Dim check As New UnitOfWork
        ' Exactly one row remains, because the added T2 row never reached the store.
        Assert.Equal(1, New XPCollection(Of MedicareClaimHistory)(check).Count)
        ' The status stays PAID because both the dropped CHANGED edit and the dropped delete are
        ' gone.
        Assert.Equal("PAID", check.GetObjectByKey(Of MedicareClaimHistory)(kept.MedicareClaimHistoryGUID).ClaimStatus)
        Assert.Null(check.GetObjectByKey(Of MedicareClaimHistory)(added.MedicareClaimHistoryGUID))
    End Sub

    <Fact>
    Public Sub ClaimCriteriaSelectTheRightRows()
        Dim uow As New UnitOfWork
        Dim appt As New Appointments(uow)
        Dim item As New InvoicesItems(uow)
        ' Only claimed meets every condition of both criteria below. Each other row fails one: a
        ' claim ID of 0, an empty transaction ID, CannotResubmit set, or a different appointment.
        Dim claimed = History(uow, appt, 7, "T1")
        claimed.InvoiceItem = item
        History(uow, appt, 0, "T2").InvoiceItem = item  ' rejected
        History(uow, appt, 8, "")                       ' no transaction
        History(uow, appt, 9, "T3", True)               ' cannot resubmit
        History(uow, New Appointments(uow), 10, "T4")   ' another appointment
        uow.CommitChanges()

        ' MedicareBase.AppointmentPreviouslyClaimed and RecordResult's criteria, as written there.
        Dim check As New UnitOfWork
        ' The appointment is compared with its GUID as quoted text. NOT IsNullOrEmpty removes the
        ' row whose transaction ID is "".
        Dim previous = New XPCollection(Of MedicareClaimHistory)(check, CriteriaOperator.Parse(String.Format("Appointment = '{0}' AND ClaimID <> 0 AND NOT IsNullOrEmpty(ClaimTransactionID) AND NOT CannotResubmit", appt.AppointmentGUID.ToString)))
        Assert.Equal({claimed.MedicareClaimHistoryGUID}, previous.Select(Function(h) h.MedicareClaimHistoryGUID))
        ' Here ClaimID is compared with the text '0', and the test expects the claim-ID-0 row to
        ' be excluded all the same.
        Dim source = New XPCollection(Of MedicareClaimHistory)(check, CriteriaOperator.Parse(String.Format("InvoiceItem = '{0}' AND ClaimID <> '0'", item.InvoiceItemGUID.ToString)))
        Assert.Equal({claimed.MedicareClaimHistoryGUID}, source.Select(Function(h) h.MedicareClaimHistoryGUID))
        ' The item's own collection holds both linked rows, the ID-0 one included, so only the
        ' criteria narrow them to one.
        Assert.Equal(2, check.GetObjectByKey(Of InvoicesItems)(item.InvoiceItemGUID).MedicareClaimHistory.Count)

        ' MedicareBase.GetProvider's criteria: a reference compares by its key, a Guid by its text.
        Dim user As New Users(uow) With {.UserID = 12}
        Dim here As New Locations(uow) With {.LocationID = 3}
        Dim fund = New Guid("11111111-1111-1111-1111-111111111111")
        Dim wanted As New ProviderDetails(uow) With {.User = user, .Location = here, .Active = True, .HealthFundGUID = fund}
        ' This row leaves Active unset, and Single below shows that Active = True excludes it.
        Dim inactive As New ProviderDetails(uow) With {.User = user, .Location = here, .HealthFundGUID = fund}
        uow.CommitChanges()
        ' HealthFundGUID may match either of two GUID strings; only the first is the fund set
        ' above.
        Dim providers = New XPCollection(Of ProviderDetails)(New UnitOfWork, CriteriaOperator.And(New CriteriaOperator() {
            ProviderDetails.Fields.User = 12, ProviderDetails.Fields.Location = 3, ProviderDetails.Fields.Active = True,
            CriteriaOperator.Or(New CriteriaOperator() {ProviderDetails.Fields.HealthFundGUID = "11111111-1111-1111-1111-111111111111",
                                                      ProviderDetails.Fields.HealthFundGUID = "22222222-2222-2222-2222-222222222222"})}))
        Assert.Same(wanted, providers.Single)
        ' The user ID is formatted into the criteria text as a bare number.
        Assert.Same(user, New XPCollection(Of Users)(New UnitOfWork, CriteriaOperator.Parse(String.Format("UserID = {0}", 12))).Single)
    End Sub

    <Fact>
    Public Sub ClaimantsAreListedSortedAndAddressesFollowTheirClient()
        Dim uow As New UnitOfWork
        Dim patient As New Client(uow)
        ' Zoe is created before Adam, so the ascending sort is observable. Bob below lacks entry
        ' type 7 and must be left out.
        For Each first In {"Zoe", "Adam"}
            Dim c As New Client(uow) With {.FirstName = first, .ClientEntryTypeID = 7, .PatientClientGUID = patient.ClientGUID}
        Next
        Dim notClaimant As New Client(uow) With {.FirstName = "Bob", .PatientClientGUID = patient.ClientGUID}
        uow.CommitChanges()

        Dim claimants = New XPCollection(Of Client)(New UnitOfWork, Client.Fields.PatientClientGUID = patient.ClientGUID And Client.Fields.ClientEntryTypeID = 7, New SortProperty(Client.Fields.ClientFirstLastName, DevExpress.Xpo.DB.SortingDirection.Ascending))
        Assert.Equal({"Adam", "Zoe"}, claimants.Select(Function(c) c.FirstName))

        ' As ClaimDetails.ProcessClaimant keeps a claimant's address.
        Dim edit As New UnitOfWork
        ' The claimant is fetched again into the edit unit so the address is added and committed
        ' there.
        Dim adam = edit.FindObject(Of Client)(Client.Fields.ClientGUID = claimants(0).ClientGUID)
        adam.Addresses.Add(New myPractice.Data.Address(edit) With {.AddressLine1 = "1 Main St"})
        edit.CommitChanges()
        ' FindObject with Nothing criteria returns the single address in the store.
        Assert.Equal("1 Main St", New UnitOfWork().FindObject(Of myPractice.Data.Address)(Nothing).AddressLine1)
        ' With DeleteObjectOnRemove set, Remove deletes the address object instead of only
        ' unlinking it, so after the commit no addresses remain.
        adam.Addresses.DeleteObjectOnRemove = True
        adam.Addresses.Remove(adam.Addresses(0))
        edit.CommitChanges()
        Assert.Equal(0, New XPCollection(Of myPractice.Data.Address)(New UnitOfWork).Count)
    End Sub
End Class
