Imports Newtonsoft.Json

Namespace ClaimingComAu
    ''' <summary>
    ''' Mirrors a practice provider's details and sends them to the claiming service. Add and Update
    ''' each overwrite this instance's properties from the given ProviderDetails, then POST the
    ''' instance as JSON.
    ''' </summary>
    Public Class Provider
        Public Property providerNumber() As String
        Public Property name() As String
        Public Property active() As Boolean
        Public Property address1() As String
        Public Property address2() As String
        Public Property suburb() As String
        Public Property postcode() As String
        Public Property [state]() As String


        ''' <summary>
        ''' Copies the number, name, active flag and address from pd onto this instance, serializes
        ''' it and posts it to provider/add for pd's Medicare auth group. It returns whatever
        ''' Main.POST returns. Any exception, including a Nothing User, Location or
        ''' MedicareAuthGroup, comes back as text starting "ERROR:" instead of being thrown, so
        ''' callers must inspect the returned string.
        ''' </summary>
        Public Function Add(ByVal pd As myPractice.Data.ProviderDetails) As String
            Try
                providerNumber = pd.ProviderNumber
                name = pd.User.UserFirstLastName
                active = pd.Active
                address1 = pd.Location.LocationAddressLine1
                address2 = pd.Location.LocationAddressLine2
                ' Without a postcode record, suburb, postcode and state become empty strings. They
                ' are not left as Nothing, so they still appear in the JSON even though the
                ' serializer drops null values.
                If Not IsNothing(pd.Location.Postcode) Then
                    suburb = pd.Location.Postcode.Suburb
                    postcode = pd.Location.Postcode.Postcode_
                    [state] = pd.Location.Postcode.StateText
                Else
                    suburb = ""
                    postcode = ""
                    [state] = ""
                End If


                ' NullValueHandling.Ignore leaves out any property that is still Nothing. For
                ' example, address2 is omitted when LocationAddressLine2 is Nothing.
                Dim JsonRequestProviderAdd As String = JsonConvert.SerializeObject(Me, Formatting.Indented, New JsonSerializerSettings() With {
                                                                                        .NullValueHandling = NullValueHandling.Ignore})

                ' The auth group id goes both into the query string and into the third argument of
                ' POST.
                Return Main.POST(WebMethods.BaseURL & "provider/add?auth_group=" & pd.MedicareAuthGroup.AuthGroupId, JsonRequestProviderAdd, pd.MedicareAuthGroup.AuthGroupId)

            Catch ex As Exception
                Return String.Format("ERROR: Add Provider Error{0}{1}", vbNewLine, ex.Message)
            End Try
            
        End Function


        ''' <summary>
        ''' Works the same way as Add, but posts to provider/update.
        ''' </summary>
        Public Function Update(ByVal pd As myPractice.Data.ProviderDetails) As String
            Try
                providerNumber = pd.ProviderNumber
                name = pd.User.UserFirstLastName
                active = pd.Active
                address1 = pd.Location.LocationAddressLine1
                address2 = pd.Location.LocationAddressLine2
                If Not IsNothing(pd.Location.Postcode) Then
                    suburb = pd.Location.Postcode.Suburb
                    postcode = pd.Location.Postcode.Postcode_
                    [state] = pd.Location.Postcode.StateText
                Else
                    suburb = ""
                    postcode = ""
                    [state] = ""
                End If
                Dim JsonRequestProvider As String = JsonConvert.SerializeObject(Me, Formatting.Indented, New JsonSerializerSettings() With {
                                                                                       .NullValueHandling = NullValueHandling.Ignore})

                Return Main.POST(WebMethods.BaseURL & "provider/update?auth_group=" & pd.MedicareAuthGroup.AuthGroupId, JsonRequestProvider, pd.MedicareAuthGroup.AuthGroupId)

            Catch ex As Exception
                ' Failures return "ERROR:", then the "Add Provider Error" label, a newline and the
                ' exception message. This is the same text that Add returns.
                Return String.Format("ERROR: Add Provider Error{0}{1}", vbNewLine, ex.Message)
            End Try
        End Function
    End Class

End Namespace
