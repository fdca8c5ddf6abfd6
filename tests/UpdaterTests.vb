Imports System.Data
Imports System.Diagnostics
Imports System.Globalization
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports DevExpress.Xpo
Imports ICSharpCode.SharpZipLib.Zip
Imports myPractice.Data
Imports PelvaRio

''' <summary>A real FTP server (Debian's pyftpdlib) on a free loopback port, serving a new temporary folder as user u, password p.</summary>
Friend NotInheritable Class FtpSite
    Implements IDisposable
    ''' <summary>
    ''' A new folder named by a GUID, so each site serves only the files its own test adds.
    ''' </summary>
    Public ReadOnly Root As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))).FullName
    Public ReadOnly Url As String
    Private ReadOnly server As Process

    Public Sub New()
        Dim port = Loopback.FreePort()
        Url = "ftp://127.0.0.1:" & port
        ' Runs pyftpdlib on the loopback address with Root as its folder and u/p as the login.
        ' Standard error is read asynchronously so the server's log output never fills the pipe
        ' and stalls it.
        server = Process.Start(New ProcessStartInfo("/usr/bin/python3", $"-m pyftpdlib -i 127.0.0.1 -p {port} -d {Root} -u u -P p") With {.UseShellExecute = False, .RedirectStandardError = True})
        server.BeginErrorReadLine()
        ' Waits for the server to accept connections, trying up to 100 times 100 ms apart, which
        ' is about ten seconds in all.
        For attempt = 1 To 100
            Try
                Using New TcpClient("127.0.0.1", port)
                End Using
                Exit For
            Catch ex As SocketException
                Threading.Thread.Sleep(100)
            End Try
        Next
    End Sub

    ''' <summary>Writes Root/folder/name holding one XML entry: the rows, in DataSet.ReadXml's format, with columns c0, c1, ... in order.</summary>
    Public Sub AddZip(folder As String, name As String, entry As String, ParamArray rows As String()())
        Dim table As New DataTable("Item")
        ' The column count comes from the first row, so at least one row is needed and every row
        ' should have that length.
        For c = 0 To rows(0).Length - 1
            table.Columns.Add("c" & c)
        Next
        For Each r In rows
            ' Each string fills the column at its index, so c0 holds the item number in both the
            ' MBS and DVA rows used here.
            table.Rows.Add(r)
        Next
        Dim ds As New DataSet("Schedule")
        ds.Tables.Add(table)
        ' The folder is created if it is missing, and disposing the zip stream finishes the
        ' archive and closes the file.
        Using zip As New ZipOutputStream(File.Create(Path.Combine(Directory.CreateDirectory(Path.Combine(Root, folder)).FullName, name)))
            zip.PutNextEntry(New ZipEntry(entry))
            ds.WriteXml(zip)
        End Using
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' A second call, as the tests make, finds the process already exited and Root already
        ' deleted, so it does nothing more.
        If Not server.HasExited Then server.Kill()
        server.WaitForExit()
        If Directory.Exists(Root) Then Directory.Delete(Root, True)
    End Sub
End Class

Public Class UpdaterTests
    Implements IDisposable
    Private ReadOnly docs As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))).FullName

    Private ReadOnly culture As CultureInfo = CultureInfo.CurrentCulture

    ' Month names are read back from text in the current culture: the practice's (en-AU) here.
    Public Sub New()
        CultureInfo.CurrentCulture = New CultureInfo("en-AU")
        ' Each parameterless UnitOfWork made afterwards uses this fresh in-memory store.
        XpoDefault.DataLayer = New InMemoryDataLayer
        ' Points the local document folder at the temporary docs folder, where the tests put old
        ' download files for the updaters to remove.
        Microsoft.Win32.Registry.CurrentUser.CreateSubKey(MPLicense.Config.RegistryKey).SetValue("LocalDocumentFolder", docs)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        CultureInfo.CurrentCulture = culture
        Directory.Delete(docs, True)
    End Sub

    ''' <summary>An MBS row of the 40 columns ImportMBS reads: item number, schedule fee (21), 85% benefit (23), description (37).</summary>
    Private Shared Function MbsRow(item As String, fee As String, benefit85 As String) As String()
        Dim row = Enumerable.Repeat("", 40).ToArray()
        row(0) = item : row(21) = fee : row(23) = benefit85 : row(37) = "Item " & item
        Return row
    End Function

    Private Shared Sub Store(ParamArray codes As String())
        Dim uow As New UnitOfWork
        For Each code In codes
            ' The object is tracked by the UnitOfWork it was made in, so the commit saves it even
            ' though the variable is never read. The fees start at 1 so that any update shows.
            Dim item As New Items(uow) With {.ItemCode = code, .MBSScheduleFee = 1, .DVAFee = 1}
        Next
        uow.CommitChanges()
    End Sub

    Private Shared Function Fees(code As String) As Decimal()
        ' A fresh UnitOfWork reads the committed values, returned in the order schedule fee, 85%
        ' benefit, DVA fee.
        Dim item = New UnitOfWork().FindObject(Of Items)(Items.Fields.ItemCode = code)
        Return {item.MBSScheduleFee, item.MBSBenefit85, item.DVAFee}
    End Function

    Private Shared Function Walk(updater As IUpdater, kind As String, updated As Integer) As List(Of String)
        ' The latest file, 202401.zip, is reported as its month name and year in the current
        ' culture.
        Assert.Equal("January 2024", updater.CheckFileToImport())
        Assert.Equal("January 2024", updater.LatestFile)
        Assert.Contains("January 2024 is Available", updater.MessageForUpdate())

        Dim progress As New List(Of String)
        ' Each progress text is appended in the order it is raised, and the caller compares the
        ' whole list.
        AddHandler updater.ProgressUpdated, AddressOf progress.Add
        Assert.Equal(ImportResult.CompletedSuccessfully, updater.Process())
        Dim history = New XPCollection(Of MBSImportHistory)(New UnitOfWork).Single(Function(h) h.ImportType = kind)
        ' After Process, the history row has the file date and kind, but ItemsUpdated is still
        ' unset; updating the items is a separate step.
        Assert.Equal({"January 2024", kind, Nothing}, {history.FileDate, history.ImportType, history.ItemsUpdated?.ToString})
        Assert.Equal("Needs to update Products & Services with MBS January 2024.", updater.MessageForUpdate())
        ' updated is the number of stored items found in the new schedule.
        Assert.Equal(updated, updater.UpdateItems())
        Assert.Equal("", updater.MessageForUpdate())
        Return progress
    End Function

    <Fact>
    Public Sub MbsUpdaterImportsTheLatestScheduleAndUpdatesItems()
        Using site As New FtpSite
            site.AddZip("MBS", "202312.zip", "mbs.xml", MbsRow("1", "1", "1"))
            ' 202401.zip sorts after 202312.zip and is the one imported; notes.txt is not a zip
            ' and does not stop the import.
            site.AddZip("MBS", "202401.zip", "mbs.xml", MbsRow("23", "41.40", "35.20"), MbsRow("104", "90.35", ""), MbsRow("105", "", ""))
            File.WriteAllText(Path.Combine(site.Root, "MBS", "notes.txt"), "")
            File.WriteAllText(Path.Combine(docs, "mbs.zip"), "old")
            File.WriteAllText(Path.Combine(docs, "mbs.xml"), "old")
            Dim stale As New UnitOfWork
            ' A row from an earlier import, which the new import must clear.
            Dim cleared As New MBS(stale) With {.ItemNum = "99999"}
            stale.CommitChanges()
            ' 00023 and 00105 are in the schedule, 00200 is not, and the blank code matches
            ' nothing, so two items are updated.
            Store("00023", "", "00200", "00105")

            Assert.Equal({"Remove old zip file ...", "Remove old MBS file ...", "Download new file ...", "Extract MBS file from zip ...", "Clear MBS data table ...",
                          "Importing new records ...", "Saving to database ...", "Updating Products & Services ..."}, Walk(New MBSUpdater(site.Url, "u", "p"), "MBS", 2))
            ' Item numbers are padded to five digits, and 00105's empty fee stays as empty text.
            ' The stale 99999 row is gone.
            Assert.Equal({"00023=41.40", "00104=90.35", "00105="}, New XPCollection(Of MBS)(New UnitOfWork).Select(Function(m) m.ItemNum & "=" & m.ScheduleFee))
            ' The schedule fee and 85% benefit come from the row, while the DVA fee is left at 1.
            Assert.Equal({41.4D, 35.2D, 1D}, Fees("00023"))
            Assert.Equal({1D, 0D, 1D}, Fees(""))
            Assert.Equal({1D, 0D, 1D}, Fees("00200"))
            ' A fee that is empty is taken as zero.
            Assert.Equal({0D, 0D, 1D}, Fees("00105"))

            ' The server is gone: nothing is listed and nothing downloaded, so the import stops there.
            site.Dispose()
            Dim gone As New MBSUpdater(site.Url, "u", "p")
            Assert.Equal("", gone.MessageForUpdate())
            Assert.Equal(ImportResult.ErrorDownloadingFile, gone.Process())
            ' Items are still updated from the schedule, with no history record to mark.
            Dim priced As New UnitOfWork
            ' Puts a fee back so UpdateItems has something to change without a new import.
            priced.FindObject(Of Items)(Items.Fields.ItemCode = "00023").MBSScheduleFee = 1
            priced.CommitChanges()
            ' Still 2 even though 00105 was already at zero, so the count is of matched items, not
            ' of changed fees.
            Assert.Equal(2, gone.UpdateItems())
            Assert.Equal({41.4D, 35.2D, 1D}, Fees("00023"))
        End Using
    End Sub

    <Fact>
    Public Sub DvaUpdaterImportsTheLatestScheduleAndUpdatesItems()
        Using site As New FtpSite
            site.AddZip("DVA", "202401.zip", "dva.xml", {"DV01", "G1", "55.10", "Consult"}, {"DV02", "G1", "N/A", "Travel"})
            ' Added after the newer file, so the latest is chosen by its name and not by listing
            ' order.
            site.AddZip("DVA", "202311.zip", "dva.xml", {"DV09", "G1", "1", "Old"})
            File.WriteAllText(Path.Combine(docs, "dva.zip"), "old")
            Store("DV01", "", "DV99")
            ' An MBS import of the same month is not the DVA one.
            Dim mbsImport As New UnitOfWork
            ' This row has the same month and is already marked updated, yet Walk still finds one
            ' DVA history row and the DVA update still pending.
            Dim unused As New MBSImportHistory(mbsImport) With {.FileDate = "January 2024", .ImportType = "MBS", .ItemsUpdated = Now}
            mbsImport.CommitChanges()

            Assert.Equal({"Remove old zip file ...", "Download new file ...", "Extract DVA file from zip ...", "Clear DVA data table ...",
                          "Importing new records ...", "Saving to database ...", "Updating Products & Services ..."}, Walk(New DVAUpdater(site.Url, "u", "p"), "DVA", 1))
            ' A fee that is not a number is stored as 0 and kept in front of the description.
            Assert.Equal({"DV01=55.10 Consult", "DV02=0.00 (N/A) Travel"}, New XPCollection(Of DVAAlliedHealthItems)(New UnitOfWork).Select(Function(d) $"{d.ItemNum}={d.Fee:0.00} {d.ItemDescription}"))
            ' The schedule's fee goes into the DVA fee, while the MBS schedule fee stays at 1.
            Assert.Equal({1D, 0D, 55.1D}, Fees("DV01"))
            Assert.Equal({1D, 0D, 1D}, Fees("DV99"))

            site.Dispose()
            Dim gone As New DVAUpdater(site.Url, "u", "p")
            Assert.Equal("", gone.MessageForUpdate())
            Assert.Equal(ImportResult.ErrorDownloadingFile, gone.Process())
        End Using
    End Sub

    <Fact>
    Public Sub MbsItemNumbersArePaddedAndANonNumericOneStopsTheImport()
        Using site As New FtpSite
            ' 7 becomes 00007 and 023 becomes 00023: item numbers are left-padded with zeros to
            ' five characters.
            site.AddZip("MBS", "202401.zip", "mbs.xml", MbsRow("7", "1", ""), MbsRow("12345", "1", ""), MbsRow("023", "1", ""))
            Assert.Equal(ImportResult.CompletedSuccessfully, New MBSUpdater(site.Url, "u", "p").Process())
            Assert.Equal({"00007", "00023", "12345"}, New XPCollection(Of MBS)(New UnitOfWork).Select(Function(m) m.ItemNum).OrderBy(Function(n) n))
            ' 202402.zip, now the latest, fails part way and leaves the schedule as it was.
            site.AddZip("MBS", "202402.zip", "mbs.xml", MbsRow("7", "1", ""), MbsRow("7A", "1", ""))
            ' 7A is not a number, so loading fails.
            Assert.Equal(ImportResult.ErrorWhenLoadingNewFile, New MBSUpdater(site.Url, "u", "p").Process())
            Assert.Equal({"00007", "00023", "12345"}, New XPCollection(Of MBS)(New UnitOfWork).Select(Function(m) m.ItemNum).OrderBy(Function(n) n))
        End Using
    End Sub
End Class
