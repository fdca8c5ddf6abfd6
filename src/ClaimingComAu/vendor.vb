Imports Newtonsoft.Json

Namespace ClaimingComAu
    ''' <summary>
    ''' Vendor with an id, a name, a list of function names, and minorIDStems held as untyped
    ''' objects.
    ''' </summary>
    Public Class Vendor
        Public Property id() As Integer
        Public Property name() As String
        Public Property functions() As List(Of String)
        Public Property minorIDStems() As List(Of Object)
    End Class

End Namespace
