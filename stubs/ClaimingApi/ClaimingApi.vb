' ClaimingApi: a stand-in for the online claiming web service, for test runs on this machine.
'
' It listens on http://127.0.0.1:PORT/ and serves the calls the PelvaRio library makes, under
' /v1/ (WebMethods.BaseURL) or with no version segment (ClaimingTest's demo host). Its state is
' held in memory, seeded once from seed.json beside the exe (or the file named as the second
' argument): the vendor, auth groups and their providers, OAuth clients, API keys, and a register
' of patients' Medicare and DVA cards. Every reply is worked out from that state.
'
' Authentication. A request with a "Bearer" Authorization header must carry a token this server
' issued (POST oauth/token) that has not expired; anything else is refused with HTTP 401. A
' request with ?key= must name a seeded API key. The real service also accepts TLS client
' certificates, which plain HTTP on loopback cannot carry: so a request with neither header nor
' key stands for one authenticated by a client certificate, and is accepted for every auth group.
'
' Error replies take the shape the library's callers parse for that endpoint (see each handler).
'
' Usage: mono ClaimingApi.exe PORT [seed.json]
Option Strict Off

Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Globalization
Imports System.Collections.Specialized
Imports System.Text.RegularExpressions
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

Module Program
    Sub Main(args As String())
        If args.Length < 1 Then
            Console.Error.WriteLine("usage: mono ClaimingApi.exe PORT [seed.json]")
            Environment.Exit(2)
        End If
        Dim seedPath = If(args.Length > 1, args(1), Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "seed.json"))
        Dim service As New ClaimingService(JObject.Parse(File.ReadAllText(seedPath)))
        Dim listener As New HttpListener
        listener.Prefixes.Add($"http://127.0.0.1:{CInt(args(0))}/")
        listener.Start()
        Console.WriteLine($"claiming service stand-in listening on http://127.0.0.1:{CInt(args(0))}/v1/ (seed {seedPath})")
        Do
            Dim ctx = listener.GetContext()
            ' Mono's listener has already answered 411 to a POST with neither Content-Length nor
            ' chunked body (e.g. curl -X POST without -d), yet still hands the request over.
            If ctx.Request.HttpMethod = "POST" AndAlso ctx.Request.Headers("Content-Length") Is Nothing AndAlso ctx.Request.Headers("Transfer-Encoding") Is Nothing Then
                Console.WriteLine($"POST {ctx.Request.Url.PathAndQuery} -> 411 (no Content-Length)")
                Continue Do
            End If
            Try
                Dim reply As Reply
                Try
                    Dim body = New StreamReader(ctx.Request.InputStream, Encoding.UTF8).ReadToEnd()
                    reply = service.Handle(ctx.Request.HttpMethod, ctx.Request.Url.AbsolutePath, ctx.Request.QueryString,
                                           ctx.Request.Headers("Authorization"), body)
                Catch ex As Exception
                    Console.Error.WriteLine(ex.ToString())
                    reply = New Reply(500, New With {.code = "500", .error = ex.Message, .message = ex.Message})
                End Try
                Dim bytes = New UTF8Encoding(False).GetBytes(reply.Body)
                ctx.Response.StatusCode = reply.Status
                ctx.Response.ContentType = "application/json; charset=utf-8"
                ctx.Response.ContentLength64 = bytes.Length
                ctx.Response.OutputStream.Write(bytes, 0, bytes.Length)
                ctx.Response.OutputStream.Close()
                Console.WriteLine($"{ctx.Request.HttpMethod} {ctx.Request.Url.PathAndQuery} -> {reply.Status}")
            Catch ex As Exception
                Console.Error.WriteLine(ex.ToString())
                Try
                    ctx.Response.Abort()
                Catch
                End Try
            End Try
        Loop
    End Sub
End Module

