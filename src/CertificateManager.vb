' Looks up an X.509 certificate by thumbprint, trying the local machine's trusted root store first
' and then the current user's personal store. It returns the first match, or Nothing when neither
' store has one.
Imports System.Security.Cryptography.X509Certificates
Imports System.Security.Cryptography

Public Class CertificateManager

    Public Shared Function GetCert(ByVal certThumbPrint As String) As X509Certificate2

        Dim store As X509Store = New X509Store(StoreName.Root, StoreLocation.LocalMachine)
        Dim certificatesList As X509CertificateCollection = New X509CertificateCollection
        store.Open(OpenFlags.ReadOnly)

        ' Passing False for validOnly lets expired or otherwise invalid certificates still match.
        certificatesList = store.Certificates.Find(X509FindType.FindByThumbprint, certThumbPrint, False)

        ' The root store is closed before the search moves to the personal store.
        If certificatesList.Count = 0 Then
            store.Close()

            store = New X509Store(StoreName.My, StoreLocation.CurrentUser)
            store.Open(OpenFlags.ReadOnly)

            certificatesList = store.Certificates.Find(X509FindType.FindByThumbprint, certThumbPrint, False)

            If certificatesList.Count = 0 Then
                store.Close()
                store.Dispose()
                certificatesList = Nothing
                Return Nothing
            End If
        End If

        store.Close()
        store.Dispose()
        ' Only the first match is used.
        Dim currentcertificate As X509Certificate2 = CType(certificatesList(0), X509Certificate2)
        certificatesList = Nothing

        Return currentcertificate
    End Function

End Class
