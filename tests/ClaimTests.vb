Imports System.Windows.Forms
Imports myPractice.Data

Public Class ClaimTests
    Inherits PracticeTest

    <Fact>
    Public Sub CancelInTheDialogSendsNothing()
        Dim message = ""
        ' Clicking Cancel must make Claim return -1 with "Processing Cancelled" and record no
        ' history rows.
        Assert.Equal(-1, Claim(PayMethod.BulkBill, New DialogDriver(Sub(f) f.btnCancel.PerformClick()), message))
        Assert.Equal("Processing Cancelled", message)
        Assert.Equal(0, HistoryRows().Count)
    End Sub

    <Fact>
    Public Sub MedicareNumberLosesSpacesHyphensAndSlashes()
        ' Spaces, hyphens, slashes and backslashes are all dropped, so "12 34-56/7\8 9" becomes
        ' "123456789".
        Assert.Equal("123456789", PelvaRio.Main.CleanupMedicareNumber("12 34-56/7\8 9"))
    End Sub
End Class
