Imports Newtonsoft.Json
Imports PelvaRio.ClaimingComAu

Public Class AccessTokenTests
    <Fact>
    Public Sub TokenReplyGivesExpiryFromItsLifetime()
        Dim reply = JsonConvert.DeserializeObject(Of ClaimingOAuthResult)("{""access_token"":""abc"",""token_type"":""Bearer"",""expires_in"":3600}")
        Assert.Equal("abc", reply.access_token)
        Assert.InRange(reply.expiry, DateTime.Now.AddMinutes(59), DateTime.Now.AddMinutes(61))
    End Sub
End Class