''' <summary>An HTTP status and a JSON body (every reply is JSON, some of them a bare string).</summary>
Public Class Reply
    Public Status As Integer
    Public Body As String
    Public Sub New(status As Integer, value As Object)
        Me.Status = status
        Body = JsonConvert.SerializeObject(value)
    End Sub
End Class

Public Class AuthGroup
    Public Id As Integer
    Public MinorID As String
    Public Name As String
    Public Keystore As String
    Public Active As Boolean
    Public Providers As New List(Of JObject)

    Public Function FindProvider(number As String) As JObject
        Return Providers.FirstOrDefault(Function(p) String.Equals(CStr(p("providerNumber")), Trim(number), StringComparison.OrdinalIgnoreCase))
    End Function

    Public Function Report() As Object
        Return New With {.id = Id, .minorID = MinorID, .keystore = Keystore, .name = Name, .providers = Providers, .active = Active}
    End Function
End Class

Public Class Claim
    Public Id As Integer
    Public TransactionId As String
    Public Group As Integer
    Public Status As String
    Public Message As String
    Public Received As Long
    Public Body As JObject

    ''' <summary>ClaimResult shape (claimId, transactionId, status, message).</summary>
    Public Function Result() As Object
        Return New With {.claimId = Id, .transactionId = TransactionId, .status = Status, .message = Message}
    End Function
End Class

