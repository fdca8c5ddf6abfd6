' Sends claims, patient eligibility checks, status queries and provider changes to an online
' Medicare/DVA claiming service, and reads the results back into local records. One shared
' practitioner ID decides each request's authentication. A practitioner with their own certificate
' thumbprint, or a registry setting, gives client-certificate authentication; any other setting
' gives a bearer token, cached per auth group. ProcessClaim must run before claim processing,
' because it stores the payment and practitioner that the Process* helpers and the certificate
' lookups read. Each claim type is prepared, confirmed by the user in the ClaimDetails dialog,
' then processed.
Imports DevExpress.Xpo
Imports DevExpress.Data.Filtering
Imports PelvaRio.ClaimingResults
Imports PelvaRio.ClaimingComAu
Imports System.Net
Imports System.Net.Security
Imports System.Security.Cryptography.X509Certificates
Imports Newtonsoft.Json
Imports myPractice.Data
Imports System.Windows.Forms


Public Class Main

    ''' <summary>
    ''' Set only by ProcessClaim. The Process* helpers read it, so they depend on ProcessClaim
    ''' having run first for the current payment.
    ''' </summary>
    Private Shared _paymentDetails As PaymentDetails

    ''' <summary>
    ''' Shared across all calls. While it is -1, access method and thumbprint come only from the
    ''' registry. Otherwise the matching Users row is checked first.
    ''' </summary>
    Private Shared _userID As Integer = -1

    ''' <summary>
    ''' The UserID for the current user
    ''' </summary>
    ''' <remarks>-1 if not set</remarks>
    Public Shared Property UserID As Integer
        Get
            Return _userID
        End Get

        Set(value As Integer)
            _userID = value
        End Set
    End Property

    ''' <summary>
    ''' Token cache keyed by auth group ID. Entry 0 holds the token chosen by the group-0 rules in
    ''' AccessToken. An entry may hold Nothing when no matching license was found, and AccessToken
    ''' refetches it on the next call.
    ''' </summary>
    Private Shared _claimingOAuthDictionary As New Dictionary(Of Integer, ClaimingOAuthResult)

    ''' <summary>
    ''' Returns a bearer token for the auth group, or an empty string when no credentials match. It
    ''' reuses the cached token until its expiry has passed.
    ''' </summary>
    Private Shared Function AccessToken(authGroupId As Integer) As String

        Dim oAuthResult As ClaimingOAuthResult = Nothing

        If (_claimingOAuthDictionary.ContainsKey(authGroupId)) Then
            'check for expiration....e.g. only give AccessToken once an hour
            oAuthResult = _claimingOAuthDictionary(authGroupId)
            ' The entry is always taken out here and put back at the end of the function. That way
            ' the later Add never meets an existing key, whether the token was reused or replaced.
            _claimingOAuthDictionary.Remove(authGroupId)
        End If

        ' A missing or Nothing entry counts the same as an expired one, so a group with no token
        ' is retried on every call.
        If oAuthResult Is Nothing OrElse oAuthResult.expiry < DateTime.Now Then

            'get new one

            If authGroupId = 0 Then
                ' For group 0 with the "v1" setting (also the default when the value is absent),
                ' every active license in the decrypted license file is asked for a token. The
                ' last active one wins.
                If MPLicense.Config.GetRegistryValue("ClaimingAPIVersion", "v1") = "v1" Then
                    Dim medicareLicense As MedicareLicense = JsonConvert.DeserializeObject(Of MedicareLicense)(MedicareLicense.Decrypt(Utils.GetMedicareLicense()))
                    For Each authGroupLicense As AuthGroupLicense In medicareLicense.authGroupLicenses
                        If authGroupLicense.active Then oAuthResult = WebMethods.GetAccessToken(authGroupLicense.clientid, authGroupLicense.clientsecret)
                    Next
                Else

                    ' Any other API version setting uses the fixed client credentials written here
                    ' instead of the license file.
                    oAuthResult = WebMethods.GetAccessToken("YOUR_CLIENT_ID", "YOUR_CLIENT_SECRET")
                End If
            Else
                Dim medicareLicense As MedicareLicense = JsonConvert.DeserializeObject(Of MedicareLicense)(MedicareLicense.Decrypt(Utils.GetMedicareLicense()))
                For Each authGroupLicense As AuthGroupLicense In medicareLicense.authGroupLicenses
                    ' For a specific group, only the license whose id equals authGroupId is used.
                    ' If several share that id, the last one wins. If none match, oAuthResult
                    ' stays Nothing.
                    If authGroupLicense.id = authGroupId Then oAuthResult = WebMethods.GetAccessToken(authGroupLicense.clientid, authGroupLicense.clientsecret)
                Next
            End If
        End If

        _claimingOAuthDictionary.Add(authGroupId, oAuthResult)

        ' With no token, an empty string is returned rather than an error, so the web call itself
        ' is left to report the authentication failure.
        If oAuthResult Is Nothing Then Return ""

        Return oAuthResult.access_token

    End Function

    ''' <summary>
    ''' Looks for the registry value ClaimingComAccessMethod 
    ''' and returns 'Certificates (default) or 'OAuth'
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Shared Function ClaimingComAccessMethod() As String

        ' Decides "Certificates" or another value. POST, CheckStatusBase and AuthGroupReport treat
        ' any value other than exactly "Certificates" as token (OAuth) access.
        Dim accessMethod As String = ""

        'look for a doctor-specific setting first
        Dim applyAccessMethodFromRegistry = True
        If UserID > -1 Then
            Dim uow As New UnitOfWork
            Dim userCollection As New XPCollection(Of Users)(uow, CriteriaOperator.Parse(String.Format("UserID = {0}", UserID)))

            ' A practitioner uses their own certificate only when UseBusinessMedicareCertificate
            ' is false and a personal thumbprint is stored. In every other case the registry
            ' setting applies. The query assumes the UserID has a matching row.
            If userCollection(0).UseBusinessMedicareCertificate Or String.IsNullOrEmpty(userCollection(0).UserMedicareCertificateThumbprint) Then

            Else
                accessMethod = "Certificates"
                applyAccessMethodFromRegistry = False
            End If

        End If

        ' The registry value is used as returned. An empty string is kept and so leads callers
        ' down the token path.
        If applyAccessMethodFromRegistry Then accessMethod = Utils.GetClaimingComAccessMethod()

        ' Only a Nothing result falls back to certificates. This covers the case where no setting
        ' is found.
        If accessMethod Is Nothing Then accessMethod = "Certificates"

        Return accessMethod

    End Function

    ''' <summary>
    ''' Looks for the registry value MedicareCertificateThumbPrint 
    ''' and if found, 
    '''     check for a valid certificate
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Shared Function MedicareCertificateThumbPrint() As String

        ' Uses the same personal-versus-business selection as ClaimingComAccessMethod, so access
        ' method and thumbprint always come from the same source.
        Dim thumbprint As String = ""

        'look for a doctor-specific setting first
        Dim applyMedicareCertificateFromRegistry = True
        If UserID > -1 Then
            Dim uow As New UnitOfWork
            Dim userCollection As New XPCollection(Of Users)(uow, CriteriaOperator.Parse(String.Format("UserID = {0}", UserID)))

            If userCollection(0).UseBusinessMedicareCertificate Or String.IsNullOrEmpty(userCollection(0).UserMedicareCertificateThumbprint) Then

            Else
                thumbprint = userCollection(0).UserMedicareCertificateThumbprint
                applyMedicareCertificateFromRegistry = False
            End If

        End If

        ' The registry default of "" means a missing setting gives an empty thumbprint rather than
        ' Nothing. MedicareCertificateFound relies on this when it reads .Length.
        If applyMedicareCertificateFromRegistry Then thumbprint = MPLicense.Config.GetRegistryValue("MedicareCertificateThumbPrint", "")  'msut return blank if not found

        Return thumbprint

    End Function

    Public Shared ReadOnly Property MedicareCertificateFound() As Boolean

        Get
            ' True whenever some thumbprint is configured. It does not check that a certificate
            ' with that thumbprint exists in the certificate store.
            Return MedicareCertificateThumbPrint.Length > 0
        End Get
    End Property
