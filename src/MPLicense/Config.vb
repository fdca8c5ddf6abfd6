Imports Microsoft.Win32

Namespace Global.MPLicense
    ''' <summary>
    ''' Settings of the practice program, kept under one registry key of the current user
    ''' (Mono keeps the registry in files).
    ''' </summary>
    Public Class Config
        Public Const RegistryKey As String = "Software\PelvaRio"

        Public Shared Function GetRegistryValue(name As String, Optional defaultValue As String = "") As String
            Using key = Registry.CurrentUser.OpenSubKey(RegistryKey)
                If key Is Nothing Then Return defaultValue
                Return key.GetValue(name, defaultValue).ToString
            End Using
        End Function

        Public Shared Function GetUserID() As Integer
            Return CInt(GetRegistryValue("UserID", "-1"))
        End Function
    End Class
End Namespace
