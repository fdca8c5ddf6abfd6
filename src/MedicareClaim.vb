' Builds a Medicare claim from a paid invoice and submits it to the claiming web service.
' PrepareMedicare must run first: it copies patient, card, provider, location, line items and
' referral from the invoice into the claim fields, and it stops with -1 and a message at the first
' missing prerequisite. ProcessMedicare then serializes the prepared object to JSON and posts it.
' It turns the decoded response into a message, and either discards pending UOW changes or records
' the result. OPV is a lighter, patient-only shape for verification requests.
Imports Newtonsoft.Json
Imports System.Text
Imports myPractice.Data

Public Class MedicareClaim
    Inherits MedicareBase

    Public Sub New()
        MyBase.New()
        Me.type = "Medicare"
        ' Created up front because PrepareMedicare writes into .medicare through a With block
        ' without creating it.
        Me.patient.medicare = New medicareCard()
    End Sub

    ''' <summary>
    ''' Returns 0 with resultMessage "OK" when the claim is ready, otherwise -1 with a reason. Any
    ''' exception is also reported as -1 with its message, so callers only test the return code
    ''' before calling ProcessMedicare.
    ''' </summary>
    Public Function PrepareMedicare(PaymentDetails As myPractice.Data.PaymentDetails, ByRef resultMessage As String) As Integer
        Try
            Me.invoice = PaymentDetails.Invoice
            Me.payment = PaymentDetails.GLRecord
            Dim noDateOfBirth As Boolean = True
            Dim appt As myPractice.Data.Appointments
            ' A patient counts as having a date of birth only when DateOfBirth is set and is not
            ' Date.MinValue, the value an unset Date holds.
            If Not IsNothing(Me.invoice.Client.DateOfBirth) Then
                If Not Me.invoice.Client.DateOfBirth.Equals(Date.MinValue) Then
                    noDateOfBirth = False
                End If
            End If
            If noDateOfBirth Then
                resultMessage = "No Date of Birth entered for the Patient. Please add the Clients D.O.B. before attempting to process a claim."
                Return -1
            End If
            ' The card number must be present and non-empty, and the reference must not be
            ' Nothing.
            If IsNothing(Me.invoice.Client.MedicareNo) OrElse String.Empty.Equals(Me.invoice.Client.MedicareNo) OrElse IsNothing(Me.invoice.Client.MedicareReferenceNumber) Then
                resultMessage = "No Medicare Card entered for the Patient. Please add the Medicare Number and Reference before attempting to process a claim."
                Return -1
            End If
            Me.flags.accountPaid = True
            Me.flags.dateOfLodgement = Today
            With Me.patient
                .dateOfBirth = Format(Me.invoice.Client.DateOfBirth, "yyyy-MM-dd")
                .gender = Me.invoice.Client.Gender
                With .medicare
                    .number = Me.invoice.Client.MedicareNo
                    .ref = Me.invoice.Client.MedicareReferenceNumber
                End With
                With .name
                    .family = Me.invoice.Client.LastName
                    .first = Me.invoice.Client.FirstName
                End With
            End With
            Dim locationID As Integer = Me.invoice.GLLocationID
            If GetProvider(locationID, resultMessage) = -1 Then
                Return -1
            End If
            With Me.location
                Dim thislocation As myPractice.Data.Locations = UOW.GetObjectByKey(Of myPractice.Data.Locations)(locationID)
                If Not IsNothing(thislocation) Then .name = thislocation.Location
            End With
            ' Walks every invoice line and keeps the last appointment found, which is the fallback
            ' for lines that carry no appointment of their own.
            appt = Nothing
            For Each ii As myPractice.Data.InvoicesItems In Me.invoice.InvoicesItems
                If Not IsNothing(ii.Appointment) Then
                    appt = ii.Appointment
                End If
            Next
            With Me.items
                Dim index As Integer = 0
                ' Only lines whose code matches an MBS record become claim items; the others are
                ' skipped silently. index numbers kept lines only, so codes X (no MBS record), Y,
                ' Z give Y index 1 and Z index 2.
                For Each it As myPractice.Data.InvoicesItems In Me.invoice.InvoicesItems
                    If Not String.IsNullOrEmpty(it.InvoiceItemCode) Then
                        Dim anItem As item = New item()
                        anItem._ItemDescriptionMP = it.InvoiceItemDescription
                        anItem._ItemNettPriceMP = it.ItemNettPrice
                        Dim mbsItem As myPractice.Data.MBS = UOW.GetObjectByKey(Of myPractice.Data.MBS)(it.InvoiceItemCode)
                        If Not IsNothing(mbsItem) Then
                            anItem.itemNumber = mbsItem.ItemNum
                            anItem.chargeAmount = anItem._ItemNettPriceMP
                            If IsNothing(it.Appointment) Then
                                anItem._Appointment = appt
                            Else
                                anItem._Appointment = UOW.GetObjectByKey(Of myPractice.Data.Appointments)(it.Appointment.AppointmentGUID)
                            End If
                            anItem.date = Format(anItem._Appointment.AppointmentDate, "yyyy-MM-dd")
                            anItem.time = Format(anItem._Appointment.AppointmentStartTime, "HH:mm")
                            ' The referral comes from the first kept line's appointment and is
                            ' reused for every later line. If that appointment has no referral,
                            ' the whole preparation stops with -1 and later lines are never
                            ' checked.
                            If IsNothing(_ItemReferral) Then
                                If IsNothing(anItem._Appointment.AppointmentReferralGUID) Then
                                    'end this function
                                    resultMessage = String.Format("No Referral defined for Item {0}. We require an Appointment Date and Referral to be defined to enable submission of a Medicare Claim", it.InvoiceItemCode)
                                    Return -1
                                End If
                                _ItemReferral = UOW.GetObjectByKey(Of myPractice.Data.Referral)(anItem._Appointment.AppointmentReferralGUID.ReferralGUID)
                            End If
                            anItem._ItemDescriptionMBS = mbsItem.Description
                            anItem._ScheduledFeeMBS = mbsItem.Benefit85
                            anItem._Referral = _ItemReferral
                            ' A non-empty string from AppointmentPreviouslyClaimed is treated as
                            ' an earlier claim; that text is appended to the message and the claim
                            ' is refused.
                            Dim prevclaimed As String = AppointmentPreviouslyClaimed(anItem._Appointment)
                            If prevclaimed.Length > 0 Then
                                resultMessage = String.Format("Appointment {0} has already been claimed.{1}{2}", anItem._Appointment.AppointmentStartTime.ToString, vbCrLf, prevclaimed)
                                Return -1
                            End If
                            anItem._InvoiceGUID = Me.invoice.GLGUID
                            anItem._InvoiceItem = it
                            index += 1
                            anItem._ItemIndex = index
                            .Add(anItem)
                        End If
                    End If
                Next
            End With
            ' Catches the case where no line was kept, such as no invoice code matching an MBS
            ' record, so the loop never looked for a referral.
            If IsNothing(_ItemReferral) Then
                resultMessage = "No Referral defined for the Invoiced Appointment - a Referral to be defined to enable submission of a Medicare Claim."
                Return -1
            End If
            ' The referral block uses fixed period and provider type codes; only the date and the
            ' referrer's provider ID come from the stored referral.
            With Me.referral
                .date = Format(_ItemReferral.ReferralDate, "yyyy-MM-dd")
                .periodType = "S"
                .providerType = "G"
                .provider = _ItemReferral.Referrers.ReferrerProviderID
            End With
        Catch ex As Exception
            resultMessage = ex.Message
            Return -1
        End Try
        resultMessage = "OK"
        Return 0
    End Function

    ''' <summary>
    ''' Call only after PrepareMedicare has returned 0. Returns 0 and a ClaimID message on success,
    ''' or -1 with the collected error text.
    ''' </summary>
    Public Function ProcessMedicare(ByRef ResultMessage As String) As Integer
        Try
            ' Null properties and properties equal to their DefaultValueAttribute are omitted,
            ' which is how unused parts such as a zero postcode stay out of the request.
            Dim jss As JsonSerializerSettings = New JsonSerializerSettings With {
                .NullValueHandling = NullValueHandling.Ignore,
                .DefaultValueHandling = DefaultValueHandling.Ignore
                }
            Dim json As String = JsonConvert.SerializeObject(Me, Formatting.Indented, jss)
            Dim result As String
            Dim baseURL As String = WebMethods.BaseURL()
            Dim url As String = String.Format("{0}claim?auth_group={1}", baseURL, _authgroup)
            result = Main.POST(url, json, _authgroup)
            _claimResult = JsonConvert.DeserializeObject(Of ClaimingResults.ClaimResult)(result)
            Dim sbmsg As New System.Text.StringBuilder
            Dim transactionResult As Integer = 0
            ' Checks run in this order and the first match wins. A non-empty errors list outranks
            ' any status, so a response with both errors and status INVALID lists only the field
            ' errors.
            If Not IsNothing(_claimResult.errors) AndAlso _claimResult.errors.Count > 0 Then
                'record errors
                sbmsg.AppendLine("Claim not Processed: Errors were encountered")
                For Each aRecord In _claimResult.errors
                    sbmsg.Append("Field in error: ")
                    sbmsg.AppendLine(aRecord.field)
                    sbmsg.Append("Message: ")
                    sbmsg.AppendLine(aRecord.message)
                Next
                transactionResult = -1
            ElseIf Not IsNothing(_claimResult.status) AndAlso _claimResult.status = "INVALID" Then
                sbmsg.AppendLine("Claim not Processed: Errors were encountered - Status = INVALID")
                sbmsg.AppendLine(_claimResult.message)
                transactionResult = -1
            ElseIf Not IsNothing(_claimResult.status) AndAlso _claimResult.status = "FORBIDDEN" Then
                sbmsg.AppendLine("Claim not Processed: Errors were encountered - Status = FORBIDDEN")
                sbmsg.AppendLine("License Mismatch. Please check that the installed license has the correct AuthGroupID and Minor ID.")
                transactionResult = -1
            ElseIf IsNothing(_claimResult.status) AndAlso _claimResult.claimId = 0 Then
                sbmsg.Append("Message: ")
                sbmsg.AppendLine(_claimResult.message)
                transactionResult = -1
            Else
                'Process OK
                sbmsg.Append("ClaimID: ")
                sbmsg.AppendLine(_claimResult.claimId.ToString)
                sbmsg.Append("Message: ")
                sbmsg.AppendLine(_claimResult.message)
                transactionResult = 0
            End If
            ' An exception thrown above jumps straight to the Catch, so on that path neither
            ' DropChanges nor RecordResult runs.
            If transactionResult <> 0 Then
                'there were errors - revert all changes made during processing
                UOW.DropChanges()
            Else
                'process claim and any associated objects for complete processing
                Me.RecordResult()
            End If
            ResultMessage = sbmsg.ToString
            Return transactionResult
        Catch ex As Exception
            ResultMessage = ex.Message
            Return -1
        End Try
    End Function

End Class

'Verification - non claim processing
Public Class OPV

    ''' <summary>
    ''' Only "DVA" and "Medicare" create the matching card block; any other VerificationType leaves
    ''' both Nothing. The dva is built with an empty type, so it never gets an adl block.
    ''' </summary>
    Public Sub New(VerificationType As String)
        Me.patient = New patient()
        Select Case VerificationType
            Case "DVA"
                Me.patient.dva = New dva("")
            Case "Medicare"
                Me.patient.medicare = New medicareCard
        End Select
    End Sub

    Public Property type As String
    Public Property patient As patient
End Class
