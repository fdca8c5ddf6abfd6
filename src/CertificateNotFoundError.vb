''' <summary>
''' Exception whose Message is always the same fixed text, reporting that the Medicare claiming
''' certificate is missing from the certificate store.
''' </summary>
Public Class CertificateNotFoundError
    Inherits Exception
    Public Overrides ReadOnly Property Message As String
        Get
            Return "Medicare Claiming Certificate not found in the Certificate Store"
        End Get
    End Property

End Class