#Region "Generic Request"

    ''' <summary>
    ''' Server certificate check used only while a certificate-authenticated POST is running.
    ''' </summary>
    Private Shared Function AcceptClaimingServiceCertificate(sender As Object, certification As X509Certificate, chain As X509Chain, sslPolicyErrors As SslPolicyErrors) As Boolean

        ' Any chain, name or availability error rejects the server outright, before the subject is
        ' even looked at.
        If sslPolicyErrors <> SslPolicyErrors.None Then Return False

        ' A certificate that passes validation is still rejected unless its subject names the
        ' claiming service host.
        If certification.Subject.Contains("api.claiming.com.au") Then ' Just to be sure its our cert and not some other service 

            Return True

        End If

        Return False

    End Function

    ''' <summary>
    ''' This method will find out what method of claiming com acces The doctor is using
    ''' then perform the appropriate authentication then POST the json data
    ''' </summary>
    ''' <param name="url"></param>
    ''' <param name="jsonContent"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Shared Function POST(url As String, jsonContent As String, authGroupId As Integer) As String

        ' Any response text, including error text returned by WebMethods.POST, is passed back
        ' unchanged for the caller to inspect.
        Dim returnedString As String = ""

        'Set the access method to the current settings
        Dim accessMethod As String = ClaimingComAccessMethod()

        ' The check is case-sensitive and exact. Anything else, including an empty access method,
        ' sends the request with a bearer token for authGroupId.
        If accessMethod = "Certificates" Then
            'Tell .net framework to accept only the claiming service certificate
            ServicePointManager.ServerCertificateValidationCallback = New RemoteCertificateValidationCallback(AddressOf AcceptClaimingServiceCertificate)

            ' The callback is set on ServicePointManager, which is process-wide. Other HTTPS
            ' requests made while this one runs are filtered by the same callback.
            Dim cert As X509Certificate = CertificateManager.GetCert(MedicareCertificateThumbPrint)

            Try
                ' A missing certificate raises CertificateNotFoundError. The Finally block still
                ' clears the callback.
                If IsNothing(cert) Then
                    Throw New CertificateNotFoundError
                End If

                returnedString = WebMethods.POST(url, jsonContent, cert)
            Finally
                cert = Nothing
                ' Setting the callback back to Nothing restores the framework's default validation
                ' for later requests.
                ServicePointManager.ServerCertificateValidationCallback = Nothing

            End Try
        Else
            ' The token path does not use the custom validation callback.
            returnedString = WebMethods.POST(url, jsonContent, AccessToken(authGroupId))
        End If

        Return returnedString

    End Function

#End Region

#Region "Claim Processing Methods"

    ''' <summary>
    ''' Claim processing Entry point - For non-OPV claiming methods
    ''' </summary>
    ''' <param name="payDetails">
    ''' The payment containing claim details
    ''' </param>
    ''' <param name="resultMessage">contains the error messages returned to user</param>
    ''' <returns>
    ''' 0 - SUCCESS </br>
    ''' SendConfirmation - REQUIRES Confirmation </br>
    ''' ERRORSTRING </br>
    ''' </returns>
    ''' <remarks></remarks>
    Public Shared Function ProcessClaim(payDetails As PaymentDetails, ByRef resultMessage As String) As Integer

        ' Stored in shared state, so two claims processed at the same time would overwrite each
        ' other's payment and practitioner.
        _paymentDetails = payDetails

        ' The invoice's practitioner becomes the current user. This decides whether that
        ' practitioner's own certificate is used by every later request.
        _userID = _paymentDetails.Invoice.GLPractitionerID

        ' Each branch returns the claim processor's code. A -1 from these branches means failure
        ' or cancellation, with the reason in resultMessage.
        Select Case payDetails.PayMethodName
            Case PayMethod.BulkBill
                Return ProcessBulkBill(resultMessage)
            Case PayMethod.DVA
                Return ProcessDVA(resultMessage)
            Case PayMethod.Medicare
                Return ProcessMedicare(resultMessage)
            Case PayMethod.VAA
                Return ProcessVAA(resultMessage)
            Case Else
                Return -1 'Unknown Pay Method
        End Select

    End Function

    ''' <summary>
    ''' Claim Processing entry point for OPV Verification
    ''' </summary>
    ''' <param name="_opv"></param>&gt;
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function OPV(_opv As OPV, Optional ByVal entitlement As String = "") As OPVResult

        ' Null and default-valued properties are left out of the JSON, so unset fields of the OPV
        ' object are not sent at all.
        Dim jsonString As String = JsonConvert.SerializeObject(_opv, Formatting.Indented,
                                        New JsonSerializerSettings() With {
                                            .NullValueHandling = NullValueHandling.Ignore,
                                            .DefaultValueHandling = DefaultValueHandling.Ignore})
        ' Verification always authenticates as auth group 0 on the token path.
        Dim strStatus As String = POST(String.Format("{0}verify", WebMethods.BaseURL), jsonString, 0)

        Dim opvResult As OPVResult

        'The JSON de-serializer will fail if it gets an unexpected result
        'so we have to deal with them now
        Dim cardType As String = ""

        ' Any other type leaves cardType empty. The error branches below then fill the DVA status,
        ' because they only test for "Medicare".
        Select Case _opv.type
            Case "Verify:Medicare" : cardType = "Medicare"
            Case "Verify:DVA" : cardType = "DVA"
        End Select

        ' The service's error, invalid and forbidden replies are not valid OPVResult JSON, so they
        ' are parsed by position. These checks run in order, so text containing both "ERROR" and
        ' "INVALID" takes the ERROR branch.
        If strStatus.Contains("ERROR") Then

            opvResult = New OPVResult(cardType)
            If cardType = "Medicare" Then
                With opvResult
                    ' Characters 13 to 16 must be numeric, or CInt throws. The message starts at
                    ' character 18 with length Len-18, which drops the final character. For a
                    ' 30-character reply, the message is characters 18 to 29.
                    .status.medicare.code = CInt(Mid(strStatus, 13, 4))
                    .status.medicare.message = Mid(strStatus, 18, Len(strStatus) - 18)
                End With
            Else
                With opvResult
                    .status.dva.code = CInt(Mid(strStatus, 13, 4))
                    .status.dva.message = Mid(strStatus, 18, Len(strStatus) - 18)
                End With
            End If

        ElseIf strStatus.Contains("INVALID") Then

            opvResult = New OPVResult(cardType)
            If cardType = "Medicare" Then
                With opvResult
                    .status.medicare.code = -1
                    ' The message starts at character 22 and again omits the last character. The
                    ' code is fixed at -1 because these replies carry no numeric code here.
                    .status.medicare.message = Mid(strStatus, 22, Len(strStatus) - 22)
                End With
            Else
                With opvResult
                    .status.dva.code = -1
                    .status.dva.message = Mid(strStatus, 22, Len(strStatus) - 22)
                End With
            End If

        ElseIf strStatus.Contains("FORBIDDEN") Then

            opvResult = New OPVResult(cardType)
            If cardType = "Medicare" Then
                With opvResult
                    .status.medicare.code = -1
                    ' The message starts at character 13 and takes Len-36 characters. For a
                    ' 50-character reply that is 14 characters, ending at character 26. Replies
                    ' shorter than 36 characters give Mid a negative length, which it rejects with
                    ' an exception.
                    .status.medicare.message = Mid(strStatus, 13, Len(strStatus) - 36)
                End With
            Else
                With opvResult
                    .status.dva.code = -1
                    .status.dva.message = Mid(strStatus, 13, Len(strStatus) - 36)
                End With
            End If

        Else
            ' A plain "400 Bad Request" reply is turned into an exception here. Otherwise the JSON
            ' would fail to deserialize with a less clear message.
            If strStatus.Contains("400 Bad Request") Then
                Throw New Exception("Server returned '400 Bad Request'")
            Else
                opvResult = JsonConvert.DeserializeObject(Of OPVResult)(strStatus)
            End If

            ' Collects every field where the details sent differ from those the service returned.
            ' The value shown in each line is the service's value.
            Dim MisMatchMsg As String = ""

            ' confirm patient card details
            If Not IsNothing(opvResult.patient) Then

                ' Equals is called on the sent value. A date of birth or gender that was not set
                ' on the request would throw here instead of being reported.
                If Not _opv.patient.dateOfBirth.Equals(opvResult.patient.dateOfBirth) Then
                    If IsNothing(opvResult.patient.dateOfBirth) Then
                        MisMatchMsg += String.Format("Date Of Birth mismatch : No Date Of Birth recorded at Medicare {0}", vbCrLf)
                    Else
                        MisMatchMsg += String.Format("Date Of Birth mismatch : {0}{1}", opvResult.patient.dateOfBirth, vbCrLf)
                    End If
                End If

                If Not _opv.patient.gender.Equals(opvResult.patient.gender) Then
                    If IsNothing(opvResult.patient.gender) Then
                        MisMatchMsg += String.Format("Gender mismatch : No Gender recorded at Medicare {0}", vbCrLf)
                    Else
                        MisMatchMsg += String.Format("Gender mismatch : {0}{1}", opvResult.patient.gender, vbCrLf)
                    End If
                End If

                If Not IsNothing(opvResult.patient.name) Then
                    ' Names are compared exactly, so differences in case or spacing are reported
                    ' as mismatches.
                    If Not _opv.patient.name.family.Equals(opvResult.patient.name.family) Then MisMatchMsg += String.Format("Last Name mismatch : {0}{1}", opvResult.patient.name.family, vbCrLf)
                    If Not _opv.patient.name.first.Equals(opvResult.patient.name.first) Then MisMatchMsg += String.Format("First Name mismatch : {0}{1}", opvResult.patient.name.first, vbCrLf)
                End If

                If Not IsNothing(opvResult.patient.medicare) Then
                    If Not _opv.patient.medicare.number.Equals(opvResult.patient.medicare.number) Then
                        MisMatchMsg += String.Format("Medicare Number mismatch : {0}{1}", opvResult.patient.medicare.number, vbCrLf)
                    End If
                    If Not _opv.patient.medicare.ref.Equals(opvResult.patient.medicare.ref) Then
                        MisMatchMsg += String.Format("Medicare Reference Number mismatch : {0}{1}", opvResult.patient.medicare.ref, vbCrLf)
                    End If

                    ' The Medicare mismatch lines are added to the Medicare status message, after
                    ' a line break.
                    opvResult.status.medicare.message += vbCrLf & MisMatchMsg
                End If

                If Not IsNothing(opvResult.patient.dva) Then
                    If Not _opv.patient.dva.number.Equals(opvResult.patient.dva.number) Then
                        MisMatchMsg += String.Format("DVA Number mismatch : {0}{1}", opvResult.patient.dva.number, vbCrLf)
                    End If
                    ' The entitlement argument defaults to "". A caller that omits it gets a card
                    ' type mismatch whenever the service returns a non-empty entitlement.
                    If Not entitlement.Equals(opvResult.patient.dva.entitlement) Then
                        MisMatchMsg += String.Format("DVA Card Type mismatch : {0}{1}", opvResult.patient.dva.entitlement, vbCrLf)
                    End If

                    ' MisMatchMsg is not cleared between sections. If the service returns both
                    ' Medicare and DVA details, the DVA message also repeats the Medicare and name
                    ' lines.
                    opvResult.status.dva.message += vbCrLf & MisMatchMsg
                End If

            End If

        End If

        Return opvResult


    End Function


    ''' <summary>
    ''' Bulk-bill flow: prepare; on a 0 result, show the claim for confirmation; then submit.
    ''' Prepare failures and cancellation both return -1, and cancellation sets a fixed message.
    ''' </summary>
    Private Shared Function ProcessBulkBill(ByRef ResultMessage As String) As Integer

        Dim bbClaim As New BulkBillClaim

        Dim resultMsg As String = ""

        'prepare the payment and send to user for confirmation.
        If bbClaim.PrepareBulkBill(_paymentDetails, resultMsg) = 0 Then

            ' Nothing is sent to the service unless the user confirms with OK. Closing the dialog
            ' any other way counts as cancellation.
            If (New ClaimDetails(bbClaim, _paymentDetails).ShowDialog() <> DialogResult.OK) Then

                ResultMessage = "Processing Cancelled"
                Return -1
            End If

            '* Processing Bulk Bill begins
            Dim retVal As Integer = bbClaim.ProcessBulkBill(resultMsg)
            ResultMessage = resultMsg

            Return retVal
        Else
            ResultMessage = resultMsg
            Return -1
        End If

    End Function

    ''' <summary>
    ''' Same prepare, confirm, then process sequence as bulk billing, using the DVA claim type.
    ''' </summary>
    Private Shared Function ProcessDVA(ByRef ResultMessage As String) As Integer

        Dim dvaClaim As New DVAClaim

        Dim resultMsg As String = ""

        'prepare the payment and send to user for confirmation.
        If dvaClaim.PrepareDVA(_paymentDetails, resultMsg) = 0 Then

            If (New ClaimDetails(dvaClaim, _paymentDetails).ShowDialog() <> DialogResult.OK) Then

                ResultMessage = "Processing Cancelled"
                Return -1
            End If

            '* Processing DVA begins
            Dim retVal As Integer = dvaClaim.ProcessDVA(resultMsg)
            ResultMessage = resultMsg

            Return retVal
        Else
            ResultMessage = resultMsg
            Return -1
        End If

    End Function

    ''' <summary>
    ''' Same prepare, confirm, then process sequence, using the Medicare claim type.
    ''' </summary>
    Private Shared Function ProcessMedicare(ByRef ResultMessage As String) As Integer

        Dim meClaim As New MedicareClaim

        Dim resultMsg As String = ""

        'prepare the payment and send to user for confirmation.
        If meClaim.PrepareMedicare(_paymentDetails, resultMsg) = 0 Then

            If (New ClaimDetails(meClaim, _paymentDetails).ShowDialog() <> DialogResult.OK) Then

                ResultMessage = "Processing Cancelled"
                Return -1
            End If

            '* Processing Medicare begins
            Dim retVal As Integer = meClaim.ProcessMedicare(resultMsg)
            ResultMessage = resultMsg

            Return retVal
        Else
            ResultMessage = resultMsg
            Return -1
        End If

    End Function

    ''' <summary>
    ''' Same prepare, confirm, then process sequence, using the VAA claim type.
    ''' </summary>
    Private Shared Function ProcessVAA(ByRef ResultMessage As String) As Integer

        Dim vaaClaim As New VAAClaim

        Dim resultMsg As String = ""

        'prepare the payment and send to user for confirmation.
        If vaaClaim.PrepareVAA(_paymentDetails, resultMsg) = 0 Then

            If (New ClaimDetails(vaaClaim, _paymentDetails).ShowDialog() <> DialogResult.OK) Then

                ResultMessage = "Processing Cancelled"
                Return -1
            End If

            '* Processing VAA begins
            Dim retVal As Integer = vaaClaim.ProcessVAA(resultMsg)
            ResultMessage = resultMsg

            Return retVal

        Else
            ResultMessage = resultMsg
            Return -1
        End If

    End Function

#End Region

#Region "Check Status"

    ''' <summary>
    ''' Parameters are untyped, so the arguments are passed through as Object values to
    ''' CheckStatusBase.
    ''' </summary>
    Public Shared Function CheckStatus(claimID, medicareClaimHistoryGUID, authGroupID) As String
        Return CheckStatusBase(claimID, medicareClaimHistoryGUID, authGroupID)
    End Function

    ''' <summary>
    ''' Only the first history record in the collection is checked. An empty collection throws.
    ''' </summary>
    Public Shared Function CheckStatus(mch As XPCollection(Of MedicareClaimHistory)) As String
        Return CheckStatusBase(mch(0).ClaimID, mch(0).MedicareClaimHistoryGUID, mch(0).AuthGroupID)
    End Function

    Private Shared Function CheckStatusBase(claimID, medicareClaimHistoryGUID, authGroupID) As String

        ' The claim and auth group are put into the URL as given. A Nothing value becomes an empty
        ' segment.
        Dim url As String = String.Format("{0}claim/{1}?auth_group={2}", WebMethods.BaseURL(), claimID, authGroupID)
        Dim responseString As String = ""

        ' Set the access method to the current settings
        Dim accessMethod As String = ClaimingComAccessMethod()

        ' Unlike POST, no custom server certificate callback is installed here, so the framework's
        ' default validation applies.
        If accessMethod = "Certificates" Then

            Dim cert As X509Certificate = CertificateManager.GetCert(MedicareCertificateThumbPrint)

            If IsNothing(cert) Then
                Throw New CertificateNotFoundError
            End If

            ' These checks run only on the certificate path, and only after the certificate has
            ' been found. On the token path, a Nothing authGroupID becomes 0 through CType.
            If IsNothing(authGroupID) Then Return "No Auth Group ID"
            If IsNothing(claimID) Then Return "No Claim ID"

            responseString = WebMethods.WebGET(url, cert)
            cert = Nothing
        Else
            responseString = WebMethods.WebGET(url, AccessToken(CType(authGroupID, Integer)))
        End If

        Try


            ' Returns the status text from the reply. Any exception, including from UpdateStatus,
            ' returns the raw response instead, so callers may receive either a status or an error
            ' body.
            Dim claimingResult As ClaimResult = JsonConvert.DeserializeObject(Of ClaimResult)(responseString)

            ' A FORBIDDEN reply is returned as the status without changing local history.
            If claimingResult.status <> "FORBIDDEN" Then

                ' A history GUID is filled in only when the reply has none, so UpdateStatus can
                ' find the local record to update.
                If IsNothing(claimingResult._medicareClaimHistoryGUID) Then claimingResult._medicareClaimHistoryGUID = medicareClaimHistoryGUID.ToString

                claimingResult.UpdateStatus()

            End If


            Return claimingResult.status

        Catch ex As Exception

            Return responseString

        End Try


    End Function

