Imports System.Windows.Forms
Imports myPractice.Data

''' <summary>
''' The confirm dialog's rules, each through the form's own OK on a prepared claim. A rule that
''' stops OK must leave the form open; the driver then cancels it.
''' </summary>
Public Class DialogRuleTests
    Inherits PracticeTest

    ''' <summary>
    ''' Runs a claim whose OK is refused and returns the message box texts recorded. The driver's
    ''' first step applies onForm, then types CONFIRM and presses OK; answers reply to message boxes
    ''' in order, and later boxes get OK. No step is left after that, so the driver presses Cancel
    ''' on its next tick.
    ''' </summary>
    Private Function Refused(payMethod As PayMethod, onForm As Action(Of ClaimDetails), ParamArray answers As DialogResult()) As List(Of String)
        Dim message = ""
        Dim driver As New DialogDriver(Sub(f)
                                           onForm(f)
                                           DialogDriver.Confirm(f)
                                       End Sub, answers)
        Assert.Equal(-1, Claim(payMethod, driver, message))
        Assert.Equal("Processing Cancelled", message)
        Assert.Equal(0, HistoryRows().Count)
        ' Exactly one: the tick after the confirm step finds the form still open and counts it
        ' before cancelling. Had OK been accepted, the form would have closed and the count stayed
        ' zero.
        Assert.Equal(1, driver.LeftOpen)
        Return driver.Messages
    End Function

    ''' <summary>
    ''' row is the grid index of the item given the distance, and each case must raise a single box
    ''' naming the rule.
    ''' </summary>
    <Theory>
    <InlineData("BulkBill", "H", 0, 12, "Distance value entered into the wrong item")>
    <InlineData("VAA", "R", 1, 12, "Location Type is set to 'R'")>
    <InlineData("VAA", "H", 1, 8, "less than 10 km")>
    Public Sub DistanceRules(payMethod As String, locationType As String, row As Integer, distance As Integer, expected As String)
        Dim messages = Refused([Enum].Parse(GetType(PayMethod), payMethod),
                               Sub(f)
                                   f.LocationType.EditValue = locationType
                                   CType(f.gvItems.GetRow(row), item).distance = distance
                               End Sub)
        Assert.Contains(expected, Assert.Single(messages))
    End Sub

    <Theory>
    <InlineData("Sample (Jr)")>
    <InlineData("O 'Brien")>
    <InlineData("Smith- Jones")>
    Public Sub NameRuleStopsOK(familyName As String)
        ' These family names are refused without a message box, so no text is recorded even though
        ' the form stays open.
        Assert.Empty(Refused(PayMethod.BulkBill, Sub(f) f.PatientNameFamily.EditValue = familyName))
    End Sub

    <Fact>
    Public Sub RefusedFieldCorrectedInTheSameDialogIsLodged()
        Dim message = ""
        Dim driver As New DialogDriver(Sub(f)
                                           f.PatientNameFamily.EditValue = "Sample (Jr)"
                                           DialogDriver.Confirm(f)
                                       End Sub)
        ' Runs on the tick after the refused OK. ConfirmTextBox still holds CONFIRM from the first
        ' step, so only the name is corrected before pressing OK.
        driver.Steps.Enqueue(Sub(f)
                                 f.PatientNameFamily.EditValue = "Sample-Jones"
                                 f.btnOK.PerformClick()
                             End Sub)
        Assert.Equal(0, Claim(PayMethod.BulkBill, driver, message))
        ' Only the tick that runs the second step counts, because its OK lodges the claim and
        ' closes the form.
        Assert.Equal(1, driver.LeftOpen)
        Assert.Contains("ClaimID: " & Assert.Single(HistoryRows()).ClaimID & Environment.NewLine, message)
    End Sub

    ''' <summary>
    ''' answer replies to the first message box and any later one gets OK. The rule's text is looked
    ''' for in the last box shown.
    ''' </summary>
    <Theory>
    <InlineData("", False, "", DialogResult.Yes, "Is this a DVA White Card holder?")>
    <InlineData("G", True, "Arthritis", DialogResult.No, "This patient is a Gold Card Holder")>
    <InlineData("W", False, "", DialogResult.OK, "This patient is a White Card Holder")>
    <InlineData("W", True, "", DialogResult.OK, "Disability field must be entered")>
    Public Sub DvaCardTypeAndDisabilityRules(cardType As String, disabilityInd As Boolean, disability As String, answer As DialogResult, expected As String)
        Practice.DVAPatient.DVACardType = cardType
        Practice.Uow.CommitChanges()
        Dim messages = Refused(PayMethod.DVA, Sub(f)
                                                  f.PatientDvaDisabilityInd.Checked = disabilityInd
                                                  f.PatientDvaDisability.Text = disability
                                              End Sub, answer)
        Assert.Contains(expected, messages.Last())
    End Sub

    <Fact>
    Public Sub ServiceTypeFOpensTheAdlGroupAndAClearedOneClosesIt()
        Dim adl As New List(Of Boolean)
        Dim driver As New DialogDriver(Sub(f)
                                           f.FlagsServiceType.EditValue = "F"
                                           ' The ADL group follows the service type while the form
                                           ' is open: F enables it, and clearing the type disables
                                           ' it again.
                                           adl.Add(f.lcgPatientDvaAdl.Enabled)
                                           f.FlagsServiceType.EditValue = Nothing
                                           adl.Add(f.lcgPatientDvaAdl.Enabled)
                                           DialogDriver.Confirm(f)
                                       End Sub)
        Dim message = ""
        ' The claim must still be lodged; if it is not, the result message becomes the failure
        ' text.
        Assert.True(Claim(PayMethod.DVA, driver, message) = 0, message)
        Assert.Equal({True, False}, adl)
    End Sub

    <Theory>
    <InlineData(10, "Client is less than 15 years")>
    <InlineData(18, "Client is less than 21 years")>
    Public Sub YoungPatientNeedsAClaimant(age As Integer, expected As String)
        ' Born age years and a day ago, so 10 falls under the 15-year rule and 18 under the
        ' 21-year one.
        Practice.MedicarePatient.DateOfBirth = Today.AddYears(-age).AddDays(-1)
        Practice.Uow.CommitChanges()
        ' Nothing changes on the form, and the one box that refuses OK is answered Cancel.
        Dim messages = Refused(PayMethod.Medicare, Sub(f) Return, DialogResult.Cancel)
        Assert.Contains(expected, Assert.Single(messages))
    End Sub

    <Theory>
    <InlineData(True, "A claimant must have address line 1 entered.")>
    <InlineData(False, "A claimant must have a post code entered.")>
    Public Sub ClaimantAddressNeedsLineOneAndPostcode(clearLineOne As Boolean, expected As String)
        Dim messages = Refused(PayMethod.Medicare, Sub(f)
                                                       f.chkClaimant.Checked = True
                                                       If clearLineOne Then f.ClaimantAddressLine1.EditValue = "" Else f.ClaimantAddressLocalityPostcode.EditValue = Nothing
                                                   End Sub)
        Assert.Equal(expected, Assert.Single(messages))
    End Sub
End Class
