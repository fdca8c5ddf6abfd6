Namespace ClaimingComAu
    ''' <summary>
    ''' Body of the oauth/token request.
    ''' </summary>
    Public Class ClaimingOAuthRequest
        Public Property grant_type As String
        Public Property client_id As String
        Public Property client_secret As String
    End Class

    ''' <summary>
    ''' Reply of the oauth/token request. The expiry is worked out from the token's lifetime
    ''' when the reply is read.
    ''' </summary>
    Public Class ClaimingOAuthResult
        Public Property access_token As String
        Public Property token_type As String
        Public Property expiry As DateTime = DateTime.MinValue

        Public WriteOnly Property expires_in As Integer
            Set(value As Integer)
                expiry = DateTime.Now.AddSeconds(value)
            End Set
        End Property
    End Class
End Namespace
