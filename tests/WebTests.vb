Imports System.IO
Imports myPractice.Data
Imports PelvaRio.ClaimingComAu

''' <summary>
''' Patient verification, providers, reports, who am I, the sample claim and the access methods,
''' each against the claiming API stand-in.
''' </summary>
Public Class WebTests
    Inherits PracticeTest

    ''' <summary>
    ''' Builds a verification request for a Medicare or DVA card, with a fixed gender and a family
    ''' name for each kind, and sends it through Main.OPV.
    ''' </summary>
    Private Shared Function Verify(number As String, first As String, Optional dva As Boolean = False, Optional dateOfBirth As String = "1962-06-23") As ClaimingResults.OPVResult
        Dim request As New OPV(If(dva, "DVA", "Medicare")) With {.type = If(dva, "Verify:DVA", "Verify:Medicare")}
        request.patient.dateOfBirth = dateOfBirth
        request.patient.gender = "M"
        request.patient.name.first = first
        request.patient.name.family = If(dva, "Bennett", "Sample")
        ' The colon keeps ref = "1" inside the Else branch, so only a Medicare request sets it.
        If dva Then request.patient.dva.number = number Else request.patient.medicare.number = number : request.patient.medicare.ref = "1"
        Return PelvaRio.Main.OPV(request)
    End Function

    <Fact>
    Public Sub VerificationReportsMatchesAndMismatches()
        Dim match = Verify("2950552261", "Alex").status.medicare
        Assert.Equal(0, match.code)
        Assert.DoesNotContain("mismatch", match.message)
        ' A different first name gives a nonzero code, and the message shows the name held on the
        ' register.
        Dim mismatch = Verify("2950552261", "Alexander").status.medicare
        Assert.NotEqual(0, mismatch.code)
        Assert.Contains("First Name mismatch : Alex", mismatch.message)
        ' A DVA match still gives code 0, while its message notes that the card type differs.
        Dim dva = Verify("NX901533", "Harold", True, "1931-04-05").status.dva
        Assert.Equal(0, dva.code)
        Assert.Contains("DVA Card Type mismatch : GOLD", dva.message)
    End Sub

    <Fact>
    Public Sub VerificationErrorAndInvalidRepliesGiveTheirMessages()
        Dim unknown = Verify("3999999991", "Alex").status.medicare
        Assert.Equal(4004, unknown.code)
        Assert.Equal("No Medicare card 3999999991 is on the register", unknown.message)
        ' A request without a date of birth comes back as code -1, with the missing field named in
        ' the message.
        Dim invalid = Verify("NX901533", "Harold", True, Nothing).status.dva
        Assert.Equal(-1, invalid.code)
        Assert.Equal("patient.dateOfBirth is required", invalid.message)
    End Sub

    <Fact>
    Public Sub ProviderIsAddedAndUpdatedOrRefused()
        ' Before the provider has a number, both add and update are refused with an issues JSON
        ' body; once it has one, both succeed.
        Assert.StartsWith("{""issues""", PelvaRio.Main.ProviderAdd(Practice.Provider))
        Practice.Provider.ProviderNumber = "4401234A"
        Assert.StartsWith("{""issues""", PelvaRio.Main.ProviderUpdate(Practice.Provider))
        Assert.Equal("SUCCESS", PelvaRio.Main.ProviderAdd(Practice.Provider))
        Assert.Equal("SUCCESS", PelvaRio.Main.ProviderUpdate(Practice.Provider))
        ' The practice's authorisation group must now list the provider under its number.
        Dim group = PelvaRio.Main.AuthGroupReport().items.Single(Function(g) g.id = Practice.AuthGroupId)
        Assert.Equal("Harbour Street Clinic", group.name)
        Assert.Contains(group.providers, Function(p) p.providerNumber = "4401234A" AndAlso p.name = "Jo Physio")

        ' A service that is down answers "Service Unavailable", which neither call takes for success.
        Dim host = $"http://127.0.0.1:{Loopback.FreePort()}/"
        Using down As New Net.HttpListener
            down.Prefixes.Add(host)
            down.Start()
            ' Answers exactly two requests, one for each call below, with status 503 and a
            ' plain-text body. GetContext blocks until each request arrives.
            Task.Run(Sub()
                         For Each reply In {1, 2}
                             Dim context = down.GetContext()
                             Dim body = Text.Encoding.UTF8.GetBytes("Service Unavailable")
                             context.Response.StatusCode = 503
                             context.Response.OutputStream.Write(body, 0, body.Length)
                             context.Response.Close()
                         Next
                     End Sub)
            ' Points the claiming host at the failing listener. The usual settings come back with
            ' the next test, because xUnit builds a new instance per test and PracticeTest's
            ' constructor sets them.
            Example.Program.PutSettings(host, "Certificates", Environment.GetEnvironmentVariable("CLAIMING_CERT_THUMBPRINT"))
            Assert.Equal("Service Unavailable", PelvaRio.Main.ProviderAdd(Practice.Provider))
            Assert.Equal("Service Unavailable", PelvaRio.Main.ProviderUpdate(Practice.Provider))
        End Using
    End Sub

    <Fact>
    Public Sub WhoAmIAndTheSampleClaim()
        Dim cert = CertificateManager.GetCert(Environment.GetEnvironmentVariable("CLAIMING_CERT_THUMBPRINT"))
        Assert.StartsWith("Vendor Id: 7301" & vbCrLf & "Vendor Name: PelvaRio Practice", WebMethods.WhoAmI(cert))
        ' Console output of the sample claim is captured, and it is restored in Finally even if
        ' the claim throws.
        Dim console As New StringWriter
        Dim out = System.Console.Out
        System.Console.SetOut(console)
        Try
            ClaimingTest.Main()
        Finally
            System.Console.SetOut(out)
        End Try
        ' With CR removed, the output must hold a line of only digits, followed directly by a line
        ' mentioning the received claim.
        Assert.Matches("\n\d+\n.*claim received", console.ToString.Replace(vbCr, ""))
    End Sub

    <Fact>
    Public Sub CertificateComesFromSettingsOrThePractitionerAndMustBeInTheStore()
        Assert.True(PelvaRio.Main.MedicareCertificateFound)
        ' A thumbprint that is not in the store makes the report throw.
        Settings("Certificates", "00FF")
        Dim missing = Assert.Throws(Of CertificateNotFoundError)(Function() PelvaRio.Main.AuthGroupReport())
        Assert.Equal("Medicare Claiming Certificate not found in the Certificate Store", missing.Message)
        Dim user = Practice.Provider.User
        ' With the user's own certificate chosen and UserID set to that user, the report works
        ' despite the bad thumbprint in settings.
        user.UseBusinessMedicareCertificate = False
        user.UserMedicareCertificateThumbprint = Environment.GetEnvironmentVariable("CLAIMING_CERT_THUMBPRINT")
        Practice.Uow.CommitChanges()
        PelvaRio.Main.UserID = user.UserID
        Try
            Assert.Equal(3, PelvaRio.Main.AuthGroupReport().items.Count)
        Finally
            ' Put back in Finally so that later calls use the certificate from settings again.
            PelvaRio.Main.UserID = -1
        End Try
        Settings("Certificates", "")
        Assert.False(PelvaRio.Main.MedicareCertificateFound)
    End Sub

    <Fact>
    Public Sub TokenModeStopsAtTheLicenceAndOnlyIssuedTokensAreAccepted()
        Settings("OAuth", "")
        ' In OAuth mode the report call fails instead of returning groups.
        Assert.ThrowsAny(Of Exception)(Function() PelvaRio.Main.AuthGroupReport())
        Dim token = WebMethods.GetAccessToken("harbour-claims", "s3cret-harbour-101")
        ' The token's expiry is about an hour ahead, within a minute either way.
        Assert.InRange(token.expiry, Now.AddMinutes(59), Now.AddMinutes(61))
        Assert.Contains("""name"":""Harbour Street Clinic""", WebMethods.WebGET(WebMethods.BaseURL & "whoami", token.access_token))
        ' A wrong secret gets no access token, and a token that was never issued gets an error
        ' body from whoami.
        Assert.Null(WebMethods.GetAccessToken("harbour-claims", "wrong").access_token)
        Assert.Contains("""error""", WebMethods.WebGET(WebMethods.BaseURL & "whoami", "made-up"))
    End Sub
End Class
