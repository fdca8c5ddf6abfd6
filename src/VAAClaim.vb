' Builds a DVA claim of type VAA from a paid invoice and submits it to the same claim endpoint.
' PrepareVAA must run first: it fills patient, DVA card, provider, location, items and an optional
' referral. Along the way it carries a service date in _serviceDate from consultation lines to KM
' travel lines. ProcessVAA serializes the result and posts it, then either discards pending UOW
' changes or calls RecordResult according to the decoded response.
Imports Newtonsoft.Json
Imports System.Text
Imports myPractice.Data

Public Class VAAClaim
    Inherits MedicareBase

    ''' <summary>
    ''' Holds the appointment date of the most recent non-KM line, as yyyy-MM-dd, for KM lines to
    ''' reuse. Being a field, it carries across lines and is not cleared at the start of PrepareVAA.
    ''' </summary>
    Private _serviceDate As String

    Public Sub New()
        MyBase.New()
        Me.type = "VAA"
        ' Passing "VAA" makes the dva constructor create the adl block, and PrepareVAA relies on
        ' .dva already existing.
        Me.patient.dva = New dva(Me.type)
    End Sub

    ''' <summary>
    ''' Unlike the Medicare path, there is no date-of-birth, card or referral requirement here.
    ''' Failures come from GetProvider, an earlier claim, a KM line at rooms, or an exception, and
    ''' each gives -1 and a message.
    ''' </summary>
    Public Function PrepareVAA(PaymentDetails As PaymentDetails, ByRef resultMessage As String) As Integer
        Try
            Me.invoice = PaymentDetails.Invoice
            Me.payment = PaymentDetails.GLRecord
            Me.flags.serviceType = "J"
            With Me.patient
                .dateOfBirth = Format(Me.invoice.Client.DateOfBirth, "yyyy-MM-dd")
                .gender = Me.invoice.Client.Gender
                With .name
                    .family = Me.invoice.Client.LastName
                    .first = Me.invoice.Client.FirstName
                End With
                .dva.number = Me.invoice.Client.DVANumber
                ' A DVACardType of "W" is sent as disability indicator "Y"; every other value,
                ' including Nothing, gives "N".
                .dva.disabilityInd = If(Me.invoice.Client.DVACardType = "W", "Y", "N")
                .dva.disability = Me.invoice.Client.DVADisability
            End With
            Dim locationID As Integer = Me.invoice.GLLocationID
            If GetProvider(locationID, resultMessage) = -1 Then
                Return -1
            End If
            ' Location type is stored as well as name because KM lines are rejected later when it
            ' is "R".
            With Me.location
                Dim thislocation As myPractice.Data.Locations = UOW.GetObjectByKey(Of myPractice.Data.Locations)(locationID)
                If Not IsNothing(thislocation) Then
                    .name = thislocation.Location
                    .type = thislocation.LocationTypeCode
                End If
            End With
            ' The last appointment found on any line is the fallback for lines without their own.
            Dim appt As myPractice.Data.Appointments = Nothing
            For Each ii As myPractice.Data.InvoicesItems In Me.invoice.InvoicesItems
                If Not IsNothing(ii.Appointment) Then
                    appt = ii.Appointment
                End If
            Next
            With Me.items
                Dim index As Integer = 0
                ' Lines are kept only if their code matches a DVA item record; index counts kept
                ' lines only, so a skipped code leaves no gap.
                For Each it As myPractice.Data.InvoicesItems In Me.invoice.InvoicesItems
                    If Not String.IsNullOrEmpty(it.InvoiceItemCode) Then
                        Dim anItem As item = New item()
                        anItem._ItemDescriptionMP = it.InvoiceItemDescription
                        anItem._ItemNettPriceMP = it.ItemNettPrice
                        Dim dvaItem As myPractice.Data.DVAAlliedHealthItems = UOW.GetObjectByKey(Of myPractice.Data.DVAAlliedHealthItems)(it.InvoiceItemCode)
                        If Not IsNothing(dvaItem) Then
                            anItem.itemNumber = dvaItem.ItemNum
                            anItem.chargeAmount = anItem._ItemNettPriceMP
                            If IsNothing(it.Appointment) Then
                                anItem._Appointment = appt
                            Else
                                anItem._Appointment = UOW.GetObjectByKey(Of Appointments)(it.Appointment.AppointmentGUID)
                            End If
                            ' Non-KM lines set the running service date and may supply the
                            ' referral; the first appointment with a referral GUID wins, and later
                            ' lines keep it.
                            If Not it.InvoiceItemCode.Equals("KM") Then
                                _serviceDate = Format(anItem._Appointment.AppointmentDate, "yyyy-MM-dd")
                                anItem.date = _serviceDate
                                If IsNothing(_ItemReferral) AndAlso Not IsNothing(anItem._Appointment.AppointmentReferralGUID) Then
                                    _ItemReferral = UOW.GetObjectByKey(Of myPractice.Data.Referral)(anItem._Appointment.AppointmentReferralGUID.ReferralGUID)
                                End If
                                ' The earlier-claim check applies only to non-KM lines, so travel
                                ' lines are never checked against past claims.
                                Dim prevclaimed As String = AppointmentPreviouslyClaimed(anItem._Appointment)
                                If prevclaimed.Length > 0 Then
                                    resultMessage = String.Format("Appointment {0} has already been claimed.{1}{2}", anItem._Appointment.AppointmentStartTime.ToString, vbCrLf, prevclaimed)
                                    Return -1
                                End If
                                ' The referral is optional for VAA. Without one, Me.referral is
                                ' left untouched; once one is found, the block is rewritten with
                                ' the same values on each later non-KM line.
                                If Not IsNothing(_ItemReferral) Then
                                    With Me.referral
                                        .date = Format(_ItemReferral.ReferralDate, "yyyy-MM-dd")
                                        .periodType = "S"
                                        .providerType = "G"
                                        .provider = _ItemReferral.Referrers.ReferrerProviderID
                                    End With
                                End If
                            End If
                            ' On travel lines, distance comes from the line quantity and the date
                            ' from _serviceDate. For lines ordered consult (date D1), KM, consult
                            ' (date D2), the KM line gets D1 from the running value; for KM,
                            ' consult D1, consult D2, it gets D2 from the scan.
                            If it.InvoiceItemCode.Equals("KM") Then
                                If Me.location.type.Equals("R") Then
                                    resultMessage = "Cannot claim 'KM' travelled when Location Type is set to 'R' (Rooms)"
                                    Return -1
                                End If
                                anItem.distance = Convert.ToInt32(it.ItemQuantity)
                                ' A KM line listed before any non-KM line has no service date
                                ' yet. All items are then scanned and the appointment date of
                                ' the last non-KM line with its own appointment is used.
                                If String.IsNullOrEmpty(_serviceDate) Then
                                    For Each tmp As InvoicesItems In Me.invoice.InvoicesItems
                                        If Not tmp.InvoiceItemCode = "KM" AndAlso Not IsNothing(tmp.Appointment) Then
                                            _serviceDate = Format(tmp.Appointment.AppointmentDate, "yyyy-MM-dd")
                                            anItem.date = _serviceDate
                                        End If
                                    Next
                                Else
                                    anItem.date = _serviceDate
                                End If
                                ' The charge is cleared for travel lines, and the scheduled-fee
                                ' field below copies that cleared value.
                                anItem.chargeAmount = Nothing
                            End If
                            anItem._ItemDescriptionMBS = dvaItem.ItemDescription
                            ' For DVA items the scheduled fee is the invoiced net price, or the
                            ' cleared KM charge, and not a value from the item record.
                            anItem._ScheduledFeeMBS = anItem.chargeAmount
                            anItem._InvoiceGUID = Me.invoice.GLGUID
                            anItem._InvoiceItem = it
                            index += 1
                            anItem._ItemIndex = index
                            .Add(anItem)
                        End If
                    End If
                Next
            End With
        Catch ex As Exception
            resultMessage = ex.Message
            Return -1
        End Try
        resultMessage = "OK"
        Return 0
    End Function

    ''' <summary>
    ''' Uses the same request and response handling as the Medicare claim; call it after PrepareVAA
    ''' returns 0. A result of 0 means the service returned a claim, and -1 carries the error text.
    ''' </summary>
    Public Function ProcessVAA(ByRef ResultMessage As String) As Integer
        Try
            ' Null and default-valued properties are dropped, so false adl flags and a zero tool
            ' do not appear in the JSON.
            Dim jss As JsonSerializerSettings = New JsonSerializerSettings With {
                .NullValueHandling = NullValueHandling.Ignore,
                .DefaultValueHandling = DefaultValueHandling.Ignore
                }
            Dim json As String = JsonConvert.SerializeObject(Me, Formatting.Indented, jss)
            Dim result As String
            Dim baseURL As String = WebMethods.BaseURL()
            Dim url As String = String.Format("{0}claim?auth_group={1}", baseURL, _authgroup)
            result = Main.POST(url, json, _authgroup)
            ' A body that fails to decode raises an exception, which the Catch reports as -1.
            _claimResult = JsonConvert.DeserializeObject(Of ClaimingResults.ClaimResult)(result)
            Dim sbmsg As New System.Text.StringBuilder
            Dim transactionResult As Integer = 0
            ' The first matching branch decides: errors list, then INVALID, then FORBIDDEN, then a
            ' missing status with claimId 0. A FORBIDDEN status gets a fixed licence message
            ' instead of the service's text.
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
            ' Only a zero result calls RecordResult; any failure branch discards pending UOW
            ' changes before the message is returned, while exceptions skip both.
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
