' Sends a fixed bulk-bill claim to a claiming test host and prints the request and the reply to
' the console. Main calls ProcessBB, which builds and serializes the claim and hands it to POST.
' POST returns the response body even when the server answers with an HTTP error status.
Imports System.Net
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

Public Class WebError
    Public Property code As String
    Public Property [error] As String
End Class

Public Module ClaimingTest
    Private Function POST(url As String, jsonContent As String) As String
        Dim request = DirectCast(WebRequest.Create(url), HttpWebRequest)
        request.Method = "POST"

        Dim byteArray As Byte() = New System.Text.UTF8Encoding().GetBytes(jsonContent)

        ' The length comes from the UTF-8 byte array, not the string, so characters that take more
        ' than one byte are counted correctly.
        request.ContentLength = byteArray.Length

        request.ContentType = "application/json"

        Using dataStream As IO.Stream = request.GetRequestStream()
            dataStream.Write(byteArray, 0, byteArray.Length)
        End Using

        Try
            Using response = DirectCast(request.GetResponse(), HttpWebResponse)

                Dim reader As New IO.StreamReader(response.GetResponseStream())

                Dim responseFromServer As String = reader.ReadToEnd()

                Return responseFromServer
            End Using
        Catch ex As WebException
            ' With no response at all, such as a connection failure, the exception goes on.
            If ex.Response Is Nothing Then Throw
            ' An error status that carries a body is returned like a success, so the caller
            ' deserializes both the same way.
            Using dataStream As IO.Stream = ex.Response.GetResponseStream()

                Dim reader As New IO.StreamReader(dataStream)

                Dim responseFromServer As String = reader.ReadToEnd()

                Return responseFromServer
            End Using
        End Try
    End Function

    Private Sub ProcessBB()
        Dim bulkBilling As New BulkBillClaim
        bulkBilling.flags.serviceType = "O"
        bulkBilling.patient.dateOfBirth = "1962-06-23"
        bulkBilling.patient.medicare.number = "2950552261"
        bulkBilling.patient.medicare.ref = 1
        bulkBilling.patient.name.family = "Sample"
        bulkBilling.patient.name.first = "Alex"
        bulkBilling.provider.servicing = "2418291F"
        Dim it As New item
        it.chargeAmount = "50"
        it.date = "2013-08-23"
        it.itemNumber = "00104"
        bulkBilling.items.Add(it)
        ' Null properties are left out of the JSON, so unset parts of the claim are not sent.
        Dim json = JsonConvert.SerializeObject(bulkBilling, Formatting.Indented, New JsonSerializerSettings With {.NullValueHandling = NullValueHandling.Ignore})
        Console.WriteLine(json)
        ' The host comes from a registry setting, with a built-in default when it is absent, and
        ' the claim path and key query are appended to it.
        Dim result As ClaimingResults.ClaimResult = JsonConvert.DeserializeObject(Of ClaimingResults.ClaimResult)(POST(MPLicense.Config.GetRegistryValue("ClaimingTestHost", "http://demo.claiming.com.au/") & "claim?key=YOUR_API_KEY", json))
        Console.WriteLine(result.claimId)
        Console.WriteLine(result.message)
    End Sub

    Public Sub Main()
        ProcessBB()
    End Sub

End Module
