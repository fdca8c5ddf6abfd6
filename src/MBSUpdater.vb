' Downloads the newest monthly MBS zip from an FTP folder, extracts its XML into the local
' document folder, and replaces every stored MBS row with the XML's rows through an XPO unit of
' work. LatestFile lists the FTP folder once through CheckFileToImport and turns the newest
' six-digit file prefix into a "MonthName Year" label. Process uses that label to build the
' download address, then runs GetMBSFile and ImportMBS in that order. The paths from GetMBSFile,
' the shared Uow, and _returnCode and _errorMessage tie the steps together. UpdateItems and
' MessageForUpdate then use the import history row keyed by the same label.
Imports DevExpress.Xpo
Imports DevExpress.Data.Filtering
Imports System.IO
Imports Newtonsoft.Json
Imports System.Net
Imports ICSharpCode.SharpZipLib.Zip
Imports myPractice.Data
Public Class MBSUpdater
    Implements IUpdater
    Public Event ProgressUpdated As IUpdater.ProgressUpdatedEventHandler Implements IUpdater.ProgressUpdated
    Private _mbsZipFile As String
    Private _mbsXMLFile As String
    ''' <summary>
    ''' Holds the status of the last run. Within one Process call, a later step always sets it
    ''' again, so a delete failure's code is replaced by the download, extract or import result.
    ''' </summary>
    Private _returnCode As ImportResult
    Private _localDocFolder As String
    ''' <summary>
    ''' Holds the message of the last caught exception; a successful run does not clear it.
    ''' </summary>
    Public _errorMessage As String
    Public Function Process() As ImportResult Implements IUpdater.Process
        ' Delete failures only set _returnCode and the steps carry on. A failed download stops
        ' here, so an old zip is never extracted in its place.
        If GetMBSFile() Then ImportMBS()
        Return _returnCode
    End Function
    Private Function GetMBSFile() As Boolean
        Try
            ' These three paths are set only here, and ImportMBS reads _mbsXMLFile, so ImportMBS
            ' relies on this method having run first.
            _localDocFolder = MPLicense.Config.GetRegistryValue("LocalDocumentFolder")
            _mbsZipFile = System.IO.Path.Combine(_localDocFolder, "mbs.zip")
            _mbsXMLFile = System.IO.Path.Combine(_localDocFolder, "mbs.xml")
            If File.Exists(_mbsZipFile) Then
                Try
                    RaiseEvent ProgressUpdated("Remove old zip file ...")
                    ' This overload of DeleteFile can show an error dialog. Because cancel is set
                    ' to DoNothing, a cancelled dialog does not throw.
                    My.Computer.FileSystem.DeleteFile(_mbsZipFile, FileIO.UIOption.OnlyErrorDialogs, FileIO.RecycleOption.DeletePermanently, FileIO.UICancelOption.DoNothing)
                Catch ex As Exception
                    _errorMessage = ex.Message
                    _returnCode = ImportResult.UnableToDeleteExistingZip
                End Try
            End If
            If File.Exists(_mbsXMLFile) Then
                Try
                    RaiseEvent ProgressUpdated("Remove old MBS file ...")
                    My.Computer.FileSystem.DeleteFile(_mbsXMLFile, FileIO.UIOption.OnlyErrorDialogs, FileIO.RecycleOption.DeletePermanently, FileIO.UICancelOption.DoNothing)
                Catch ex As Exception
                    _errorMessage = ex.Message
                    _returnCode = ImportResult.UnableToDeleteExistingXML
                End Try
            End If
            Try
                RaiseEvent ProgressUpdated("Download new file ...")
                ' For LatestFile "March 2024": the last four characters give "2024", the trimmed
                ' rest "March" parses in the current culture to month 3, and the address becomes
                ' FTPSite & "202403.zip". An empty LatestFile makes Left get a negative length and
                ' throw, which ends up as ErrorDownloadingFile.
                _mbsPath = FTPSite & Right(LatestFile, 4) & DateTime.ParseExact(Left(LatestFile, LatestFile.Length - 4).Trim, "MMMM", System.Globalization.CultureInfo.CurrentCulture).Month.ToString("00") & ".zip"
                ' This overload does not overwrite, so it throws if the old zip could not be
                ' deleted above.
                My.Computer.Network.DownloadFile(_mbsPath, _mbsZipFile, FTPUsername, FTPPassword)
            Catch ex As Exception
                _errorMessage = ex.Message
                _returnCode = ImportResult.ErrorDownloadingFile
                Return False
            End Try
            Try
                RaiseEvent ProgressUpdated("Extract MBS file from zip ...")
                ExtractZip(_mbsZipFile, _localDocFolder)
                Return True
            Catch ex As Exception
                _errorMessage = ex.Message
                _returnCode = ImportResult.ErrorExtractingZip
            End Try
            Return False
        Catch ex As Exception
            ' Reached when reading the folder setting or building the paths fails.
            _errorMessage = ex.Message
            _returnCode = ImportResult.ErrorDownloadingFile
            Return False
        End Try
    End Function
    Private Shared Sub ExtractZip(zipPath As String, targetFolder As String)
        ' An empty target folder falls back to the current directory.
        Dim baseFull = Path.GetFullPath(If(String.IsNullOrEmpty(targetFolder), ".", targetFolder))
        ' The trailing separator stops a sibling folder passing the prefix test; for example,
        ' "C:\docs2\x" does not start with "C:\docs\".
        Dim basePrefix = If(baseFull.EndsWith(Path.DirectorySeparatorChar.ToString()), baseFull, baseFull & Path.DirectorySeparatorChar)
        Using zf As New ZipFile(zipPath)
            For Each entry As ZipEntry In zf
                Dim target = Path.GetFullPath(Path.Combine(baseFull, entry.Name))
                ' An entry that resolves to the target folder itself, such as "./", passes. Any
                ' other entry outside the folder throws and stops extraction, and files already
                ' written stay on disk.
                If Not target.StartsWith(basePrefix, StringComparison.OrdinalIgnoreCase) AndAlso Not String.Equals(target.TrimEnd(Path.DirectorySeparatorChar), baseFull.TrimEnd(Path.DirectorySeparatorChar), StringComparison.OrdinalIgnoreCase) Then
                    Throw New InvalidDataException("Zip entry '" & entry.Name & "' is outside the target folder.")
                End If
                If entry.IsDirectory Then
                    Directory.CreateDirectory(target)
                ElseIf entry.IsFile Then
                    ' A file entry must lie strictly inside the folder, so the equality allowance
                    ' above applies only to directories.
                    If Not target.StartsWith(basePrefix, StringComparison.OrdinalIgnoreCase) Then
                        Throw New InvalidDataException("Zip entry '" & entry.Name & "' is outside the target folder.")
                    End If
                    Directory.CreateDirectory(Path.GetDirectoryName(target))
                    ' File.Create overwrites an existing file, so the extracted mbs.xml replaces
                    ' any copy that was not deleted.
                    Using input As Stream = zf.GetInputStream(entry), output As FileStream = File.Create(target)
                        input.CopyTo(output)
                    End Using
                End If
            Next
        End Using
    End Sub
    Private Sub ImportMBS()
        Try
            ' Existing rows are deleted in the unit of work and committed with the new rows, so a
            ' failure while reading the XML drops the changes and keeps the old rows.
            RaiseEvent ProgressUpdated("Clear MBS data table ...")
            Dim mbsCollection As New XPCollection(Of MBS)(Uow)
            Uow.Delete(mbsCollection)
            RaiseEvent ProgressUpdated("Importing new records ...")
            Dim mbsnew As New DataSet("MBS")
            mbsnew.ReadXml(_mbsXMLFile)
            ' Only the first table is read, and columns are taken by position 0 to 39, so every
            ' row needs at least 40 columns in this order.
            Dim numberOfLines As Integer = mbsnew.Tables(0).Rows.Count
            ImportedLines = 0
            For Each dr As DataRow In mbsnew.Tables(0).Rows
                ImportedLines += 1
                Dim newMBS As New MBS(Uow)
                ' With 450 rows, progress is raised at rows 200 and 400 only.
                If ImportedLines Mod 200 = 0 Then
                    RaiseEvent ProgressUpdated($"Importing new records - {ImportedLines} Of {numberOfLines}")
                End If
                ' A value of 23 is stored as "00023". A value that is not numeric throws and ends
                ' the whole import, leaving the previous rows.
                newMBS.ItemNum = Format(CType(dr(0), Integer), "00000")
                newMBS.SubItemNum = dr(1).ToString
                newMBS.ItemStartDate = dr(2).ToString
                newMBS.ItemEndDate = dr(3).ToString
                newMBS.Category = dr(4).ToString
                newMBS.Group = dr(5).ToString
                newMBS.SubGroup = dr(6).ToString
                newMBS.SubHeading = dr(7).ToString
                newMBS.ItemType = dr(8).ToString
                newMBS.FeeType = dr(9).ToString
                newMBS.ProviderType = dr(10).ToString
                newMBS.NewItem = dr(11).ToString
                newMBS.ItemChange = dr(12).ToString
                newMBS.AnaesChange = dr(13).ToString
                newMBS.DescriptorChange = dr(14).ToString
                newMBS.FeeChange = dr(15).ToString
                newMBS.EMSNChange = dr(16).ToString
                newMBS.EMSNCap = dr(17).ToString
                newMBS.BenefitType = dr(18).ToString
                newMBS.BenefitStartDate = dr(19).ToString
                newMBS.FeeStartDate = dr(20).ToString
                newMBS.ScheduleFee = dr(21).ToString
                newMBS.Benefit75 = dr(22).ToString
                newMBS.Benefit85 = dr(23).ToString
                newMBS.Benefit100 = dr(24).ToString
                newMBS.BasicUnits = dr(25).ToString
                newMBS.EMSNStartDate = dr(26).ToString
                newMBS.EMSNEndDate = dr(27).ToString
                newMBS.EMSNFixedCapAmount = dr(28).ToString
                newMBS.EMSNMaximumCap = dr(29).ToString
                newMBS.EMSNPercentageCap = dr(30).ToString
                newMBS.EMSNDescription = dr(31).ToString
                newMBS.EMSNChangeDate = dr(32).ToString
                newMBS.Anaes = dr(33).ToString
                newMBS.DerivedFeeStartDate = dr(34).ToString
                newMBS.DerivedFee = dr(35).ToString
                newMBS.DescriptionStartDate = dr(36).ToString
                newMBS.Description = dr(37).ToString
                newMBS.QFEStartDate = dr(38).ToString
                newMBS.QFEEndDate = dr(39).ToString
                mbsCollection.Add(newMBS)
            Next
            RaiseEvent ProgressUpdated("Saving to database ...")
            ' This single commit saves the deletions and the new rows together.
            Uow.CommitChanges()
            ' The history row is keyed by the label from LatestFile, for example "March 2024", and
            ' the import type "MBS".
            Dim Importfiles As New XPCollection(Of MBSImportHistory)(Uow, (MBSImportHistory.Fields.FileDate = LatestFile) And (MBSImportHistory.Fields.ImportType = "MBS"))
            If Importfiles IsNot Nothing AndAlso Importfiles.Count > 0 Then
                Importfiles(0).ImportedByUser = MPLicense.Config.GetUserID
                ' Mid keeps at most the first 20 characters of the label.
                Importfiles(0).FileDate = Mid(LatestFile, 1, 20)
                FileDate = Importfiles(0).FileDate
                Importfiles(0).FileImported = Now
                Importfiles(0).ImportType = "MBS"
                ' Clearing ItemsUpdated marks the product update as pending again, which
                ' MessageForUpdate reports.
                Importfiles(0).ItemsUpdated = Nothing
            Else
                Dim Importfile As New MBSImportHistory(Uow)
                Importfile.ImportedByUser = MPLicense.Config.GetUserID
                Importfile.FileDate = Mid(LatestFile, 1, 20)
                FileDate = Importfile.FileDate
                Importfile.FileImported = Now
                Importfile.ImportType = "MBS"
                ' The new record was created in Uow, so it is still saved by the next commit after
                ' the local reference is cleared.
                Importfile = Nothing
            End If
            Uow.CommitChanges()
            _returnCode = ImportResult.CompletedSuccessfully
        Catch ex As Exception
            ' If the first commit already succeeded, only the history changes are dropped here,
            ' and the new MBS rows stay.
            Uow.DropChanges()
            _errorMessage = ex.Message
            _returnCode = ImportResult.ErrorWhenLoadingNewFile
        End Try
    End Sub
    Public Property FileDate As String Implements IUpdater.FileDate
    Public Function UpdateItems() As Integer Implements IUpdater.UpdateItems
        RaiseEvent ProgressUpdated("Updating Products & Services ...")
        ' Only products with a non-empty ItemCode are loaded.
        Dim itemsCollection As New XPCollection(Of myPractice.Data.Items)(Uow, New BinaryOperator(myPractice.Data.Items.Fields.ItemCode, "", BinaryOperatorType.NotEqual))
        ProductsUpdated = 0
        For Each product As Items In itemsCollection
            ' The product code is used as the MBS object key as it stands, so a product is counted
            ' only when an MBS row has exactly that key.
            Dim mbsItem = Uow.GetObjectByKey(Of MBS)(product.ItemCode)
            If Not IsNothing(mbsItem) Then
                ProductsUpdated += 1
                ' An empty or non-numeric fee or benefit is taken as zero.
                product.MBSScheduleFee = If(IsNumeric(mbsItem.ScheduleFee), CType(mbsItem.ScheduleFee, Decimal), 0)
                If Not IsNumeric(mbsItem.Benefit85) Then
                    product.MBSBenefit85 = 0
                Else
                    product.MBSBenefit85 = CType(mbsItem.Benefit85, Decimal)
                End If
            End If
        Next
        ' Reading LatestFile here can trigger the FTP listing if it has not been fetched yet.
        If LatestFile <> "" Then
            Dim Importfiles As New XPCollection(Of MBSImportHistory)(Uow, (MBSImportHistory.Fields.FileDate = LatestFile) And (MBSImportHistory.Fields.ImportType = "MBS"))
            If Importfiles IsNot Nothing AndAlso Importfiles.Count > 0 Then
                ' Stamping ItemsUpdated clears the pending message shown by MessageForUpdate for
                ' this file.
                Importfiles(0).ItemsUpdated = Now
                Importfiles(0).UpdatedByUser = MPLicense.Config.GetUserID
            End If
        End If
        ' This commit saves the item changes above, and the history record when there is one.
        Uow.CommitChanges()
        Return ProductsUpdated
    End Function
    Public Property ProductsUpdated As Integer Implements IUpdater.ProductsUpdated
    Public Property ImportedLines As Integer Implements IUpdater.ImportedLines
    Public Sub New(fTPSiteAddress As String, fTPUsername As String, fTPPassword As String)
        FTPSite = fTPSiteAddress + "/MBS/"
        Me.FTPUsername = fTPUsername
        Me.FTPPassword = fTPPassword
    End Sub
    Private _mbsPath As String
    Private _mBSLatestFile As String = ""
    ''' <summary>
    ''' An empty string marks the value as not yet fetched, so a listing that finds nothing is run
    ''' again on every read.
    ''' </summary>
    Public ReadOnly Property LatestFile As String Implements IUpdater.LatestFile
        Get
            If _mBSLatestFile = "" Then
                _mBSLatestFile = CheckFileToImport()
            End If
            Return _mBSLatestFile
        End Get
    End Property
    Private _uowMBS As UnitOfWork
    ''' <summary>
    ''' Created on first use against the default data layer. The setter lets a caller supply the
    ''' unit of work that import and item update then share.
    ''' </summary>
    Public Property Uow As UnitOfWork Implements IUpdater.Uow
        Get
            If _uowMBS Is Nothing Then
                _uowMBS = New UnitOfWork(XpoDefault.DataLayer)
            End If
            Return _uowMBS
        End Get
        Set(value As UnitOfWork)
            _uowMBS = value
        End Set
    End Property
    Public Property FTPSite As String Implements IUpdater.FTPSite
    Public Property FTPUsername As String Implements IUpdater.FTPUsername
    Public Property FTPPassword As String Implements IUpdater.FTPPassword
    Public Function MessageForUpdate() As String Implements IUpdater.MessageForUpdate
        Dim strReturn As String = ""
        If LatestFile <> "" Then
            ' A fresh unit of work reads only committed history, not changes still pending in Uow.
            Dim Importfiles As New XPCollection(Of MBSImportHistory)(New UnitOfWork(XpoDefault.DataLayer), (MBSImportHistory.Fields.FileDate = LatestFile) And (MBSImportHistory.Fields.ImportType = "MBS"))
            If Importfiles IsNot Nothing AndAlso Importfiles.Count > 0 Then
                ' The label, for example "March 2024", converts to 1 March 2024. The reminder
                ' appears only from that date onward, and only while the products have not been
                ' updated.
                If Importfiles(0).ItemsUpdated Is Nothing AndAlso Today >= CType(LatestFile, Date) Then
                    strReturn = "Needs to update Products & Services with MBS " & LatestFile & "."
                End If
            Else
                ' When no history row exists for the label, the new file has not been imported
                ' yet.
                strReturn = "MBS " & LatestFile & " is Available - Get it from Data Maintenance -- MBS (Scheduled Fees)"
            End If

        End If
        Return strReturn
    End Function

    Public Function CheckFileToImport() As String Implements IUpdater.CheckFileToImport
        Dim fileMonth = ""
        Try
            ' For an ftp address this returns an FtpWebRequest. The listing returns names only,
            ' one per line.
            Dim request As FtpWebRequest = CType(HttpWebRequest.Create(FTPSite), FtpWebRequest)
            request.Credentials = New NetworkCredential(FTPUsername, FTPPassword)
            request.Method = WebRequestMethods.Ftp.ListDirectory
            request.KeepAlive = False
            Dim reader As StreamReader = New StreamReader(request.GetResponse.GetResponseStream)
            Dim line = reader.ReadLine()
            While Not line Is Nothing
                ' Only the last zip name in the listing that starts with six digits is kept, and
                ' only those six characters, read as a year and a month.
                If line.ToLower.EndsWith("zip") AndAlso IsNumeric(Left(line, 6)) Then fileMonth = Left(line, 6)
                line = reader.ReadLine()
            End While
            reader.Close()
            reader = Nothing
            request = Nothing
        Catch ex As Exception
        End Try
        If fileMonth <> "" Then
            fileMonth = System.Globalization.CultureInfo.CurrentCulture.DateTimeFormat.GetMonthName(Convert.ToInt32(Right(fileMonth, 2))) + " " + Left(fileMonth, 4)
        End If
        Return fileMonth
    End Function
End Class
