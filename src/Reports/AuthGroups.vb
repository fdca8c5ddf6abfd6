' Report data for authorisation groups: a status, a list of groups each with its providers, and
' total and offset counts. NonPersistent keeps XPO from mapping these classes to storage.
Imports DevExpress.Xpo

Namespace Reports
<NonPersistent()>
Public Class AuthGroupReportData
    Public Property status As String
    Public Property items As List(Of Item)
    Public Property total As Integer
    Public Property offset As Integer
End Class

<NonPersistent()>
Public Class Item
    Public Property id As Integer
    Public Property minorID As String
    Public Property keystore As String
    Public Property name As String
    Public Property providers As List(Of Provider)
    Public Property active As Boolean
End Class

<NonPersistent()>
Public Class Provider
    Public Property providerNumber As String
    Public Property name As String
    Public Property active As Boolean
End Class
End Namespace
