Imports DevExpress.Xpo

''' <summary>Result of a fee schedule import (MBSUpdater, DVAUpdater).</summary>
Public Enum ImportResult
    ''' <summary>Nothing recorded: the import did not get as far as a step that sets a result.</summary>
    None = 0
    CompletedSuccessfully
    UnableToDeleteExistingZip
    UnableToDeleteExistingXML
    ErrorDownloadingFile
    ErrorExtractingZip
    ErrorWhenLoadingNewFile
End Enum

''' <summary>A fee schedule updater: finds the latest file on the FTP site, imports it, then updates the practice's items.</summary>
Public Interface IUpdater
    Event ProgressUpdated(s As String)
    Function Process() As ImportResult
    Function UpdateItems() As Integer
    Function MessageForUpdate() As String
    Function CheckFileToImport() As String
    Property FileDate As String
    Property ProductsUpdated As Integer
    Property ImportedLines As Integer
    ReadOnly Property LatestFile As String
    Property Uow As UnitOfWork
    Property FTPSite As String
    Property FTPUsername As String
    Property FTPPassword As String
End Interface
