Imports System.Text.RegularExpressions

Namespace Global.myPractice.Data

    ''' <summary>Practice settings the claiming library reads.</summary>
    Public NotInheritable Class Utils

        ''' <summary>The encrypted Medicare license (setting "MedicareLicense"), or Nothing when unset.</summary>
        Public Shared Function GetMedicareLicense() As String
            Return Setting("MedicareLicense")
        End Function

        ''' <summary>"Certificates" or "OAuth" (setting "ClaimingComAccessMethod"), or Nothing when unset.</summary>
        Public Shared Function GetClaimingComAccessMethod() As String
            Return Setting("ClaimingComAccessMethod")
        End Function

        Private Shared Function Setting(name As String) As String
            Dim value = MPLicense.Config.GetRegistryValue(name, "")
            Return If(String.IsNullOrEmpty(value), Nothing, value)
        End Function
    End Class

    Public NotInheritable Class NameValidation

        ''' <summary>
        ''' A name is valid when it has no brackets and no space before or after a hyphen or an
        ''' apostrophe ("O'Brien", "Smith-Jones"; not "Smith - Jones", "O' Brien", "Ann (Jo)").
        ''' An empty name is valid.
        ''' </summary>
        Public Shared Function IsNameValid(value As Object) As Boolean
            Dim name = If(value, "").ToString
            If name.IndexOfAny("()[]{}<>".ToCharArray) >= 0 Then Return False
            Return Not Regex.IsMatch(name, "\s[-'’]|[-'’]\s")
        End Function
    End Class
End Namespace
