Imports System.Windows.Forms
Imports DevExpress.Xpo
Imports myPractice.Data

''' <summary>
''' Claims confirmed in the dialog and sent to the claiming API stand-in, then their status,
''' simulated processing and payment, and the read-only view of the saved claim.
''' </summary>
Public Class ClaimFlowTests
    Inherits PracticeTest

    ''' <summary>
    ''' Confirmed runs Claim with a dialog driver that applies the optional onForm edits first and
    ''' then confirms the form; the return code and message come straight from Claim. The tests
    ''' below expect 0 when the claim goes through and -1 when it is stopped.
    ''' </summary>
    Private Function Confirmed(payMethod As PayMethod, ByRef message As String, Optional onForm As Action(Of ClaimDetails) = Nothing) As Integer
        Return Claim(payMethod, New DialogDriver(Sub(f)
                                                     ' The edits run before Confirm so the confirmed form
                                                     ' holds them. When onForm is Nothing, the form is
                                                     ' confirmed as it opened.
                                                     If onForm IsNot Nothing Then onForm(f)
                                                     DialogDriver.Confirm(f)
                                                 End Sub), message)
    End Function

    ''' <summary>
    ''' Each pay method is claimed once. The VAA case expects two history rows and the other cases
    ''' expect one.
    ''' </summary>
    <Theory>
    <InlineData("BulkBill", 1)>
    <InlineData("Medicare", 1)>
    <InlineData("DVA", 1)>
    <InlineData("VAA", 2)>
    Public Sub ConfirmedClaimIsSentAndRecordedPerItem(payMethod As String, itemCount As Integer)
        Dim message = ""
        ' The inline string is parsed to PayMethod and is later compared with each row's
        ' ClaimType, so the enum name and the recorded claim type must be the same text.
        Dim code = Confirmed([Enum].Parse(GetType(PayMethod), payMethod), message)
        ' The message is passed as the failure text so a refused claim shows its reason.
        Assert.True(code = 0, message)
        ' The claim ID is taken from the start of the message. For example, a message starting
        ' "ClaimID: 42" gives 42.
        Dim claimId = CInt(Text.RegularExpressions.Regex.Match(message, "^ClaimID: (\d+)").Groups(1).Value)
        Dim rows = HistoryRows()
        Assert.Equal(itemCount, rows.Count)
        ' Every row must carry the returned claim ID, the practice's auth group and the pay method
        ' name as its claim type.
        Assert.All(rows, Sub(r)
                             Assert.Equal(claimId, r.ClaimID)
                             Assert.Equal(Practice.AuthGroupId, r.AuthGroupID)
                             Assert.Equal(payMethod, r.ClaimType)
                         End Sub)
        ' Item indexes must run from 1 to itemCount with no gaps or repeats, whatever order the
        ' rows are stored in. For VAA that is {1, 2}.
        Assert.Equal(Enumerable.Range(1, itemCount), rows.Select(Function(r) r.ItemIndex).OrderBy(Function(i) i))
    End Sub

    <Fact>
    Public Sub ClaimAlreadyClaimedIsNotPreparedAgain()
        Dim message = ""
        ' The first claim succeeds. Claiming the same payment again returns -1 with an
        ' already-claimed message.
        Assert.Equal(0, Confirmed(PayMethod.BulkBill, message))
        Assert.Equal(-1, Confirmed(PayMethod.BulkBill, message))
        Assert.Contains("has already been claimed", message)
    End Sub

    <Theory>
    <InlineData("", "Field in error: ")>
    <InlineData("5531206B", "Status = FORBIDDEN")>
    Public Sub RefusedClaimReportsWhyAndRecordsNothing(providerNumber As String, expected As String)
        Dim message = ""
        ' With a provider number given, the provider is changed and committed before the dialog
        ' opens. With an empty one, the patient's first name is blanked in the form instead. Each
        ' data row therefore reaches a different refusal.
        If providerNumber <> "" Then Practice.Provider.ProviderNumber = providerNumber : Practice.Uow.CommitChanges()
        Assert.Equal(-1, Confirmed(PayMethod.BulkBill, message, Sub(f) If providerNumber = "" Then f.PatientNameFirst.EditValue = ""))
        Assert.Contains(expected, message)
        ' A refused claim leaves no history rows.
        Assert.Equal(0, HistoryRows().Count)
    End Sub

    <Fact>
    Public Sub MedicareCardUnknownToTheRegisterStopsOK()
        ' The Medicare number is replaced before confirming, and the register is expected to
        ' reject it.
        Dim driver As New DialogDriver(Sub(f)
                                           f.PatientMedicareNumber.EditValue = "3999 99999 1"
                                           DialogDriver.Confirm(f)
                                       End Sub)
        Dim message = ""
        Assert.Equal(-1, Claim(PayMethod.Medicare, driver, message))
        ' The driver must have shown exactly one message, the verification error, and must count
        ' one dialog left open.
        Assert.Contains("Client Verification returned error 4004", Assert.Single(driver.Messages))
        Assert.Equal(1, driver.LeftOpen)
    End Sub

    <Theory>
    <InlineData(0)>
    <InlineData(1)>
    Public Sub ClaimantPickedOrNewIsSavedToAClientAndTheClaim(pick As Integer)
        Dim message = ""
        Assert.Equal(0, Confirmed(PayMethod.Medicare, message,
                                  Sub(f)
                                      f.chkClaimant.Checked = True
                                      ' Unticking empties the list; ticking again lists the dependants afresh.
                                      f.chkClaimant.Checked = False
                                      f.chkClaimant.Checked = True
                                      ' The count check below ties the result to pick: pick 0
                                      ' expects one claimant client afterwards and pick 1 expects
                                      ' two.
                                      f.cboClaimant.SelectedIndex = pick
                                      f.ClaimantNameFirst.EditValue = "Robin"
                                      f.ClaimantNameFamily.EditValue = "Sample"
                                      f.ClaimantDateOfBirth.EditValue = #2/1/1961#
                                      f.ClaimantAddressLine1.EditValue = "7 Elgin St"
                                      f.ClaimantAddressLocalityPostcode.EditValue = Practice.Carlton.PostcodeGUID
                                  End Sub))
        ' A fresh UnitOfWork sees only committed data, so the count reflects what the dialog
        ' saved.
        Dim claimants As New XPCollection(Of Client)(New UnitOfWork, Client.Fields.ClientEntryTypeID = 7)
        Assert.Equal(1 + pick, claimants.Count)
        ' Single throws unless exactly one claimant has the entered first name.
        Dim saved = claimants.Single(Function(c) c.FirstName = "Robin")
        Assert.Equal(Practice.MedicarePatient.ClientGUID, saved.PatientClientGUID)
        Assert.Equal("7 Elgin St", saved.Addresses(0).AddressLine1)
        Dim row = HistoryRows()(0)
        Assert.Equal("Robin", row.claimantFirstName)
        ' The row stores the date of birth as yyyy-MM-dd text. VB date literals are
        ' month/day/year, so #2/1/1961# is 1 February 1961 and gives "1961-02-01".
        Assert.Equal("1961-02-01", row.claimantDateOfBirth)
        Assert.Equal("3053", row.claimantAddressPostcode.ToString)
    End Sub

    <Fact>
    Public Sub VaaTravelListedFirstTakesTheDateOfTheVisit()
        ' The VAA invoice gets its codes, KM first, and then a description-only item with no code.
        ' The test expects exactly two history rows.
        Dim payment = Practice.Invoice(Practice.DVAPatient, PayMethod.VAA, Nothing, {"KM", "F0001"})
        payment.Invoice.InvoicesItems.Add(New InvoicesItems(Practice.Uow) With {.InvoiceItemDescription = "Home visit"})
        ' The new payment replaces the VAA entry and is committed before the claim runs.
        Practice.Payments(PayMethod.VAA) = payment
        Practice.Uow.CommitChanges()
        Dim message = ""
        Assert.True(Confirmed(PayMethod.VAA, message) = 0, message)
        ' Single throws unless exactly one item has code F0001. Both recorded item dates,
        ' including the KM row's, must equal that item's appointment date.
        Dim visit = payment.Invoice.InvoicesItems.Single(Function(i) i.InvoiceItemCode = "F0001").Appointment.AppointmentDate.ToString("yyyy-MM-dd")
        Assert.Equal({visit, visit}, HistoryRows().Select(Function(r) r.itemDate))
    End Sub

    <Fact>
    Public Sub StatusFollowsSimulatedProcessingAndPaymentAndIsWrittenBack()
        Dim message = ""
        Assert.Equal(0, Confirmed(PayMethod.BulkBill, message))
        ' The first row's ClaimID and AuthGroupID are reused for each simulation. HistoryRows is
        ' called again whenever fresh stored values are needed.
        Dim row = HistoryRows()(0)
        ' CheckStatus is used in two forms, one taking the rows and one taking the claim ID,
        ' history GUID and auth group. The status must go from pending to assessed after
        ' SimulateProcess, then to paid after SimulatePayment.
        Assert.Equal("MEDICARE_PENDING", PelvaRio.Main.CheckStatus(HistoryRows()))
        Assert.Contains("MEDICARE_ASSESSED", PelvaRio.Main.SimulateProcess(row.ClaimID, row.AuthGroupID))
        Assert.Equal("MEDICARE_ASSESSED", PelvaRio.Main.CheckStatus(row.ClaimID, row.MedicareClaimHistoryGUID, row.AuthGroupID))
        ' Re-reading the rows shows that CheckStatus wrote the status back to the stored history
        ' row.
        Assert.Equal("MEDICARE_ASSESSED", HistoryRows()(0).ClaimStatus)
        Assert.Contains("MEDICARE_PAID", PelvaRio.Main.SimulatePayment(row.ClaimID, row.AuthGroupID))
        Assert.Equal("MEDICARE_PAID", PelvaRio.Main.CheckStatus(HistoryRows()))
    End Sub

    <Fact>
    Public Sub SavedClaimOpensReadOnly()
        Dim message = ""
        Assert.Equal(0, Confirmed(PayMethod.DVA, message))
        Dim seen As ClaimDetails = Nothing
        ' The driver only captures the form without confirming, so the assertions after the Using
        ' block read the dialog as it was shown.
        Using New DialogDriver(Sub(f) seen = f)
            ' Opening ClaimDetails with a saved history GUID must give the read-only view: the
            ' title is prefixed READ ONLY, OK is disabled, and fields and items are filled from
            ' the saved claim.
            Call New ClaimDetails(HistoryRows()(0).MedicareClaimHistoryGUID).ShowDialog()
        End Using
        Assert.Equal("READ ONLY - Bennett, Harold", seen.Text)
        Assert.False(seen.btnOK.Enabled)
        Assert.Equal("NX901533", seen.PatientDvaNumber.EditValue)
        Assert.Equal(1, seen.gvItems.RowCount)
    End Sub
End Class
