Imports DevExpress.Xpo
Imports DevExpress.Data.Filtering
Imports System.Globalization
Imports myPractice.Data

''' <summary>
''' Downloads the monthly DVA zip from the FTP site, replaces the DVAAlliedHealthItems table and
''' records the import. UpdateItems then copies fees onto matching Items.
''' </summary>
Public Class DVAUpdater
    Implements IUpdater

    'We implement the Progressbar as the events is update the progressbar. create and initialize a Progressupdated event for 
    'where i want to update the progress bar.
    Public Event ProgressUpdated(s As String) Implements IUpdater.ProgressUpdated
    Private _dvaZipFile As String
    Private _dvaXMLFile As String
    Private _returnCode As ImportResult
    Private _localDocFolder As String
    Public _errorMessage As String
    Private _FileDate As String
    Private _ProductsUpdated As Integer
    Private _ImportedLines As Integer

    'we implement a unit of work only because we are dealing with large record changes. Using the Global unit of work would flood the system with events
    'triggered by the code.
    Private _uowDVA As UnitOfWork
    Private _dVALatestFile As String = ""
    Private _FTPSite As String
    Private _FTPUsername As String
    Private _FTPPassword As String
    Public Sub New(ByVal fTPSiteAddress As String,
                   ByVal fTPUsername As String,
                   ByVal fTPPassword As String)

        ' File names are appended straight after this, so the trailing slash is needed.
        FTPSite = fTPSiteAddress & "/DVA/"
        Me.FTPUsername = fTPUsername
        Me.FTPPassword = fTPPassword
    End Sub
    ''' <summary>
    ''' Private so that callers must supply the FTP details.
    ''' </summary>
    Private Sub New()
    End Sub
    ''' <summary>
    ''' The result is _returnCode, which each failing step of GetDVAFile sets.
    ''' </summary>
    Public Function Process() As ImportResult Implements IUpdater.Process
        If GetDVAFile() Then
            ImportDVA()
        End If
        Return _returnCode
    End Function
    ''' <summary>
    ''' Old files are removed first so the dva.xml read by ImportDVA comes from this download. The
    ''' zip must hold an entry with that name.
    ''' </summary>
    Private Function GetDVAFile() As Boolean
        Try
            _localDocFolder = MPLicense.Config.GetRegistryValue("LocalDocumentFolder")
            _dvaZipFile = IO.Path.Combine(_localDocFolder, "dva.zip")
            _dvaXMLFile = IO.Path.Combine(_localDocFolder, "dva.xml")

            'delete existing zip file
            If IO.File.Exists(_dvaZipFile) Then
                Try
                    RaiseEvent ProgressUpdated("Remove old zip file ...")
                    My.Computer.FileSystem.DeleteFile(_dvaZipFile,
                                        FileIO.UIOption.OnlyErrorDialogs,
                                        FileIO.RecycleOption.DeletePermanently,
                                        FileIO.UICancelOption.DoNothing)
                Catch ex As Exception
                    _errorMessage = ex.Message
                    _returnCode = ImportResult.UnableToDeleteExistingZip
                    Return False
                End Try
            End If

            'delete existing dva xml file
            If IO.File.Exists(_dvaXMLFile) Then
                Try
                    RaiseEvent ProgressUpdated("Remove old DVA file ...")
                    My.Computer.FileSystem.DeleteFile(_dvaXMLFile,
                                        FileIO.UIOption.OnlyErrorDialogs,
                                        FileIO.RecycleOption.DeletePermanently,
                                        FileIO.UICancelOption.DoNothing)
                Catch ex As Exception
                    _errorMessage = ex.Message
                    _returnCode = ImportResult.UnableToDeleteExistingXML
                    Return False
                End Try
            End If

            'Download zip file from web
            Try
                RaiseEvent ProgressUpdated("Download new file ...")

                ' Turns LatestFile back into the file name. For example, "March 2024" gives "2024"
                ' & "03" & ".zip", so the URL is FTPSite & "202403.zip". It parses with the
                ' current culture, the same one CheckFileToImport used for the month name.
                Dim _DVAListFileName As String = FTPSite & Right(LatestFile, 4) & DateTime.ParseExact(Left(LatestFile, LatestFile.Length - 4).Trim, "MMMM", CultureInfo.CurrentCulture).Month.ToString("00") & ".zip"

                My.Computer.Network.DownloadFile(_DVAListFileName,
                                                 _dvaZipFile,
                                                 FTPUsername,
                                                 FTPPassword)

            Catch ex As Exception
                _errorMessage = ex.Message
                _returnCode = ImportResult.ErrorDownloadingFile
                Return False
            End Try

            'extract zip file
            Try
                RaiseEvent ProgressUpdated("Extract DVA file from zip ...")

                Dim fastZip As New ICSharpCode.SharpZipLib.Zip.FastZip
                ' An empty filter extracts every entry into the local document folder.
                fastZip.ExtractZip(_dvaZipFile, _localDocFolder, "")
                Return True
            Catch ex As Exception
                _errorMessage = ex.Message
                _returnCode = ImportResult.ErrorExtractingZip
                Return False
            End Try

        Catch ex As Exception
            ' Failures here, such as reading the registry value.
            _errorMessage = ex.Message
            _returnCode = ImportResult.ErrorDownloadingFile
            Return False
        End Try
    End Function
    Private Sub ImportDVA()

        ' The old rows are deleted in the unit of work and committed with the new ones. If reading
        ' fails, the changes are dropped and the old rows stay.
        Try
            RaiseEvent ProgressUpdated("Clear DVA data table ...")

            'clear data table in preparation for insert of new data
            Dim colDVA As XPCollection(Of DVAAlliedHealthItems) = New XPCollection(Of DVAAlliedHealthItems)(Uow)
            Uow.Delete(colDVA)

            RaiseEvent ProgressUpdated("Importing new records ...")
            Dim dvaDs As DataSet = New DataSet("DVA")

            'read new schedule file
            dvaDs.ReadXml(_dvaXMLFile)
            ' Only the first table of the XML is imported.
            Dim totalLines As Integer = dvaDs.Tables(0).Rows.Count
            'loop through each record and insert into data table
            ImportedLines = 0
            For Each dr As DataRow In dvaDs.Tables(0).Rows
                ImportedLines += 1
                ' Progress is reported every 10 rows.
                If ImportedLines Mod 10 = 0 Then
                    RaiseEvent ProgressUpdated("Importing new records - " & ImportedLines & " Of " & totalLines)
                End If

                Dim dvaItem As New myPractice.Data.DVAAlliedHealthItems(Uow)
                With dvaItem
                    ' Columns are read by position: 0 item number, 1 group, 2 fee, 3 description.
                    .ItemNum = dr(0).ToString
                    .ItemGroup = dr(1).ToString
                    ' A non-numeric fee stores 0 and keeps the text in front of the description.
                    ' For example, fee "N/A" and description "X" give "(N/A) X".
                    If IsNumeric(dr(2)) Then
                        .Fee = dr(2).ToString
                        .ItemDescription = dr(3).ToString
                    Else
                        .Fee = 0
                        .ItemDescription = "(" & dr(2) & ") " & dr(3)
                    End If
                End With
                colDVA.Add(dvaItem)
            Next
            RaiseEvent ProgressUpdated("Saving to database ...")
            Uow.CommitChanges()

            Dim importHistory As New myPractice.Data.MBSImportHistory(Uow)
            With importHistory
                .ImportedByUser = MPLicense.Config.GetUserID
                ' Capped at 20 characters. UpdateItems finds this row by FileDate = LatestFile, so
                ' longer names would not match.
                .FileDate = Mid(LatestFile, 1, 20)
                FileDate = .FileDate
                .FileImported = Now
                .ImportType = "DVA"
            End With
            Uow.CommitChanges()

            _returnCode = ImportResult.CompletedSuccessfully
        Catch ex As Exception
            Uow.DropChanges()
            _errorMessage = ex.Message
            _returnCode = ImportResult.ErrorWhenLoadingNewFile
        End Try
    End Sub
    Public Property FileDate As String Implements IUpdater.FileDate
        Get
            Return _FileDate
        End Get
        Set(value As String)
            _FileDate = value
        End Set
    End Property
    ''' <summary>
    ''' Only items with a non-empty code are looked up, by key, in the DVA table. The DVAFee changes
    ''' are saved by the commit below, with the matching history row when there is one.
    ''' </summary>
    Public Function UpdateItems() As Integer Implements IUpdater.UpdateItems
        RaiseEvent ProgressUpdated("Updating Products & Services ...")

        Dim itemsCollection As XPCollection(Of Items) = New XPCollection(Of Items)(Uow,
                                                (New BinaryOperator(Items.Fields.ItemCode, "", BinaryOperatorType.NotEqual)))
        ProductsUpdated = 0
        'loop
        For Each i As Items In itemsCollection
            Dim dvaItem As DVAAlliedHealthItems = Uow.GetObjectByKey(Of DVAAlliedHealthItems)(i.ItemCode)
            If Not IsNothing(dvaItem) Then
                ProductsUpdated += 1
                i.DVAFee = dvaItem.Fee
            End If
        Next

        If LatestFile <> "" Then
            'Get history record, mark as updated
            Dim history As XPCollection(Of MBSImportHistory) = New XPCollection(Of MBSImportHistory)(Uow,
                                                    (MBSImportHistory.Fields.FileDate = LatestFile) And
                                                    (MBSImportHistory.Fields.ImportType = "DVA"))

            If Not IsNothing(history) AndAlso history.Count > 0 Then
                history(0).ItemsUpdated = Now
                history(0).UpdatedByUser = MPLicense.Config.GetUserID
            End If
        End If
        Uow.CommitChanges()

        Return ProductsUpdated
    End Function

    Public Property ProductsUpdated As Integer Implements IUpdater.ProductsUpdated
        Get
            Return _ProductsUpdated
        End Get
        Set(value As Integer)
            _ProductsUpdated = value
        End Set
    End Property

    Public Property ImportedLines As Integer Implements IUpdater.ImportedLines
        Get
            Return _ImportedLines
        End Get
        Set(value As Integer)
            _ImportedLines = value
        End Set
    End Property

    ''' <summary>
    ''' Creates its own UnitOfWork on first use. Every read and write in this class shares it unless
    ''' it is replaced.
    ''' </summary>
    Public Property Uow As UnitOfWork Implements IUpdater.Uow
        Get
            If _uowDVA Is Nothing Then
                _uowDVA = New UnitOfWork
            End If
            Return _uowDVA
        End Get
        Set(value As UnitOfWork)
            _uowDVA = value
        End Set
    End Property

    ''' <summary>
    ''' Uses a separate UnitOfWork, so it sees only committed history. Returns "" when no file is
    ''' found or the items are already updated.
    ''' </summary>
    Public Function MessageForUpdate() As String Implements IUpdater.MessageForUpdate
        Dim reply As String = ""
        Dim historyUow As UnitOfWork = New UnitOfWork

        Dim latestDVA = LatestFile
        If LatestFile <> "" Then
            Dim history As XPCollection(Of MBSImportHistory) = New XPCollection(Of MBSImportHistory)(historyUow,
                                                (MBSImportHistory.Fields.FileDate = latestDVA) And
                                                (MBSImportHistory.Fields.ImportType = "DVA"))

            If Not IsNothing(history) AndAlso history.Count > 0 Then
                If history(0).ItemsUpdated.ToString = "" Then
                    reply = "Needs to update Products & Services with MBS " & latestDVA & "."
                End If
            Else
                'new DVA is available but there is no mbs import history so the updates will have to be done
                reply = "MBS " & latestDVA & " is Available - Get it from Data Maintenance -- MBS (Scheduled Fees)"
            End If
        End If

        Return reply
    End Function


    ''' <summary>
    ''' Lists the FTP folder and takes the first six characters of the last name ending in "zip"
    ''' that starts with six digits as YYYYMM. For example, "202403.zip" gives "March 2024" in an
    ''' English culture. Returns "" when none is found or the listing fails.
    ''' </summary>
    Public Function CheckFileToImport() As String Implements IUpdater.CheckFileToImport

        Dim fileMonth As String = ""
        Try
            Dim ftpListRequest As System.Net.FtpWebRequest
            ftpListRequest = System.Net.FtpWebRequest.Create(FTPSite)
            ftpListRequest.Credentials = New System.Net.NetworkCredential(FTPUsername, FTPPassword)
            ftpListRequest.Method = System.Net.WebRequestMethods.Ftp.ListDirectory
            ftpListRequest.KeepAlive = False

            Dim sr As IO.StreamReader
            sr = New IO.StreamReader(ftpListRequest.GetResponse.GetResponseStream())
            Dim line As String = sr.ReadLine()
            While line IsNot Nothing
                If line.ToLower.EndsWith("zip") AndAlso IsNumeric(Left(line, 6)) Then
                    fileMonth = Left(line, 6)
                End If
                line = sr.ReadLine()
            End While
            sr.Close()
            sr = Nothing
            ftpListRequest = Nothing
        Catch ex As Exception
            ' Listing errors are swallowed, and an empty result is returned.
            'unable to read the website
        End Try

        If fileMonth <> "" Then
            'convert YYYYMM to 'Month' 'YYYY'
            Dim iMonth = Convert.ToInt32(Right(fileMonth, 2))
            fileMonth = CultureInfo.CurrentCulture.DateTimeFormat.GetMonthName(iMonth) & " " & Left(fileMonth, 4)
        End If

        Return fileMonth
    End Function
    ''' <summary>
    ''' Only a non-empty result is cached, so while nothing is found, every read lists the FTP
    ''' folder again.
    ''' </summary>
    Public ReadOnly Property LatestFile As String Implements IUpdater.LatestFile
        Get
            If _dVALatestFile = "" Then
                _dVALatestFile = CheckFileToImport()
            End If
            Return _dVALatestFile
        End Get
    End Property

    Public Property FTPSite As String Implements IUpdater.FTPSite
        Get
            Return _FTPSite
        End Get
        Set(value As String)
            _FTPSite = value
        End Set
    End Property

    Public Property FTPUsername As String Implements IUpdater.FTPUsername
        Get
            Return _FTPUsername
        End Get
        Set(value As String)
            _FTPUsername = value
        End Set
    End Property

    Public Property FTPPassword As String Implements IUpdater.FTPPassword
        Get
            Return _FTPPassword
        End Get
        Set(value As String)
            _FTPPassword = value
        End Set
    End Property
End Class