#End Region

#Region "Provider Add Update"

    ''' <summary>
    ''' The provider call's raw response is reduced to "SUCCESS" unless it looks like an error.
    ''' Error responses are returned whole.
    ''' </summary>
    Public Shared Function ProviderAdd(pd As ProviderDetails) As String

        Dim prov As New ClaimingComAu.Provider

        Dim responseString As String = prov.Add(pd)

        ' An error is detected by an "ERR" prefix, a JSON body that starts with an issues list, or
        ' the word "Unavailable" anywhere. Any other reply counts as success.
        If responseString.StartsWith("ERR") OrElse responseString.StartsWith("{""issues""") OrElse responseString.Contains("Unavailable") Then
            Return responseString
        Else
            Return "SUCCESS"
        End If

    End Function

    ''' <summary>
    ''' Uses the same success test as ProviderAdd, applied to an update.
    ''' </summary>
    Public Shared Function ProviderUpdate(pd As ProviderDetails) As String

        Dim prov As New ClaimingComAu.Provider

        Dim responseString As String = prov.Update(pd)

        If responseString.StartsWith("ERR") OrElse responseString.StartsWith("{""issues""") OrElse responseString.Contains("Unavailable") Then
            Return responseString
        Else
            Return "SUCCESS"
        End If

    End Function

#End Region

#Region "Reports"

    ''' <summary>
    ''' Lists auth groups. The certificate path makes one request. The token path queries each
    ''' licensed group in turn and merges the results.
    ''' </summary>
    Public Shared Function AuthGroupReport() As Reports.AuthGroupReportData

        Dim url As String = WebMethods.BaseURL & "auth_group/list"
        Dim responseString As String = ""

        ' Set the access method to the current settings
        Dim accessMethod As String = ClaimingComAccessMethod()
        If accessMethod = "Certificates" Then
            Dim cert As X509Certificate = CertificateManager.GetCert(MedicareCertificateThumbPrint)

            If IsNothing(cert) Then
                Throw New CertificateNotFoundError
            End If

            Try
                responseString = WebMethods.WebGET(url, cert)
            Catch ex As Exception
                ' A failed request is turned into error text rather than rethrown. The text then
                ' goes to the JSON deserializer at the end of the function.
                responseString = "ERROR: Add Provider Error" & vbCrLf & ex.Message
            End Try
            cert = Nothing
        Else
            ' When the license cannot be read into an object, the loop is skipped and the final
            ' deserialize runs on the empty response.
            Dim medicareLicense As MedicareLicense = JsonConvert.DeserializeObject(Of MedicareLicense)(MedicareLicense.Decrypt(Utils.GetMedicareLicense()))
            If Not medicareLicense Is Nothing Then
                Dim report As Reports.AuthGroupReportData = Nothing
                For Each authGroupLicense As AuthGroupLicense In medicareLicense.authGroupLicenses
                    responseString = WebMethods.WebGET(url, AccessToken(authGroupLicense.id))
                    ' Each token lists its own auth group, so the reports are joined into one.
                    Dim groupReport = JsonConvert.DeserializeObject(Of Reports.AuthGroupReportData)(responseString)
                    ' The first group with a non-empty items list becomes the combined report. A
                    ' Nothing groupReport leaves the report unchanged.
                    If IsNothing(report?.items) Then
                        report = If(groupReport, report)
                    ElseIf Not IsNothing(groupReport?.items) Then
                        ' Later groups add their items and totals. For example, group totals of 3
                        ' and 2 give a report total of 5.
                        report.items.AddRange(groupReport.items)
                        report.total += groupReport.total
                    End If
                Next
                Return report
            End If
        End If


        ' Reached on the certificate path, or when no license was found.
        Return JsonConvert.DeserializeObject(Of Reports.AuthGroupReportData)(responseString)

    End Function

    ''' <summary>
    ''' Asks the service to simulate payment of one claim. Duplicate simulated payments are allowed.
    ''' </summary>
    Public Shared Function SimulatePayment(claimid As String, authgroupID As String) As String

        Dim url As String = String.Format("{0}payment/simulate?claims={1}&allow_duplicate=true&auth_group={2}", WebMethods.BaseURL, claimid, authgroupID)

        Dim responseString As String = ""

        ' If the auth group is not numeric, CInt fails and the exception is caught. Because
        ' responseString is still empty then, the caller gets "".
        Try
            responseString = POST(url, "", CInt(authgroupID))

        Catch ex As Exception
            ' Any error from the POST also returns the empty string, so an empty result means the
            ' request failed.
            Return responseString
        End Try

        Return responseString


    End Function

    ''' <summary>
    ''' Asks the service to simulate processing of a claim. Errors, including a non-numeric auth
    ''' group, return "" in the same way as SimulatePayment.
    ''' </summary>
    Public Shared Function SimulateProcess(claimid As String, authgroupID As String) As String

        Dim url As String = String.Format("{0}claim/{1}/simulate/processing?auth_group={2}", WebMethods.BaseURL, claimid, authgroupID)

        Dim responseString As String = ""

        Try
            responseString = POST(url, "", CInt(authgroupID))

        Catch ex As Exception
            Return responseString
        End Try

        Return responseString


    End Function


#End Region

#Region "Cleanup incoming info"

    ''' <summary>
    ''' Remove special characters from medicare number string
    ''' </summary>
    ''' <param name="number"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function CleanupMedicareNumber(number As String) As String

        ' Only spaces, hyphens, forward slashes and backslashes are removed. For example, "12
        ' 34-5/6\7" becomes "1234567". Other characters are kept.
        Return Replace(Replace(Replace(Replace(number, " ", ""), "-", ""), "/", ""), "\", "")

    End Function

#End Region


End Class