''' <summary>Who is calling: "certificate" (no header or key; any auth group), "token" or "key".</summary>
Public Class Caller
    Public Kind As String
    Public Group As Integer
    Public Refusal As String
End Class

Public Class ClaimingService
    Public Const Pending = "MEDICARE_PENDING"
    Public Const Assessed = "MEDICARE_ASSESSED"
    Public Const Paid = "MEDICARE_PAID"

    Private ReadOnly vendor As JObject
    Private ReadOnly tokenLifetime As Integer
    Private ReadOnly groups As New SortedDictionary(Of Integer, AuthGroup)
    Private ReadOnly clients As New List(Of JObject)
    Private ReadOnly apiKeys As New Dictionary(Of String, Integer)
    Private ReadOnly medicareCards As New List(Of JObject)
    Private ReadOnly dvaCards As New List(Of JObject)
    Private ReadOnly tokens As New Dictionary(Of String, Tuple(Of Integer, DateTime))
    Private ReadOnly claims As New Dictionary(Of Integer, Claim)
    Private nextClaimId As Integer

    Public Sub New(seed As JObject)
        vendor = seed("vendor")
        tokenLifetime = If(seed.Value(Of Integer?)("tokenLifetimeSeconds"), 3600)
        nextClaimId = If(seed.Value(Of Integer?)("firstClaimId"), 1)
        For Each g As JObject In seed("authGroups")
            Dim group As New AuthGroup With {.Id = g.Value(Of Integer)("id"), .MinorID = g.Value(Of String)("minorID"),
                .Name = g.Value(Of String)("name"), .Keystore = g.Value(Of String)("keystore"), .Active = g.Value(Of Boolean)("active")}
            For Each p As JObject In If(g("providers"), New JArray)
                group.Providers.Add(p)
            Next
            groups(group.Id) = group
        Next
        For Each c As JObject In seed("clients")
            clients.Add(c)
        Next
        For Each k As JObject In If(seed("apiKeys"), New JArray)
            apiKeys(k.Value(Of String)("key")) = k.Value(Of Integer)("authGroup")
        Next
        For Each c As JObject In If(seed("medicareCards"), New JArray)
            medicareCards.Add(c)
        Next
        For Each c As JObject In If(seed("dvaCards"), New JArray)
            dvaCards.Add(c)
        Next
    End Sub

#Region "Routing and authentication"

    Public Function Handle(method As String, path As String, query As NameValueCollection, authorization As String, body As String) As Reply
        SyncLock Me
            Dim parts = path.Trim("/"c).Split("/"c).ToList()
            If parts.Count > 0 AndAlso Regex.IsMatch(parts(0), "^v\d+$") Then parts.RemoveAt(0)
            Dim route = method.ToUpperInvariant() & " " & String.Join("/", parts.Select(Function(p) If(Regex.IsMatch(p, "^\d{1,9}$"), "{id}", p)))
            Select Case route
                Case "POST oauth/token" : Return Token(body)
                Case "POST claim" : Return SubmitClaim(Authenticate(authorization, query), query, body)
                Case "GET claim/{id}" : Return ClaimStatus(Authenticate(authorization, query), query, CInt(parts(1)))
                Case "POST claim/{id}/simulate/processing" : Return SimulateProcessing(Authenticate(authorization, query), query, CInt(parts(1)))
                Case "POST payment/simulate" : Return SimulatePayment(Authenticate(authorization, query), query)
                Case "POST verify" : Return Verify(Authenticate(authorization, query), body)
                Case "POST provider/add" : Return ProviderChange(Authenticate(authorization, query), query, body, True)
                Case "POST provider/update" : Return ProviderChange(Authenticate(authorization, query), query, body, False)
                Case "GET auth_group/list" : Return AuthGroupList(Authenticate(authorization, query))
                Case "GET whoami" : Return WhoAmI(Authenticate(authorization, query), query)
                Case Else : Return Failure(404, $"No such endpoint: {method} {path}")
            End Select
        End SyncLock
    End Function

    Private Function Authenticate(authorization As String, query As NameValueCollection) As Caller
        If Not String.IsNullOrEmpty(authorization) Then
            If Not authorization.StartsWith("Bearer", StringComparison.OrdinalIgnoreCase) Then
                Return New Caller With {.Refusal = "The Authorization header must carry a Bearer token"}
            End If
            Dim tok = authorization.Substring(6).Trim()
            If Not tokens.ContainsKey(tok) Then Return New Caller With {.Refusal = "The access token was not issued by this service"}
            If tokens(tok).Item2 < DateTime.Now Then Return New Caller With {.Refusal = "The access token has expired"}
            Return New Caller With {.Kind = "token", .Group = tokens(tok).Item1}
        End If
        Dim key = query("key")
        If key IsNot Nothing Then
            If Not apiKeys.ContainsKey(key) Then Return New Caller With {.Refusal = "The API key is not known"}
            Return New Caller With {.Kind = "key", .Group = apiKeys(key)}
        End If
        Return New Caller With {.Kind = "certificate"}
    End Function

    ''' <summary>
    ''' Nothing when the caller may act for the auth group named by ?auth_group= (a key caller may
    ''' leave it out), which must exist and be active; otherwise the reason.
    ''' </summary>
    Private Function GroupRefusal(caller As Caller, query As NameValueCollection, ByRef group As AuthGroup) As String
        Dim text = query("auth_group")
        Dim id As Integer
        If caller.Kind = "key" AndAlso String.IsNullOrEmpty(text) Then
            id = caller.Group
        ElseIf Not Integer.TryParse(text, id) Then
            Return "The auth_group parameter is missing or not a number"
        End If
        If Not groups.TryGetValue(id, group) Then Return $"Auth group {id} is not known"
        If Not group.Active Then Return $"Auth group {id} is not active"
        If caller.Kind <> "certificate" AndAlso caller.Group <> id Then Return $"These credentials belong to auth group {caller.Group}, not {id}"
        Return Nothing
    End Function

    ''' <summary>The general error body: read as WebError (code, error) and as ClaimResult (message).</summary>
    Private Shared Function Failure(status As Integer, text As String) As Reply
        Return New Reply(status, New With {.code = status.ToString(), .error = text, .message = text})
    End Function

    Private Shared Function Forbidden(text As String) As Reply
        Return New Reply(403, New With {.claimId = 0, .status = "FORBIDDEN", .message = text})
    End Function

    Private Shared Function Blank(body As JToken, path As String) As Boolean
        Dim t = body.SelectToken(path)
        Return t Is Nothing OrElse t.Type = JTokenType.Null OrElse String.IsNullOrWhiteSpace(t.ToString())
    End Function

    Private Shared Function IsIsoDate(text As String) As Boolean
        Return DateTime.TryParseExact(text, "yyyy-MM-dd", CultureInfo.InvariantCulture, DateTimeStyles.None, Nothing)
    End Function

    Private Shared Function ParseBody(body As String) As JObject
        Try
            Return JObject.Parse(body)
        Catch
            Return Nothing
        End Try
    End Function

#End Region

