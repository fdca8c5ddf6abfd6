' Converts values to and from the text forms used in payloads: booleans as "Y" or "N", dates as
' yyyy-MM-dd and times as 24-hour HH:mm.
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Serialization
Imports System.Reflection

Module Converters

    Public Function BoolConverter(ByVal value As Boolean) As String

        Select Case value
            Case True
                Return "Y"
            Case False
                Return "N"
        End Select

    End Function

    ''' <summary>
    ''' Only an exact uppercase "Y" gives True; "y", "", Nothing and anything else give False.
    ''' </summary>
    Public Function BoolConverterReverse(ByVal value As String) As Boolean

        Select Case value
            Case "Y"
                Return True
            Case Else
                Return False
        End Select

    End Function

    ''' <summary>
    ''' CDate parses with the current culture and throws InvalidCastException on text it cannot
    ''' read.
    ''' </summary>
    Public Function DateConverter(ByVal value As String) As String
        Return Format(CDate(value), "yyyy-MM-dd")
    End Function

    Public Function TimeConverter(ByVal value As String) As String
        Return Format(CDate(value), "HH:mm")
    End Function


End Module
