Imports Newtonsoft.Json

Namespace ClaimingComAu
    ''' <summary>
    ''' Authorisation group with a numeric id, a name and a minorID. AuthGroupList and RootObject
    ''' hold it.
    ''' </summary>
    Public Class AuthGroup
        Public Property id() As Integer
        Public Property name() As String
        Public Property minorID() As String
    End Class

End Namespace