#Region "OAuth"

    ''' <summary>
    ''' Body {grant_type: "client_credentials", client_id, client_secret}. Replies
    ''' {access_token, token_type, expires_in}, or 400/401 {error, error_description}.
    ''' </summary>
    Private Function Token(body As String) As Reply
        Dim req = ParseBody(body)
        If req Is Nothing OrElse req.Value(Of String)("grant_type") <> "client_credentials" Then
            Return New Reply(400, New With {.error = "unsupported_grant_type", .error_description = "grant_type must be client_credentials"})
        End If
        Dim client = clients.FirstOrDefault(Function(c) c.Value(Of String)("clientId") = req.Value(Of String)("client_id") AndAlso
                                                        c.Value(Of String)("clientSecret") = req.Value(Of String)("client_secret"))
        If client Is Nothing Then
            Return New Reply(401, New With {.error = "invalid_client", .error_description = "Unknown client id or wrong secret"})
        End If
        Dim lifetime = If(client.Value(Of Integer?)("tokenLifetimeSeconds"), tokenLifetime)
        Dim tok = Guid.NewGuid().ToString("N") & Guid.NewGuid().ToString("N")
        tokens(tok) = Tuple.Create(client.Value(Of Integer)("authGroup"), DateTime.Now.AddSeconds(lifetime))
        Return New Reply(200, New With {.access_token = tok, .token_type = "Bearer", .expires_in = lifetime})
    End Function

#End Region

