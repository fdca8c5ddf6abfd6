' Holds one error as a field name and a message.
Imports PelvaRio
Namespace ClaimingResults
Public Class errors
    Public Property field As String
    Public Property message As String
End Class
End Namespace
