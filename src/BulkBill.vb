' Builds a bulk-bill Medicare claim from an invoice and submits it as JSON. PrepareBulkBill must
' run first and return 0: it fills the patient, provider, location, service items and referral
' from the invoice, its client and related records, and returns -1 with a message on the first
' missing piece. ProcessBulkBill then serializes the whole object, posts it and reads the
' response. On failure it discards the pending unit-of-work changes, and on success it calls
' RecordResult. The item class holds one service line: its public properties go into the JSON,
' while the underscore-prefixed ones stay local.
Imports DevExpress.Xpo
Imports myPractice.Data
Imports MPLicense.MPLicense
Imports Newtonsoft.Json
Imports System.Text

Public Class BulkBillClaim
    Inherits MedicareBase

    ''' <summary>
    ''' Creating the medicare card here lets PrepareBulkBill assign .number and .ref through
    ''' patient.medicare without a null check.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        type = "BulkBill"
        patient.medicare = New medicareCard
    End Sub

    ''' <summary>
    ''' Returns 0 with resultMessage "OK", or -1 with the reason. An early return leaves the fields
    ''' filled so far in place, so a -1 object should not be submitted.
    ''' </summary>
    Public Function PrepareBulkBill(ByVal PaymentDetails As PaymentDetails, ByRef resultMessage As String) As Integer
        Try
            Me.invoice = PaymentDetails.Invoice
            Me.payment = PaymentDetails.GLRecord
            With patient
                ' Both a missing value and Date.MinValue count as no date of birth.
                If IsNothing(invoice.Client.DateOfBirth) OrElse invoice.Client.DateOfBirth.Equals(Date.MinValue) Then
                    resultMessage = "No Date of Birth entered for the Patient. Please add the Clients D.O.B. before attempting to process a claim."
                    Return -1
                End If


                ' A Medicare number must be present and non-empty, and a reference number must be
                ' present, before any claim data is written.
                If IsNothing(invoice.Client.MedicareNo) OrElse String.Empty.Equals(invoice.Client.MedicareNo) OrElse
                    IsNothing(invoice.Client.MedicareReferenceNumber) Then
                    resultMessage = "No Medicare Card entered for the Patient. Please add the Medicare Number and Reference before attempting to process a claim."
                    Return -1
                End If
                flags.serviceType = "S"
                .dateOfBirth = Format(invoice.Client.DateOfBirth, "yyyy-MM-dd")
                .gender = invoice.Client.Gender
                With .medicare
                    .number = invoice.Client.MedicareNo
                    .ref = CStr(invoice.Client.MedicareReferenceNumber)
                End With
                With .name
                    .family = invoice.Client.LastName
                    .first = invoice.Client.FirstName
                End With
            End With

            Dim LocationID As Integer = invoice.GLLocationID
            ' A -1 from the provider lookup stops preparation and passes on whatever message that
            ' call left in resultMessage.
            If GetProvider(LocationID, resultMessage) = -1 Then
                Return -1
            End If
            With location
                ' If no Locations record matches the invoice location, name and type stay unset
                ' and preparation carries on without error.
                Dim ThisLocation = UOW.GetObjectByKey(Of Locations)(LocationID)
                If Not IsNothing(ThisLocation) Then
                    .name = ThisLocation.Location
                    .type = ThisLocation.LocationTypeCode
                End If
            End With
            ' Fallback appointment for items that have none of their own: the last invoice item
            ' with an appointment wins. For items A (appt1), B (none), C (appt2), B uses appt2.
            Dim invoiceAppointment As Appointments = Nothing
            For Each InvoiceItem In invoice.InvoicesItems
                If Not (InvoiceItem.Appointment Is Nothing) Then
                    invoiceAppointment = InvoiceItem.Appointment
                End If
            Next

            With items
                Dim ItemIndex As Integer = 0
                For Each InvoiceItem As InvoicesItems In invoice.InvoicesItems
                    ' Items without a code are skipped without a message.
                    If Not (String.IsNullOrEmpty(InvoiceItem.InvoiceItemCode)) Then
                        Dim CannotResubmit As Boolean = False
                        ' A single history entry marked CannotResubmit excludes the item from the
                        ' claim, again without a message.
                        For Each EClaim In InvoiceItem.MedicareClaimHistory
                            If EClaim.CannotResubmit Then
                                CannotResubmit = True
                            End If
                        Next
                        If Not CannotResubmit Then
                            Dim item As New item
                            item._ItemDescriptionMP = InvoiceItem.InvoiceItemDescription
                            item._ItemNettPriceMP = InvoiceItem.ItemNettPrice
                            ' The item code is used as the MBS key, and an item with no matching
                            ' MBS record is silently left out.
                            Dim MedicareItem As MBS = UOW.GetObjectByKey(Of MBS)(InvoiceItem.InvoiceItemCode)
                            If Not IsNothing(MedicareItem) Then
                                item.itemNumber = MedicareItem.ItemNum
                                item.chargeAmount = CStr(item._ItemNettPriceMP)
                                If IsNothing(InvoiceItem.Appointment) Then
                                    item._Appointment = invoiceAppointment
                                Else
                                    item._Appointment = UOW.GetObjectByKey(Of Appointments)(InvoiceItem.Appointment.AppointmentGUID)
                                End If
                                ' If neither the item nor any other invoice item has an
                                ' appointment, _Appointment is Nothing here, so this access throws
                                ' and the Catch returns -1.
                                item.date = Format(item._Appointment.AppointmentDate, "yyyy-MM-dd")
                                item.time = Format(item._Appointment.AppointmentStartTime, "HH:mm")
                                ' The referral comes from the first added item whose appointment
                                ' names one. Once it is set, later items reuse it even if their
                                ' own appointments point elsewhere, and one missing referral
                                ' before that point stops the whole claim.
                                If IsNothing(_ItemReferral) Then
                                    If IsNothing(item._Appointment.AppointmentReferralGUID) Then
                                        resultMessage = String.Format("No Referral defined for Item {0}. We require an Appointment Date and Referral to be defined to enable submission of a Medicare Claim", InvoiceItem.InvoiceItemCode)
                                        Return -1
                                    Else
                                        _ItemReferral = UOW.GetObjectByKey(Of myPractice.Data.Referral)(item._Appointment.AppointmentReferralGUID.ReferralGUID)
                                    End If
                                End If

                                item._ItemDescriptionMBS = MedicareItem.Description
                                ' The scheduled fee is taken from the invoice net price via
                                ' chargeAmount, not from the MBS record.
                                item._ScheduledFeeMBS = CDec(item.chargeAmount)
                                item._Referral = _ItemReferral
                                ' Any non-empty text from the previous-claim check aborts the
                                ' whole preparation, not just this item.
                                Dim PreviousClaim As String = AppointmentPreviouslyClaimed(item._Appointment)
                                If PreviousClaim.Length > 0 Then
                                    resultMessage = String.Format("Appointment {0} has already been claimed." & vbCrLf & "{1}", item._Appointment.AppointmentStartTime.ToString, PreviousClaim)
                                    Return -1
                                End If
                                item._InvoiceGUID = invoice.GLGUID
                                item._InvoiceItem = InvoiceItem
                                ' The index counts only items actually added, starting at 1. With
                                ' codes X, none, Y, the indices are 1 and 2.
                                ItemIndex += 1
                                item._ItemIndex = ItemIndex
                                .Add(item)
                            End If
                        End If
                    End If
                Next
            End With
            ' This also catches the case where every item was skipped, because no item then set
            ' _ItemReferral.
            If IsNothing(_ItemReferral) Then
                resultMessage = "No Referral defined for the Invoiced Appointment - a Referral to be defined to enable submission of a Medicare Claim."
                Return -1
            End If
            ' The referral date and provider come from the chosen referral. periodType "S" and
            ' providerType "G" are fixed for every claim.
            With referral
                .date = Format(_ItemReferral.ReferralDate, "yyyy-MM-dd")
                .periodType = "S"

                .providerType = "G"
                .provider = _ItemReferral.Referrers.ReferrerProviderID
            End With

        Catch Ex As Exception
            ' Unexpected errors show the stack trace in a message box before returning -1 with the
            ' exception text.
            MsgBox(Ex.StackTrace)
            resultMessage = Ex.Message
            Return -1
        End Try

        resultMessage = "OK"
        Return 0
    End Function

    ''' <summary>
    ''' Returns 0 only when the response passes every failure test below. ResultMessage always
    ''' receives readable text.
    ''' </summary>
    Public Function ProcessBulkBill(ByRef ResultMessage As String) As Integer
        Try
            ' Null and default values are omitted, so an item with duplicateServiceOverride False
            ' or numberOfPatients 0 sends neither key. JsonIgnore properties are never sent.
            Dim jsonString As String = JsonConvert.SerializeObject(Me, Formatting.Indented, New JsonSerializerSettings() With {
            .NullValueHandling = NullValueHandling.Ignore,
            .DefaultValueHandling = DefaultValueHandling.Ignore})
            ' The auth group goes both in the query string and as an argument to the POST.
            Dim result As String = Main.POST($"{WebMethods.BaseURL()}claim?auth_group={_authgroup}", jsonString, _authgroup)
            Dim ClaimError As WebError = Nothing
            ' Any response body containing both keys "error" and "code" is read as a WebError,
            ' whatever else it holds. Otherwise it is read as a ClaimResult.
            If result.Contains("""error""") AndAlso result.Contains("""code""") Then
                ClaimError = JsonConvert.DeserializeObject(Of WebError)(result)
            Else
                _claimResult = JsonConvert.DeserializeObject(Of ClaimingResults.ClaimResult)(result)
            End If
            ' This is reached when the body was read as a WebError, and the message reports its
            ' code and error text.
            If IsNothing(_claimResult) Then
                ResultMessage = ClaimError.code & vbCrLf & ClaimError.[error]
                Return -1
            End If
            Dim ClaimingResponse As New StringBuilder
            Dim TransactionResult As Integer
            ' The checks run in order: field errors first, then status INVALID, then FORBIDDEN,
            ' then no status with claimId 0. Any other status, or no status with a non-zero
            ' claimId, counts as success.
            If Not IsNothing(_claimResult.errors) AndAlso _claimResult.errors.Count > 0 Then
                ClaimingResponse.AppendLine("Claim not Processed: Errors were encountered")
                For Each FieldError As ClaimingResults.errors In _claimResult.errors
                    ClaimingResponse.Append("Field in error: ")
                    ClaimingResponse.AppendLine(FieldError.field)
                    ClaimingResponse.Append("Message: ")
                    ClaimingResponse.AppendLine(FieldError.message)
                Next
                TransactionResult = -1
            ElseIf Not IsNothing(_claimResult.status) AndAlso _claimResult.status = "INVALID" Then
                ClaimingResponse.AppendLine("Claim not Processed: Errors were encountered - Status = INVALID")
                ClaimingResponse.AppendLine(_claimResult.message)
                TransactionResult = -1
            ElseIf Not IsNothing(_claimResult.status) AndAlso _claimResult.status = "FORBIDDEN" Then
                ClaimingResponse.AppendLine("Claim not Processed: Errors were encountered - Status = FORBIDDEN")
                ClaimingResponse.AppendLine("License Mismatch. Please check that the installed license has the correct AuthGroupID and Minor ID.")
                TransactionResult = -1
            ElseIf IsNothing(_claimResult.status) AndAlso _claimResult.claimId = 0 Then
                ClaimingResponse.Append("Message: ")
                ClaimingResponse.AppendLine(_claimResult.message)
                TransactionResult = -1
            Else
                ClaimingResponse.Append("ClaimID: ")
                ClaimingResponse.AppendLine(_claimResult.claimId.ToString)
                ClaimingResponse.Append("Message: ")
                ClaimingResponse.AppendLine(_claimResult.message)
                TransactionResult = 0
            End If
            ' Failure discards pending unit-of-work changes, while success hands off to
            ' RecordResult.
            If Not (TransactionResult = 0) Then
                UOW.DropChanges()
            Else
                RecordResult()
            End If
            ResultMessage = ClaimingResponse.ToString
            Return TransactionResult

        Catch Ex As Exception
            ' Exceptions from posting or parsing return -1 without dropping unit-of-work changes.
            ResultMessage = Ex.Message
            Return -1
        End Try
    End Function

End Class


''' <summary>
''' One claimed service line, whose public property names are written as JSON keys exactly as
''' spelled. Booleans, integers and the Decimal at their defaults are left out by the serializer
''' settings in ProcessBulkBill.
''' </summary>
Public Class item
    Public Property pathology As pathology
    ''' <summary>
    ''' Filled with CStr of the invoice net price, so its text follows the current culture's number
    ''' format.
    ''' </summary>
    Public Property chargeAmount As String
    Public Property [date] As String
    Public Property itemNumber As String
    Public Property SCPId As String
    Public Property duplicateServiceOverride As Boolean
    Public Property equipmentId As String
    Public Property fieldQuantity As String
    Public Property lspNumber As String
    Public Property multipleProcedureOverride As Boolean
    Public Property numberOfPatients As Integer
    Public Property restrictiveOverride As String
    Public Property afterCareOverride As Boolean
    Public Property duration As Integer
    Public Property patientContributionAmount As Decimal
    Public Property dental As dental
    Public Property distance As Integer
    Public Property opticalScript As String
    Public Property secondDeviceInd As Boolean
    Public Property selfDeemedCode As String
    Public Property serviceText As String
    Public Property time As String
    Public Property assessmentNotes As assessmentNote()
    Public Property benefit As benefit()


    ''' <summary>
    ''' These properties are never serialized. They keep the invoice-side description and price, the
    ''' MBS description, the appointment, referral, item index, invoice GUID and invoice item for
    ''' local use alongside the claim.
    ''' </summary>
    <JsonIgnore> Public Property _ItemDescriptionMP As String
    <JsonIgnore> Public Property _ItemDescriptionMBS As String
    <JsonIgnore> Public Property _ScheduledFeeMBS As Decimal
    <JsonIgnore> Public Property _ItemNettPriceMP As Decimal
    <JsonIgnore> Public Property _Appointment As myPractice.Data.Appointments
    <JsonIgnore> Public Property _Referral As myPractice.Data.Referral
    <JsonIgnore> Public Property _ItemIndex As Integer
    <JsonIgnore> Public Property _InvoiceGUID As Guid
    <JsonIgnore> Public Property _InvoiceItem As myPractice.Data.InvoicesItems
End Class