#Region "Claims"

    ''' <summary>
    ''' A claim (type BulkBill, Medicare, DVA or VAA). Replies a ClaimResult: a new claimId and
    ''' transactionId with status and message; claimId 0 with errors (field, message) when fields
    ''' are missing; status FORBIDDEN when the auth group or servicing provider does not fit;
    ''' status INVALID for a body that is not JSON; 401 {code, error, message} for bad credentials.
    ''' No reply but the 401 holds the text "code", so BulkBill/DVA read only that one as WebError.
    ''' </summary>
    Private Function SubmitClaim(caller As Caller, query As NameValueCollection, body As String) As Reply
        If caller.Refusal IsNot Nothing Then Return Failure(401, caller.Refusal)
        Dim group As AuthGroup = Nothing
        Dim refusal = GroupRefusal(caller, query, group)
        If refusal IsNot Nothing Then Return Forbidden(refusal)
        Dim req = ParseBody(body)
        If req Is Nothing Then Return New Reply(400, New With {.claimId = 0, .status = "INVALID", .message = "The request body is not a JSON object"})

        Dim errs As New List(Of Object)
        Dim need = Sub(path As String)
                       If Blank(req, path) Then errs.Add(New With {.field = path, .message = "is required"})
                   End Sub
        Dim type = req.Value(Of String)("type")
        If Not {"BulkBill", "Medicare", "DVA", "VAA"}.Contains(type) Then
            errs.Add(New With {.field = "type", .message = "must be BulkBill, Medicare, DVA or VAA"})
        End If
        need("patient.name.family")
        need("patient.name.first")
        need("patient.dateOfBirth")
        If Not Blank(req, "patient.dateOfBirth") AndAlso Not IsIsoDate(req.SelectToken("patient.dateOfBirth")) Then
            errs.Add(New With {.field = "patient.dateOfBirth", .message = "must be a date written yyyy-MM-dd"})
        End If
        If type = "BulkBill" OrElse type = "Medicare" Then
            need("patient.medicare.number")
            need("patient.medicare.ref")
        ElseIf type = "DVA" OrElse type = "VAA" Then
            need("patient.dva.number")
        End If
        need("provider.servicing")
        Dim items = TryCast(req("items"), JArray)
        If items Is Nothing OrElse items.Count = 0 Then
            errs.Add(New With {.field = "items", .message = "at least one item is required"})
        Else
            For i = 0 To items.Count - 1
                need($"items[{i}].itemNumber")
                need($"items[{i}].date")
                If Not Blank(req, $"items[{i}].date") AndAlso Not IsIsoDate(req.SelectToken($"items[{i}].date")) Then
                    errs.Add(New With {.field = $"items[{i}].date", .message = "must be a date written yyyy-MM-dd"})
                End If
            Next
        End If
        If errs.Count > 0 Then
            Return New Reply(400, New With {.claimId = 0, .status = "INVALID", .message = $"Claim not accepted: {errs.Count} field(s) need attention", .errors = errs})
        End If

        Dim servicing = req.SelectToken("provider.servicing").ToString()
        Dim provider = group.FindProvider(servicing)
        If provider Is Nothing Then Return Forbidden($"Provider {servicing} is not registered in auth group {group.Id}")
        If Not provider.Value(Of Boolean)("active") Then Return Forbidden($"Provider {servicing} is not active in auth group {group.Id}")

        Dim c As New Claim With {.Id = nextClaimId, .TransactionId = Guid.NewGuid().ToString("N").Substring(0, 16).ToUpperInvariant(),
            .Group = group.Id, .Status = Pending, .Message = $"{type} claim received with {items.Count} item(s); awaiting assessment",
            .Received = DateTimeOffset.UtcNow.ToUnixTimeSeconds(), .Body = req}
        nextClaimId += 1
        claims(c.Id) = c
        Return New Reply(200, c.Result())
    End Function

    ''' <summary>
    ''' Nothing when the claim exists and belongs to the caller's auth group; else the reply
    ''' (401 {code, error, message}, FORBIDDEN ClaimResult, or 404 {code, error, message}).
    ''' </summary>
    Private Function ClaimRefusal(caller As Caller, query As NameValueCollection, id As Integer, ByRef c As Claim) As Reply
        If caller.Refusal IsNot Nothing Then Return Failure(401, caller.Refusal)
        Dim group As AuthGroup = Nothing
        Dim refusal = GroupRefusal(caller, query, group)
        If refusal IsNot Nothing Then Return Forbidden(refusal)
        If Not claims.TryGetValue(id, c) Then Return Failure(404, $"Claim {id} was not found")
        If c.Group <> group.Id Then Return Forbidden($"Claim {id} does not belong to auth group {group.Id}")
        Return Nothing
    End Function

    ''' <summary>The claim as sent, with its claimId, transactionId, status, message and timeReceived.</summary>
    Private Function ClaimStatus(caller As Caller, query As NameValueCollection, id As Integer) As Reply
        Dim c As Claim = Nothing
        Dim refused = ClaimRefusal(caller, query, id, c)
        If refused IsNot Nothing Then Return refused
        Dim reply = CType(c.Body.DeepClone(), JObject)
        reply.Merge(JObject.FromObject(c.Result()))
        reply("timeReceived") = c.Received
        Return New Reply(200, reply)
    End Function

    ''' <summary>Moves a pending claim to assessed; replies its ClaimResult, or 409 if it is past that.</summary>
    Private Function SimulateProcessing(caller As Caller, query As NameValueCollection, id As Integer) As Reply
        Dim c As Claim = Nothing
        Dim refused = ClaimRefusal(caller, query, id, c)
        If refused IsNot Nothing Then Return refused
        If c.Status <> Pending Then Return Failure(409, $"Claim {id} is already {c.Status}")
        c.Status = Assessed
        c.Message = "Claim assessed; benefit approved for payment"
        Return New Reply(200, c.Result())
    End Function

    ''' <summary>
    ''' ?claims=ID[,ID...]: marks each claim paid (a pending one is assessed on the way); a claim
    ''' already paid is paid again only with allow_duplicate=true. Replies the ClaimResult, or a
    ''' list of them for several claims.
    ''' </summary>
    Private Function SimulatePayment(caller As Caller, query As NameValueCollection) As Reply
        Dim ids = If(query("claims"), "").Split(","c).Where(Function(s) s.Trim() <> "").ToList()
        If ids.Count = 0 Then Return Failure(400, "The claims parameter names no claim")
        Dim results As New List(Of Object)
        For Each idText In ids
            Dim id As Integer
            If Not Integer.TryParse(idText, id) Then Return Failure(400, $"Claim id {idText} is not a number")
            Dim c As Claim = Nothing
            Dim refused = ClaimRefusal(caller, query, id, c)
            If refused IsNot Nothing Then Return refused
            If c.Status = Paid AndAlso query("allow_duplicate") <> "true" Then Return Failure(409, $"Claim {id} has already been paid")
        Next
        For Each idText In ids
            Dim c = claims(CInt(idText))
            c.Status = Paid
            c.Message = $"Benefit paid on {DateTime.Today:yyyy-MM-dd}"
            results.Add(c.Result())
        Next
        Return New Reply(200, If(results.Count = 1, results(0), results))
    End Function

#End Region

