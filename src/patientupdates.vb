''' <summary>
''' Holds only a Medicare card and a name, without the other patient fields.
''' </summary>
Public Class patientupdates
    Property medicare As medicareCard
    Property name As name
End Class
