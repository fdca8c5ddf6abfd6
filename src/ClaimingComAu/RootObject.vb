Imports Newtonsoft.Json

Namespace ClaimingComAu
    ''' <summary>
    ''' Pairs one AuthGroup with one Vendor in a single object.
    ''' </summary>
    Public Class RootObject
        Public Property authGroup As AuthGroup
        Public Property vendor As Vendor
    End Class


End Namespace