#Region "Patient verification"

    ' Main.OPV reads any reply containing ERROR, INVALID or FORBIDDEN as text, cutting it at fixed
    ' places, so these replies are JSON strings of exactly these shapes:
    '   "ERROR code NNNN message"        code = characters 13-16, message = 18 to the closing quote
    '   "INVALID data field: message"    message = characters 22 to the closing quote
    '   "FORBIDDEN: message. Check the auth group."   message = characters 13 to Len-24
    ' Messages hold no quote or backslash (JSON would escape them and shift the positions).
    Private Shared Function Plain(text As String) As String
        Return text.Replace("""", "'").Replace("\", "/")
    End Function

    Private Shared Function OpvError(status As Integer, code As Integer, message As String) As Reply
        Return New Reply(status, $"ERROR code {code:0000} {Plain(message)}")
    End Function

    Private Shared Function OpvInvalid(message As String) As Reply
        Return New Reply(400, $"INVALID data field: {Plain(message)}")
    End Function

    Private Shared Function OpvForbidden(message As String) As Reply
        Return New Reply(403, $"FORBIDDEN: {Plain(message)}. Check the auth group.")
    End Function

    ''' <summary>
    ''' Body: the OPV class (type "Verify:Medicare" or "Verify:DVA", patient). Looks the card up in
    ''' the register and replies {status: {medicare|dva: {code, message}}, patient} with the
    ''' patient as recorded: code 0 when name, date of birth, gender (and Medicare reference)
    ''' match, code 1 when the card is known but details differ. An unknown card answers
    ''' "ERROR code 4004 ...", bad credentials "ERROR code 0401 ...".
    ''' </summary>
    Private Function Verify(caller As Caller, body As String) As Reply
        If caller.Refusal IsNot Nothing Then Return OpvError(401, 401, caller.Refusal)
        If caller.Kind <> "certificate" AndAlso Not groups(caller.Group).Active Then
            Return OpvForbidden($"Auth group {caller.Group} is not active and may not verify patients")
        End If
        Dim req = ParseBody(body)
        If req Is Nothing Then Return OpvInvalid("the request body is not a JSON object")
        Dim type = req.Value(Of String)("type")
        If type <> "Verify:Medicare" AndAlso type <> "Verify:DVA" Then Return OpvInvalid("type must be Verify:Medicare or Verify:DVA")
        Dim isMedicare = type = "Verify:Medicare"
        Dim numberPath = If(isMedicare, "patient.medicare.number", "patient.dva.number")
        For Each field In {"patient.name.family", "patient.name.first", "patient.dateOfBirth", numberPath}
            If Blank(req, field) Then Return OpvInvalid($"{field} is required")
        Next
        If isMedicare AndAlso Blank(req, "patient.medicare.ref") Then Return OpvInvalid("patient.medicare.ref is required")

        Dim number = req.SelectToken(numberPath).ToString().Trim()
        Dim onCard = (If(isMedicare, medicareCards, dvaCards)).Where(Function(c) String.Equals(c.Value(Of String)("number"), number, StringComparison.OrdinalIgnoreCase)).ToList()
        If onCard.Count = 0 Then Return OpvError(404, 4004, $"No {If(isMedicare, "Medicare", "DVA")} card {number} is on the register")
        ' A Medicare card may list several people, told apart by reference number.
        Dim card = If(isMedicare, If(onCard.FirstOrDefault(Function(c) c.Value(Of String)("ref") = CStr(req.SelectToken("patient.medicare.ref"))), onCard(0)), onCard(0))

        Dim differ As New List(Of String)
        Dim same = Function(path As String, recorded As String) String.Equals(Trim(CStr(req.SelectToken(path))), recorded, StringComparison.OrdinalIgnoreCase)
        If Not same("patient.name.family", card.Value(Of String)("family")) Then differ.Add("family name")
        If Not same("patient.name.first", card.Value(Of String)("first")) Then differ.Add("first name")
        If Not same("patient.dateOfBirth", card.Value(Of String)("dateOfBirth")) Then differ.Add("date of birth")
        If Not Blank(req, "patient.gender") AndAlso Not same("patient.gender", card.Value(Of String)("gender")) Then differ.Add("gender")
        If isMedicare AndAlso Not same("patient.medicare.ref", card.Value(Of String)("ref")) Then differ.Add("reference number")

        Dim cardStatus As New JObject From {
            {"code", If(differ.Count = 0, 0, 1)},
            {"message", If(differ.Count = 0, "Patient verified: details match the register", "Card found; details differ from the register: " & String.Join(", ", differ))}}
        Dim patient As New JObject From {
            {"dateOfBirth", card("dateOfBirth")}, {"gender", card("gender")},
            {"name", New JObject From {{"family", card("family")}, {"first", card("first")}}}}
        If isMedicare Then
            patient("medicare") = New JObject From {{"number", card("number")}, {"ref", card("ref")}}
        Else
            patient("dva") = New JObject From {{"number", card("number")}}
            If card("entitlement") IsNot Nothing Then patient("dva")("entitlement") = card("entitlement")
        End If
        Return New Reply(200, New JObject From {
            {"status", New JObject From {{If(isMedicare, "medicare", "dva"), cardStatus}}},
            {"patient", patient}})
    End Function

#End Region

#Region "Providers, auth groups, who am I"

    ''' <summary>
    ''' Body: the Provider class (providerNumber, name, active, address1, address2, suburb,
    ''' postcode, state). Stores it in (add) or changes it within (update) the auth group and
    ''' replies {status: "OK", provider}. Every refusal answers {"issues": [{field, message}]}.
    ''' </summary>
    Private Function ProviderChange(caller As Caller, query As NameValueCollection, body As String, isAdd As Boolean) As Reply
        Dim issue = Function(status As Integer, field As String, message As String) _
                        New Reply(status, New With {.issues = {New With {.field = field, .message = message}}})
        If caller.Refusal IsNot Nothing Then Return issue(401, "authorization", caller.Refusal)
        Dim group As AuthGroup = Nothing
        Dim refusal = GroupRefusal(caller, query, group)
        If refusal IsNot Nothing Then Return issue(403, "auth_group", refusal)
        Dim req = ParseBody(body)
        If req Is Nothing Then Return issue(400, "body", "The request body is not a JSON object")
        If Blank(req, "providerNumber") Then Return issue(400, "providerNumber", "A provider number is required")
        Dim number = req.Value(Of String)("providerNumber").Trim().ToUpperInvariant()
        Dim existing = group.FindProvider(number)
        If isAdd AndAlso existing IsNot Nothing Then Return issue(409, "providerNumber", $"Provider {number} is already registered in auth group {group.Id}")
        If Not isAdd AndAlso existing Is Nothing Then Return issue(404, "providerNumber", $"Provider {number} is not registered in auth group {group.Id}")
        req("providerNumber") = number
        If req("active") Is Nothing Then req("active") = True
        If isAdd Then
            group.Providers.Add(req)
        Else
            existing.Merge(req)
        End If
        Return New Reply(200, New With {.status = "OK", .provider = If(isAdd, req, existing)})
    End Function

    ''' <summary>
    ''' AuthGroupReportData: {status, items: [{id, minorID, keystore, name, providers, active}],
    ''' total, offset}. A certificate caller sees every auth group, a token or key only its own.
    ''' </summary>
    Private Function AuthGroupList(caller As Caller) As Reply
        If caller.Refusal IsNot Nothing Then Return Failure(401, caller.Refusal)
        Dim items = groups.Values.Where(Function(g) caller.Kind = "certificate" OrElse g.Id = caller.Group).Select(Function(g) g.Report()).ToList()
        Return New Reply(200, New With {.status = "OK", .items = items, .total = items.Count, .offset = 0})
    End Function

    ''' <summary>
    ''' RootObject: {vendor: {id, name, functions, minorIDStems}, authGroup: {id, name, minorID}}.
    ''' authGroup is the token's or key's group; a certificate caller gets one only by naming it
    ''' with ?auth_group=.
    ''' </summary>
    Private Function WhoAmI(caller As Caller, query As NameValueCollection) As Reply
        If caller.Refusal IsNot Nothing Then Return Failure(401, caller.Refusal)
        Dim reply As New JObject From {{"vendor", vendor}}
        Dim id As Integer = caller.Group
        Dim group As AuthGroup = Nothing
        If caller.Kind = "certificate" Then Integer.TryParse(query("auth_group"), id)
        If groups.TryGetValue(id, group) Then
            reply("authGroup") = New JObject From {{"id", group.Id}, {"name", group.Name}, {"minorID", group.MinorID}}
        End If
        Return New Reply(200, reply)
    End Function

#End Region

End Class
