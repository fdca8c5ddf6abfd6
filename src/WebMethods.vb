' HTTP helpers for the claiming API. Public POST and WebGET overloads build a request and
' authenticate it with either a client certificate or a bearer token, then pass it to a private
' core method. The core method sends the request and returns the response body as text, including
' the body of an error response. GetAccessToken posts client credentials to oauth/token for a
' token, and WhoAmI fetches the whoami endpoint with a certificate and formats it as readable
' lines.
Imports System.IO
Imports System.Net
Imports System.Text
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Serialization
Imports System.Security.Cryptography.X509Certificates
Imports MPLicense

Public Class WebMethods

    ''' <summary>
    ''' The host comes from the ClaimingAPIHost registry value (default the claiming service's
    ''' address; a test run points it at a stand-in on this machine). The API version comes from
    ''' the ClaimingAPIVersion registry value and defaults to "v1". The result always ends
    ''' with a slash, so callers append paths such as "whoami" or "oauth/token".
    ''' </summary>
    Public Shared Function BaseURL() As String
        Return MPLicense.Config.GetRegistryValue("ClaimingAPIHost", "https://api.claiming.com.au/") & MPLicense.Config.GetRegistryValue("ClaimingAPIVersion", "v1") & "/"
    End Function


    ' POST
    Private Shared Function POST(ByVal request As HttpWebRequest, ByVal jsonContent As String) As String
        ' The body is UTF-8, and ContentLength is its byte count, not its character count.
        Dim encoding As UTF8Encoding = New UTF8Encoding
        Dim byteData As Byte() = encoding.GetBytes(jsonContent)

        request.Method = "POST"

        request.ContentLength = byteData.Length
        request.ContentType = "application/json"

        ' The request stream is written and closed before GetResponse is called.
        Using postStream As Stream = request.GetRequestStream()
            postStream.Write(byteData, 0, byteData.Length)
        End Using

        ' A non-success status raises WebException, and its body is returned as text, so callers
        ' see error JSON the same way as success. With no response at all, such as a connection
        ' failure, the WebException goes on to the caller.
        Try
            Using webResponse As HttpWebResponse = request.GetResponse()
                Return New StreamReader(webResponse.GetResponseStream).ReadToEnd
            End Using
        Catch ex As Net.WebException
            If ex.Response Is Nothing Then Throw
            Using errorResp As Stream = ex.Response.GetResponseStream
                Return New StreamReader(errorResp).ReadToEnd
            End Using
        End Try

    End Function

    ''' <summary>
    ''' Authenticates with a client certificate, such as one found by CertificateManager.GetCert.
    ''' </summary>
    Public Shared Function POST(ByVal url As String, ByVal jsonContent As String, ByVal cert As X509Certificate) As String

        Dim request As HttpWebRequest = DirectCast(WebRequest.Create(url), HttpWebRequest)

        request.ClientCertificates.Add(cert)

        Return POST(request, jsonContent)

    End Function

    ''' <summary>
    ''' Sends the token as "Bearer &lt;token&gt;", such as the access token returned by
    ''' GetAccessToken.
    ''' </summary>
    Public Shared Function POST(ByVal url As String, ByVal jsonContent As String, ByVal accessToken As String) As String

        Dim request As HttpWebRequest = DirectCast(WebRequest.Create(url), HttpWebRequest)

        request.Headers.Add("Authorization", "Bearer " & accessToken)

        Return POST(request, jsonContent)

    End Function

    ' GET
    Private Shared Function WebGET(ByVal request As HttpWebRequest) As String
        ' Mirrors the POST core method: an error response body comes back as text, and a failure
        ' with no response is rethrown.
        request.Method = "GET"

        Try
            Using webResponse As HttpWebResponse = request.GetResponse()
                Return New StreamReader(webResponse.GetResponseStream).ReadToEnd
            End Using
        Catch ex As WebException
            If ex.Response Is Nothing Then Throw
            Using errorResp As Stream = ex.Response.GetResponseStream
                Return New StreamReader(errorResp).ReadToEnd
            End Using
        End Try
    End Function

    ''' <summary>
    ''' Certificate-authenticated GET, used by WhoAmI.
    ''' </summary>
    Public Shared Function WebGET(ByVal url As String, ByVal cert As X509Certificate) As String

        Dim request As HttpWebRequest = DirectCast(WebRequest.Create(url), HttpWebRequest)

        request.ClientCertificates.Add(cert)

        Return WebGET(request)

    End Function

    Public Shared Function WebGET(ByVal url As String, ByVal accessToken As String) As String

        Dim request As HttpWebRequest = DirectCast(WebRequest.Create(url), HttpWebRequest)

        request.Headers.Add("Authorization", "Bearer " & accessToken)

        Return WebGET(request)

    End Function

    ' Helper functions
    Public Shared Function GetAccessToken(ByVal clientId As String, ByVal clientSecret As String) As ClaimingComAu.ClaimingOAuthResult


        ' Nulls and default values are left out of the JSON, so an empty id or secret passed as
        ' Nothing is not sent at all.
        Dim payload As String = JsonConvert.SerializeObject(
                    New ClaimingComAu.ClaimingOAuthRequest With {
                                .grant_type = "client_credentials",
                                .client_id = clientId,
                                .client_secret = clientSecret
                    },
                Formatting.Indented,
                New JsonSerializerSettings With {
                    .NullValueHandling = NullValueHandling.Ignore,
                    .DefaultValueHandling = DefaultValueHandling.Ignore
                }
            )

        ' This call uses the core POST with no certificate or token; the credentials in the body
        ' are the only authentication. An error body is still deserialized into
        ' ClaimingOAuthResult.
        Return JsonConvert.DeserializeObject(Of ClaimingComAu.ClaimingOAuthResult)(POST(CType(WebRequest.Create(BaseURL() & "oauth/token"), HttpWebRequest), payload))


    End Function

    Private Shared Function WhoAmI(ByVal rootObject As ClaimingComAu.RootObject) As String
        Dim text As New System.Text.StringBuilder

        ' This throws if vendor is Nothing. The public WhoAmI catches that.
        text.Append("Vendor Id: " & rootObject.vendor.id & vbCrLf)
        text.Append("Vendor Name: " & rootObject.vendor.name & vbCrLf)
        For Each vendorFunction As String In rootObject.vendor.functions
            text.Append("Vendor Function: " & vendorFunction & vbCrLf)
        Next

        ' authGroup is optional; with no group, only the vendor lines are written.
        If Not IsNothing(rootObject.authGroup) Then
            text.Append("AuthGroup Id: " & rootObject.authGroup.id & vbCrLf)
            text.Append("AuthGroup Name: " & rootObject.authGroup.name & vbCrLf)
            text.Append("AuthGroup MinorID: " & rootObject.authGroup.minorID & vbCrLf)
        End If
        Return text.ToString
    End Function

    ''' <summary>
    ''' Returns formatted identity text, or something else on failure. If WebGET throws, the result
    ''' is "". If the response cannot be parsed or formatted, the result is the raw response text,
    ''' which may be an error body. No exception ever reaches the caller.
    ''' </summary>
    Public Shared Function WhoAmI(ByVal cert As X509Certificate) As String
        Dim result As String = ""
        Try
            result = WebGET(BaseURL() & "whoami", cert)
            result = WhoAmI(JsonConvert.DeserializeObject(Of ClaimingComAu.RootObject)(result))
        Catch ex As Exception

        End Try
        Return result
    End Function


End Class
