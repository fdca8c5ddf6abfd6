Imports Newtonsoft.Json


Namespace ClaimingComAu
    ''' <summary>
    ''' Holds a status string, a list of AuthGroup items and integer total and offset values. The
    ''' items list is Nothing until it is assigned.
    ''' </summary>
    Public Class AuthGroupList
        Public Property status() As String
        Public Property items() As List(Of AuthGroup)
        Public Property total() As Integer
        Public Property offset() As Integer
    End Class

End Namespace
