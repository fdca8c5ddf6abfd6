Imports System.IO
Imports System.Security.Cryptography
Imports Newtonsoft.Json
Imports System.Text

Namespace ClaimingComAu
    ''' <summary>
    ''' License record for one site. It lists per-group licenses, and type defaults to a fixed
    ''' identifying string that is used unless it is overwritten.
    ''' </summary>
    Public Class MedicareLicense

        Public Property siteID As String
        Public Property type As String = "bestpracticemedicarelicense"
        Public Property authGroupLicenses As List(Of AuthGroupLicense)

        ''' <summary>
        ''' Base64-decodes the input and reads it through a Rijndael decryptor over a memory stream.
        ''' It returns the decrypted bytes as ASCII text. Invalid Base64 or undecryptable data
        ''' throws rather than returning a value.
        ''' </summary>
        Public Shared Function Decrypt(ByVal text As String) As String

            Dim rijnKey As Byte() = New Byte(15) {} 'placeholder key

            Dim rijnIV As Byte() = New Byte(31) {} 'placeholder key

            Dim EncryptedText As Byte() = Convert.FromBase64String(text)
            Using Ms As New MemoryStream(EncryptedText)
                ' The buffer is one element longer than the ciphertext, so it can hold the
                ' plaintext. Bytes the read does not fill stay zero and still end up in the
                ' returned string as NUL characters.
                Dim DecryptedText(0 To EncryptedText.Length) As Byte


                Dim Rij As New System.Security.Cryptography.RijndaelManaged


                Using Cs As New CryptoStream(Ms, Rij.CreateDecryptor(rijnIV, rijnKey), CryptoStreamMode.Read)



                    Cs.Read(DecryptedText, 0, DecryptedText.Length)
                End Using
                Return ASCIIEncoding.ASCII.GetString(DecryptedText)
            End Using

        End Function

    End Class

    ''' <summary>
    ''' Per-group license entry: the group's id, name and minorID, with an active flag and the
    ''' client id and secret used for that group.
    ''' </summary>
    Public Class AuthGroupLicense
        Public Property name As String
        Public Property id As Integer
        Public Property minorID As String
        Public Property active As Boolean
        Public Property clientid As String
        Public Property clientsecret As String

    End Class
End Namespace
