' Builds and submits a DVA claim from a practice invoice. PrepareDVA fills the inherited patient,
' provider, location, item and referral fields from the invoice, its client and records fetched
' through UOW. It returns 0, or -1 with the reason in resultMessage. ProcessDVA serializes the
' whole object with whatever PrepareDVA filled in, posts it to the claim endpoint and reads the
' reply into _claimResult. A rejected reply drops pending UOW changes, and an accepted one is
' recorded with RecordResult.
Imports System.Text
Imports PelvaRio.ClaimingResults
Imports myPractice.Data

Public Class DVAClaim
    Inherits MedicareBase

#Region "Constructors"

    ''' <summary>
    ''' Tags the claim as DVA and gives the patient a dva built from that same type, so PrepareDVA
    ''' can fill in its number and disability fields.
    ''' </summary>
    Sub New()
        type = "DVA"
        patient.dva = New dva(type)
    End Sub

#End Region
#Region "Public Methods"

    ''' <summary>
    ''' Returns 0 and "OK" once each coded invoice line with an MBS record has become a claim item
    ''' and a referral was found. Any failed step, earlier claim or exception returns -1 with a
    ''' message. Items added before the failure stay in items.
    ''' </summary>
    Public Function PrepareDVA(PaymentDetails As PaymentDetails, ByRef resultMessage As String) As Integer

        Try
            'GET INVOICE  & PAYMENT DETAILS
            invoice = PaymentDetails.Invoice
            payment = PaymentDetails.GLRecord

            flags.serviceType = "J"

            With patient
                .dateOfBirth = Format(invoice.Client.DateOfBirth, "yyyy-MM-dd")
                .gender = invoice.Client.Gender

                With .name
                    .family = invoice.Client.LastName
                    .first = invoice.Client.FirstName
                End With

                .dva.number = invoice.Client.DVANumber
                ' A card type of "W" sets the indicator to "Y", and every other value, including
                ' Nothing, gives "N".
                .dva.disabilityInd = If(invoice.Client.DVACardType = "W", "Y", "N")
                .dva.disability = invoice.Client.DVADisability

            End With
            Dim LocationId = invoice.GLLocationID
            ' A -1 from GetProvider stops preparation before any location, item or referral is
            ' set.
            If (GetProvider(LocationId, resultMessage) = -1) Then
                Return -1
            End If
            With location
                ' When no record matches the key, location keeps whatever name and type it already
                ' had.
                Dim locationRecord As myPractice.Data.Locations = UOW.GetObjectByKey(Of Locations)(LocationId)
                If Not IsNothing(locationRecord) Then
                    .name = locationRecord.Location
                    .type = locationRecord.LocationTypeCode
                End If
            End With
            'Get Appointment Details
            Dim invoiceAppointment As Appointments = Nothing
            ' Keeps the last invoice line that has an appointment, and lines without their own
            ' appointment are claimed against it.
            For Each iitem In invoice.InvoicesItems
                If iitem.Appointment IsNot Nothing Then
                    invoiceAppointment = iitem.Appointment
                End If
            Next iitem
            With items
                Dim i As Integer = 0
                For Each invItem As InvoicesItems In invoice.InvoicesItems
                    ' Lines without a code, and coded lines with no MBS record, are skipped and
                    ' take no item index.
                    If Not String.IsNullOrEmpty(invItem.InvoiceItemCode) Then
                        Dim it As New item With {._ItemDescriptionMP = invItem.InvoiceItemDescription, ._ItemNettPriceMP = invItem.ItemNettPrice}
                        'GET BILLING ITEMS PROPERTIES
                        Dim mbsItem As MBS = UOW.GetObjectByKey(Of MBS)(invItem.InvoiceItemCode)
                        If Not IsNothing(mbsItem) Then
                            it.itemNumber = mbsItem.ItemNum
                            ' The charge is Benefit75 only for type "H". Type "R" and every other
                            ' type use Benefit85.
                            Select Case location.type
                                Case "R"
                                    it.chargeAmount = mbsItem.Benefit85
                                Case "H"
                                    it.chargeAmount = mbsItem.Benefit75
                                Case Else   'not expected to occur
                                    it.chargeAmount = mbsItem.Benefit85
                            End Select
                            'SET LINE PROPERTIES in usaage OF ANY ONE APPOINTMENT

                            If IsNothing(invItem.Appointment) Then
                                it._Appointment = invoiceAppointment
                            Else
                                ' The line's own appointment is reloaded by its GUID through UOW
                                ' rather than used as the line holds it.
                                it._Appointment = UOW.GetObjectByKey(Of Appointments)(invItem.Appointment.AppointmentGUID)
                            End If
                            it.date = Format(it._Appointment.AppointmentDate, "yyyy-MM-dd")
                            it.time = Format(it._Appointment.AppointmentStartTime, "HH:mm")
                            ' Only the first referral found is kept. Later items reuse
                            ' _ItemReferral even when their appointments name another referral,
                            ' and a referral set before this call is never replaced.
                            If IsNothing(_ItemReferral) AndAlso Not IsNothing(it._Appointment.AppointmentReferralGUID) Then
                                _ItemReferral = UOW.GetObjectByKey(Of myPractice.Data.Referral)(it._Appointment.AppointmentReferralGUID.ReferralGUID)
                            End If
                            it._ItemDescriptionMBS = mbsItem.Description
                            it._ScheduledFeeMBS = it.chargeAmount

                            it._Referral = _ItemReferral
                            'CHECK i APPOINTMENT BEEN PAID ALREADy
                            Dim previousClaim As String = AppointmentPreviouslyClaimed(it._Appointment)
                            ' A non-empty text from AppointmentPreviouslyClaimed stops the whole
                            ' claim, not just this line.
                            If previousClaim.Length > 0 Then
                                resultMessage = $"Appointment {it._Appointment.AppointmentStartTime.ToString} has already been claimed.{vbNewLine}" & previousClaim
                                Return -1
                            End If
                            it._InvoiceGUID = invoice.GLGUID
                            'ADD THE LINE TO THE INVOICE LINES 
                            it._InvoiceItem = invItem
                            ' Indexes count only the added items, from 1. For lines A (no code), B
                            ' and C, B gets 1 and C gets 2.
                            it._ItemIndex = i + 1
                            i += 1
                            .Add(it)
                        End If
                    End If
                Next
            End With
            ' If no claimed appointment gave a referral and none was set before, preparation fails
            ' after the items are built.
            If IsNothing(_ItemReferral) Then
                resultMessage = "No Referral defined for the Invoiced Appointment - a Referral to be defined to enable submission of a Medicare Claim."
                Return -1
            End If
            With referral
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
    ''' Posts the prepared claim and turns the reply into a readable message. It returns 0 only when
    ''' the reply has no errors and its status is neither INVALID nor FORBIDDEN.
    ''' </summary>
    Public Function ProcessDVA(ByRef ResultMessage As String) As Integer

        Try
            ' Null and default values are left out of the JSON, so zero numbers, false flags and
            ' unset fields are not sent at all.
            Dim json = Newtonsoft.Json.JsonConvert.SerializeObject(Me,
                                                                   Newtonsoft.Json.Formatting.Indented,
                                                                   New Newtonsoft.Json.JsonSerializerSettings With {.NullValueHandling = Newtonsoft.Json.NullValueHandling.Ignore,
                    .DefaultValueHandling = Newtonsoft.Json.DefaultValueHandling.Ignore})

            ' The auth group goes both into the query string and to POST as its own argument.
            Dim jsonResponse As String = Main.POST($"{WebMethods.BaseURL}claim?auth_group={_authgroup}", json, _authgroup)
            Dim webError As WebError = Nothing
            ' The response is classified by text alone. A body holding both the keys "error" and
            ' "code" is read as a WebError, and _claimResult keeps its earlier value. A claim reply's
            ' "errors" list is not taken for the "error" key.
            If jsonResponse.Contains("""error""") AndAlso jsonResponse.Contains("""code""") Then
                webError = Newtonsoft.Json.JsonConvert.DeserializeObject(Of WebError)(jsonResponse)

            Else
                _claimResult = Newtonsoft.Json.JsonConvert.DeserializeObject(Of ClaimResult)(jsonResponse)
            End If

            If IsNothing(_claimResult) Then
                ResultMessage = webError.code & vbNewLine & webError.error
                Return -1
            End If
            Dim sb As New StringBuilder
            Dim ret As Integer
            ' An errors list takes precedence over the status, so a reply with errors is reported
            ' field by field whatever its status says.
            If Not IsNothing(_claimResult.errors) AndAlso _claimResult.errors.Count > 0 Then
                sb.AppendLine("Claim not Processed: Errors were encountered")
                For Each er In _claimResult.errors
                    sb.Append("Field in error: ")
                    sb.AppendLine(er.field)
                    sb.Append("Message: ")
                    sb.AppendLine(er.message)
                Next
                ret = -1
            ElseIf _claimResult.status = "INVALID" Then ' possible License mismatch. No Errors are noted.
                sb.AppendLine("Claim not Processed: Errors were encountered - Status = INVALID")
                sb.AppendLine(_claimResult.message)
                ret = -1
            ElseIf Not IsNothing(_claimResult.status) AndAlso _claimResult.status = "FORBIDDEN" Then ' possible License mismatch. No Errors Are Noted

                sb.AppendLine("Claim not Processed: Errors were encountered - Status = FORBIDDEN")
                sb.AppendLine("License Mismatch. Please check that the installed license has the correct AuthGroupID and Minor ID.")
                ret = -1

            Else
                sb.Append("ClaimID: ")
                sb.AppendLine(_claimResult.claimId.ToString)
                sb.Append("Message: ")
                sb.AppendLine(_claimResult.message)
                ret = 0
            End If
            ' Any rejection discards pending UOW changes, and only an accepted claim is recorded.
            ' An exception returns -1 without either step.
            If ret <> 0 Then
                UOW.DropChanges()
            Else
                RecordResult()
            End If
            ResultMessage = sb.ToString
            Return ret
        Catch ex As Exception
            ResultMessage = ex.Message
            Return -1
        End Try
    End Function

#End Region

End Class
