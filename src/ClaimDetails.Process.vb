' Copies what the user entered on the claim-details form into the blocks of _claimInfo, and checks
' the claim before it is accepted. Each Process method fills one block only when that block
' exists. ProcessClaimant also saves the claimant as a Client record through XPO. The editor
' events keep _claimInfo.claimant, the claimant editors and _claimantClientGUID in step: ticking
' chkClaimant lists the patient's stored claimants, and choosing one loads its fields and sets the
' GUID that ProcessClaimant later updates. ValidateFields shows a message box and returns False at
' the first rule that fails (DVA card type, Medicare claimant age, item distances, claimant
' address), so the caller can stop the lodgement.
Imports myPractice.Data
Imports DevExpress.Xpo
Imports DevExpress.Data.Filtering
Imports DevExpress.XtraEditors

Partial Public Class ClaimDetails
    Inherits System.Windows.Forms.Form

#Region "JSON processing"
    ''' <summary>
    ''' Does nothing when chkClaimant is unticked, because the claimant block is then Nothing.
    ''' Otherwise it copies the editors into whichever claimant sub-blocks exist, then creates or
    ''' updates a Client with entry type 7 that is linked to the invoice's patient, and commits it
    ''' in its own UnitOfWork.
    ''' </summary>
    Private Sub ProcessClaimant()
        If Not IsNothing(_claimInfo.claimant) Then
            With _claimInfo.claimant
                If Not IsNothing(.bank) Then
                    .bank.bsb = ClaimantAccountBSB.EditValue
                    .bank.accountName = ClaimantAccountName.EditValue
                    .bank.accountNumber = ClaimantAccountNumber.EditValue
                End If
                If Not IsNothing(.address) Then
                    .address.line1 = ClaimantAddressLine1.EditValue
                    .address.line2 = ClaimantAddressLine2.EditValue
                    ' Locality and postcode are read from the "Suburb" and "Postcode_" columns of
                    ' the selected lookup row. When no row is chosen, the values already in the
                    ' block are left as they were.
                    If Not IsNothing(ClaimantAddressLocalityPostcode.EditValue) Then
                        .address.locality = ClaimantAddressLocalityPostcode.GetColumnValue("Suburb")
                        .address.postcode = ClaimantAddressLocalityPostcode.GetColumnValue("Postcode_")
                    End If
                End If
                ' The date is stored as yyyy-MM-dd text, so 3 March 2010 becomes "2010-03-03".
                .dateOfBirth = Format(ClaimantDateOfBirth.EditValue, "yyyy-MM-dd")
                If Not IsNothing(.medicare) Then
                    .medicare.number = ClaimantMedicareNumber.EditValue
                    .medicare.ref = ClaimantMedicareReferenceNo.EditValue
                End If

                If Not IsNothing(.name) Then
                    .name.family = ClaimantNameFamily.EditValue
                    .name.first = ClaimantNameFirst.EditValue
                End If
            End With
            ' A fresh UnitOfWork is used for each save, and nothing reaches the database until
            ' CommitChanges at the end of the method.
            Dim uow = New UnitOfWork(XpoDefault.DataLayer)

            Dim claimantClient As Client
            ' Guid.Empty means "New Claimant" was chosen in cboClaimant, so a new Client is
            ' created. Any other GUID reloads that claimant inside this unit of work.
            If _claimantClientGUID = System.Guid.Empty Then
                claimantClient = New Client(uow)
            Else
                claimantClient = uow.FindObject(Of Client)(Client.Fields.ClientGUID = _claimantClientGUID)
            End If

            With claimantClient
                ' Entry type 7 together with PatientClientGUID is the same filter
                ' chkClaimant_CheckedChanged uses to list the patient's claimants, so the two must
                ' stay consistent.
                .ClientEntryTypeID = 7
                .PatientClientGUID = _paymentDetails.Invoice.Client.ClientGUID
                .LastName = ClaimantNameFamily.EditValue
                .FirstName = ClaimantNameFirst.EditValue
                .DateOfBirth = CType(ClaimantDateOfBirth.EditValue, Date)
                .MedicareNo = ClaimantMedicareNumber.EditValue
                ' TryParse writes 0 when the text is empty or not a number, so for example "x"
                ' stores a reference number of 0.
                Integer.TryParse(ClaimantMedicareReferenceNo.EditValue, .MedicareReferenceNumber)
                ' Only the first address is kept in step with the editors. If any of the three
                ' address editors has a value, the first address is created if needed and
                ' overwritten. If all three are empty, the first address is removed and, because
                ' DeleteObjectOnRemove is set, deleted when the changes commit.
                If ClaimantAddressLine1.EditValue <> "" Or ClaimantAddressLine2.EditValue <> "" Or ClaimantAddressLocalityPostcode.EditValue IsNot Nothing Then
                    If .Addresses.Count = 0 Then
                        .Addresses.Add(New myPractice.Data.Address(uow))
                    End If
                    .Addresses(0).AddressLine1 = ClaimantAddressLine1.EditValue
                    .Addresses(0).AddressLine2 = ClaimantAddressLine2.EditValue

                    ' An address with no type gets the AddressType whose name is "Home".
                    If .Addresses(0).AddressType Is Nothing Then .Addresses(0).AddressType = uow.FindObject(Of AddressType)(AddressType.Fields.AddressType_ = "Home")
                    ' The lookup's EditValue holds a PostcodeGUID, which is turned back into the
                    ' Postcode object inside this unit of work.
                    .Addresses(0).Postcode = uow.FindObject(Of Postcode)(Postcode.Fields.PostcodeGUID = CType(ClaimantAddressLocalityPostcode.EditValue, Guid))

                Else
                    If .Addresses.Count > 0 Then
                        .Addresses.DeleteObjectOnRemove = True
                        .Addresses.Remove(.Addresses(0))
                    End If
                End If
            End With
            uow.CommitChanges()
            ' Keeping the GUID means a second call updates this same Client instead of creating
            ' another one.
            _claimantClientGUID = claimantClient.ClientGUID
        End If
    End Sub

    Private Sub ProcessFlags()
        If Not IsNothing(_claimInfo.flags) Then
            With _claimInfo.flags
                .accountPaid = FlagsAccountPaid.EditValue
                .certifiedInd = FlagsCertifiedInd.EditValue
                .dateOfLodgement = Format(FlagsDateOfLodgement.DateTime, "yyyy-MM-dd")
                ' A DateTime of midnight on the minimum date formats as "0001-01-01", the same
                ' text #12:00:00 AM# gives. When the lodgement date matches it, today's date is
                ' used instead.
                If .dateOfLodgement.Equals(Format(#12:00:00 AM#, "yyyy-MM-dd")) Then
                    .dateOfLodgement = Format(Now, "yyyy-MM-dd")
                End If
                .hospitalInd = FlagsHospitalInd.EditValue
                ' Mid(...,1,1) keeps only the first character, so each list item must begin with
                ' its one-letter code. An empty editor leaves the earlier serviceType unchanged.
                If Not String.IsNullOrEmpty(FlagsServiceType.EditValue) Then
                    .serviceType = Mid(FlagsServiceType.EditValue, 1, 1)
                End If
                .timeOfLodgement = FlagsTimeOfLodgement.EditValue
                If Not IsNothing(.admission) Then
                    .admission.admissiondate = FlagsAdmissionDate.EditValue
                    .admission.dischargeDate = FlagsDischargeDate.EditValue
                End If
            End With
        End If
    End Sub

    ''' <summary>
    ''' Copies the location name, plus the location type reduced to its first character.
    ''' </summary>
    Private Sub ProcessLocation()
        If Not IsNothing(_claimInfo.location) Then
            With _claimInfo.location
                .name = LocationName.EditValue
                If Not String.IsNullOrEmpty(LocationType.EditValue) Then
                    .type = Mid(LocationType.EditValue, 1, 1)
                End If
            End With
        End If
    End Sub

    ''' <summary>
    ''' Payee and servicing are copied exactly as they are, with no trimming or reduction to a code.
    ''' </summary>
    Private Sub ProcessProvider()
        If Not IsNothing(_claimInfo.provider) Then
            With _claimInfo.provider
                .payee = ProviderPayee.EditValue
                .servicing = ProviderServicing.EditValue
            End With
        End If
    End Sub

    ''' <summary>
    ''' A referral date at the zero Date value becomes an empty string, and the whole referral block
    ''' is then set to Nothing. After that, later calls skip the referral, even if a date is entered
    ''' afterwards.
    ''' </summary>
    Private Sub ProcessReferral()
        If Not IsNothing(_claimInfo.referral) Then
            With _claimInfo.referral
                If ReferralDate.EditValue = #12:00:00 AM# Then
                    .date = ""
                Else
                    .date = CType(ReferralDate.EditValue, Date).ToString("yyyy-MM-dd")
                End If
                If Not String.IsNullOrEmpty(ReferralOverrideCode.EditValue) Then
                    .overrideCode = Mid(ReferralOverrideCode.EditValue, 1, 1)
                End If
                ' The period is copied whole, while the period type, override code and provider
                ' type are each cut to their first character.
                .period = ReferralPeriod.EditValue
                If Not String.IsNullOrEmpty(ReferralPeriodType.EditValue) Then
                    .periodType = Mid(ReferralPeriodType.EditValue, 1, 1)
                End If
                .provider = ReferralProvider.EditValue
                If Not String.IsNullOrEmpty(ReferralProviderType.EditValue) Then
                    .providerType = Mid(ReferralProviderType.EditValue, 1, 1)
                End If
            End With
        End If
        ' Set the optional block to nothing when it has no date
        If Not IsNothing(_claimInfo.referral) AndAlso _claimInfo.referral.date = "" Then
            _claimInfo.referral = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Works the same way as ProcessReferral: no request date means the request block is dropped,
    ''' and later calls skip it.
    ''' </summary>
    Private Sub ProcessRequest()
        If Not IsNothing(_claimInfo.request) Then
            With _claimInfo.request
                If RequestDate.EditValue = #12:00:00 AM# Then
                    .date = ""
                Else
                    .date = CType(RequestDate.EditValue, Date).ToString("yyyy-MM-dd")
                End If
                If Not String.IsNullOrEmpty(RequestOverrideCode.EditValue) Then
                    .overrideCode = Mid(RequestOverrideCode.EditValue, 1, 1)
                End If
                .provider = RequestProvider.EditValue
                If Not String.IsNullOrEmpty(RequestProviderType.EditValue) Then
                    .providerType = Mid(RequestProviderType.EditValue, 1, 1)
                End If
                ' requestType is copied whole, unlike the other code fields, which are cut to one
                ' character.
                .requestType = RequestType.EditValue
            End With
        End If
        ' Set the optional block to nothing when it has no date
        If Not IsNothing(_claimInfo.request) AndAlso _claimInfo.request.date = "" Then
            _claimInfo.request = Nothing
        End If
    End Sub
#End Region

    ''' <summary>
    ''' A service type that starts with "F" enables the DVA group. Convert.ToString turns Nothing
    ''' into "", so an empty editor disables the group.
    ''' </summary>
    Private Sub FlagsServiceType_EditValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles FlagsServiceType.EditValueChanged
        If Convert.ToString(FlagsServiceType.EditValue).StartsWith("F") Then
            lcgPatientDvaAdl.Enabled = True
        Else
            lcgPatientDvaAdl.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Ticking replaces _claimInfo.claimant with a new instance, so any claimant data already in
    ''' that block is discarded.
    ''' </summary>
    Private Sub chkClaimant_CheckedChanged(sender As Object, e As EventArgs) Handles chkClaimant.CheckedChanged
        If chkClaimant.Checked Then
            _claimInfo.claimant = New claimant
            lciClaimant.Enabled = True
            lcgClaimantName.Enabled = True
            lcgClaimantAddress.Enabled = True
            lcgClaimantBank.Enabled = True

            ' Populate any linked dependents
            Dim uow = New UnitOfWork(XpoDefault.DataLayer)
            Dim claimants As XPCollection(Of Client)
            ' Lists the clients with entry type 7 whose PatientClientGUID is the invoice's client,
            ' sorted by first and last name in ascending order.
            claimants = New XPCollection(Of Client)(uow, Client.Fields.PatientClientGUID = _paymentDetails.Invoice.Client.ClientGUID And Client.Fields.ClientEntryTypeID = 7, New SortProperty(Client.Fields.ClientFirstLastName, DevExpress.Xpo.DB.SortingDirection.Ascending))
            cboClaimant.Properties.Items.Clear()
            For Each c In claimants
                cboClaimant.Properties.Items.Add(New ClaimantDisplay With {.ClientGuid = c.ClientGUID, .Name = c.ClientFirstLastName})
            Next
            ' The "New Claimant" entry carries Guid.Empty, which ProcessClaimant treats as "create
            ' a new Client". It is always added last, so index 0 selects the first stored
            ' claimant, or "New Claimant" when there are none.
            cboClaimant.Properties.Items.Add(New ClaimantDisplay With {.ClientGuid = System.Guid.Empty, .Name = "New Claimant"})
            ' This will trigger cboClaimant_SelectedIndexChanged which establishes the detail for the selected claimant
            cboClaimant.SelectedIndex = 0
        Else
            ' With the block set to Nothing, ProcessClaimant skips the claimant entirely and
            ' ValidateFields applies its no-claimant age rules.
            _claimInfo.claimant = Nothing
            ' Clear any displayed claimant fields
            cboClaimant.Properties.Items.Clear()
            cboClaimant.EditValue = Nothing
            ClaimantNameFamily.EditValue = ""
            ClaimantNameFirst.EditValue = ""
            ClaimantDateOfBirth.EditValue = Nothing
            ClaimantAddressLine1.EditValue = Nothing
            ClaimantAddressLine2.EditValue = Nothing
            ClaimantAddressLocalityPostcode.EditValue = Nothing
            ClaimantAccountBSB.EditValue = Nothing
            ClaimantAccountName.EditValue = Nothing
            ClaimantAccountNumber.EditValue = Nothing
            ClaimantMedicareNumber.EditValue = ""
            ClaimantMedicareReferenceNo.EditValue = ""
            lciClaimant.Enabled = False
            lcgClaimantName.Enabled = False
            lcgClaimantAddress.Enabled = False
            lcgClaimantBank.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Fills the claimant editors for the chosen entry and records its GUID for ProcessClaimant.
    ''' </summary>
    Private Sub cboClaimant_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboClaimant.SelectedIndexChanged
        Dim selected As ClaimantDisplay
        selected = cboClaimant.EditValue
        ' Unticking Claimant empties the list and the value; chkClaimant clears the fields then.
        If IsNothing(selected) Then Return
        If selected.ClientGuid = System.Guid.Empty Then
            ' Clear any displayed claimant fields
            ClaimantNameFamily.EditValue = ""
            ClaimantNameFirst.EditValue = ""
            ClaimantDateOfBirth.EditValue = Nothing
            ClaimantMedicareNumber.EditValue = ""
            ClaimantMedicareReferenceNo.EditValue = ""
            ClaimantAddressLine1.EditValue = Nothing
            ClaimantAddressLine2.EditValue = Nothing
            ClaimantAddressLocalityPostcode.EditValue = Nothing
            ClaimantAccountBSB.EditValue = Nothing
            ClaimantAccountName.EditValue = Nothing
            ClaimantAccountNumber.EditValue = Nothing
        Else
            ' Populate fields for selected claimant
            Dim uow = New UnitOfWork(XpoDefault.DataLayer)
            ' Opens a separate UnitOfWork just to read the chosen claimant's stored values.
            Dim c = uow.FindObject(Of Client)(Client.Fields.ClientGUID = selected.ClientGuid)
            ClaimantNameFamily.EditValue = c.LastName
            ClaimantNameFirst.EditValue = c.FirstName
            ClaimantDateOfBirth.EditValue = c.DateOfBirth
            ClaimantMedicareNumber.EditValue = c.MedicareNo
            ClaimantMedicareReferenceNo.EditValue = c.MedicareReferenceNumber
            If c.Addresses.Count > 0 Then
                ClaimantAddressLine1.EditValue = c.Addresses(0).AddressLine1
                ClaimantAddressLine2.EditValue = c.Addresses(0).AddressLine2
                ' Only the first address is shown. The postcode editor receives the PostcodeGUID,
                ' which ProcessClaimant resolves back to a Postcode object.
                ClaimantAddressLocalityPostcode.EditValue = c.Addresses(0).Postcode.PostcodeGUID
            Else
                ClaimantAddressLine1.EditValue = Nothing
                ClaimantAddressLine2.EditValue = Nothing
                ClaimantAddressLocalityPostcode.EditValue = Nothing
            End If
            ' Bank details are cleared because they are not stored on the Client. ProcessClaimant
            ' writes them only into the claim block.
            ClaimantAccountBSB.EditValue = Nothing
            ClaimantAccountName.EditValue = Nothing
            ClaimantAccountNumber.EditValue = Nothing
        End If

        ' Guid.Empty here makes the next ProcessClaimant create a new Client.
        _claimantClientGUID = selected.ClientGuid
    End Sub

    Private Sub PatientDvaDisabilityInd_CheckedChanged(sender As Object, e As EventArgs) Handles PatientDvaDisabilityInd.CheckedChanged
        ' Unticking also clears the disability text, so no old text remains for the checks in
        ' ValidateFields.
        PatientDvaDisability.Enabled = PatientDvaDisabilityInd.Checked
        If Not PatientDvaDisabilityInd.Checked Then PatientDvaDisability.Text = ""
    End Sub

    '#2692 if record being loaded is a DVA ensure that the client has a DVA card type entered. If necessary
    ' prompt to enter accordingly
    Private Function ValidateFields() As Boolean
        ' The DVA rules depend on the client's stored card type. If it is blank and the indicator
        ' is unticked, the user is asked. If it is "G" and the indicator is ticked, the user must
        ' confirm treatment as a White Card. If it is "W" and the indicator is unticked, the claim
        ' is rejected.
        If _paymentType = PayMethod.PayTypeDva Or _paymentType = PayMethod.PayTypeDvaDeferred Then
            If _paymentDetails.Invoice.Client.DVACardType = "" Then
                If PatientDvaDisabilityInd.Checked = False Then
                    Dim rc As DialogResult
                    rc = XtraMessageBox.Show("Is this a DVA White Card holder? Click yes, to enter the Disability" & Environment.NewLine &
                                                 "Indicator and Disability fields in the DVA tab and re-lodge to process." & Environment.NewLine &
                                                 "This information can be saved into the Client record for future use." & Environment.NewLine &
                                                 "Click No, to continue to process as a Gold Card holder.", "DVA Card Type", MessageBoxButtons.YesNo)
                    If rc = Windows.Forms.DialogResult.Yes Then
                        ' Yes means the user wants to fill in the disability details first, so
                        ' validation stops here.
                        Return False
                    End If
                End If
            ElseIf _paymentDetails.Invoice.Client.DVACardType = "G" Then
                If PatientDvaDisabilityInd.Checked = True Then
                    Dim rc As DialogResult
                    rc = XtraMessageBox.Show("Claim not Processed: DVA Card Type Mismatch" & Environment.NewLine &
                                             "Field in error: dva.disability" & Environment.NewLine &
                                             "Message: This patient is a Gold Card Holder. The Disability Indicator and" & Environment.NewLine &
                                             "Disability field must be entered in the DVA tab for a White Card Holder." & Environment.NewLine &
                                             "Click Yes to continue to be processed as a White Card." & Environment.NewLine &
                                             "Please update these details in the Client record for future use.", "DVA Card Type", MessageBoxButtons.YesNo)
                    ' No rejects the claim, while Yes carries on and treats the patient as a White
                    ' Card holder.
                    If rc = DialogResult.No Then
                        Return False
                    End If
                End If
            ElseIf _paymentDetails.Invoice.Client.DVACardType = "W" Then
                If PatientDvaDisabilityInd.Checked = False Then
                    XtraMessageBox.Show("Claim not Processed: DVA Card Type Mismatch" & Environment.NewLine &
                                             "Field in error: dva.disabilityindicator" & Environment.NewLine &
                                             "Message: This patient is a White Card Holder. The Disability Indicator and" & Environment.NewLine &
                                             "Disability field must be entered in the DVA tab to be able to be processed." & Environment.NewLine &
                                             "This can be saved into the Client record for future use.", "DVA Card Type", MessageBoxButtons.OK)
                    Return False
                End If
            End If

            ' Reached only for DVA payments. Whenever the indicator is ticked, the disability text
            ' must contain more than whitespace and be at most 100 characters, so 101 characters
            ' fails.
            If PatientDvaDisabilityInd.Checked = True AndAlso (String.IsNullOrWhiteSpace(PatientDvaDisability.Text) OrElse PatientDvaDisability.Text.Length > 100) Then
                XtraMessageBox.Show("Claim not Processed: Missing Value" & Environment.NewLine &
                                             "Field in error: dva.disability" & Environment.NewLine &
                                             "Message: Disability field must be entered when dva.DisabilityIndicator field is checked." & Environment.NewLine &
                                             "This can be saved into the Client record for future use.", "DVA Disability", MessageBoxButtons.OK)
                Return False
            End If
        ElseIf _paymentType = PayMethod.PayTypeMedicare Then
            ' Our implementation is currently not picking up a claimant - this typically happens for clients < 21 years and relies on a bank detail in the client
            If _claimInfo.claimant Is Nothing Then
                ' Ensure clients < 15 years have a claimant
                Select Case _paymentDetails.Invoice.Client.ClientAge
                    ' The cases are tried in order. A client aged 10 fails at once, one aged 18
                    ' must confirm with OK, and one aged 21 or over passes without a claimant.
                    Case Is < 15
                        XtraMessageBox.Show("Client is less than 15 years. Please add a claimant.", "No claimant entered", MessageBoxButtons.OK)
                        Return False
                    Case Is < 21
                        Dim rc As DialogResult
                        rc = XtraMessageBox.Show("No claimant has been entered." & Environment.NewLine &
                                             "Client is less than 21 years. Please click OK to confirm that the client has a bank account registered against their medicare card.", "No claimant entered", MessageBoxButtons.OKCancel)
                        If rc = DialogResult.Cancel Then
                            Return False
                        End If
                End Select
            End If
        End If

        ' Now handle validation rules relating to the content of the distance field on certain claim items
        ' Error if attempting to claim a distance when location type is "R" (rooms)
        ' Tests for item(number.distance) either "KM" <> 0, or <> "KM" <> 0 and < 10
        ' Checks location type = "R" and if we have a price for transport from the fee schedule
        ' If it meets any of the flagged criteria then we know it is in error

        Dim ValidateLocationTypeR As Boolean = False
        Dim ValidateKmItemForNonZeroDistance As Boolean = False
        Dim ValidateScheduleKMItem As Boolean = False
        ' Every grid row is scanned first and only flags are set. The messages come afterwards in
        ' a fixed order (rooms, then wrong item, then under 10 km), so only the first one that
        ' applies is shown.
        For j As Integer = 0 To gvItems.RowCount - 1
            Dim i As item = gvItems.GetRow(j)
            With i
                ' Items with a zero distance are not checked
                If .distance <> 0 Then
                    ' 2 (Claiming Distance when Location Type set to R)
                    If LocationType.EditValue = "R" Then
                        ValidateLocationTypeR = True
                    End If
                    ' 3 (Distance > 0 When item number <> "KM" (originally based on non existent pricing in fee schedule)
                    If .itemNumber <> "KM" Then
                        ValidateKmItemForNonZeroDistance = True
                    End If
                    ' 4 (Distance < 10 when item number = "KM")
                    If .distance < 10 Then
                        ' This test applies to any row with a non-zero distance. A "KM" row with
                        ' distance 5, or any row with a negative distance, is flagged. If the
                        ' location type is also "R", the rooms message is shown instead.
                        ValidateScheduleKMItem = True
                    End If
                End If
            End With
        Next

        If ValidateLocationTypeR Then
            ' 2(Claiming Distance when Location Type set to R)
            XtraMessageBox.Show("Cannot claim Distance travelled when Location Type is set to 'R' (Rooms)", "Distance travelled", MessageBoxButtons.OK)
            Return False
        ElseIf ValidateKmItemForNonZeroDistance Then
            ' 3 (Distance > 0 When item number <> "KM"
            XtraMessageBox.Show("Field in error: item.distance" & Environment.NewLine &
                                "Distance value entered into the wrong item in the Claim Details form. In the" & Environment.NewLine &
                                "Items tab, use the arrow keys to navigate to the Item with Item Number = 'KM'" & Environment.NewLine &
                                "and enter in the kilometers travelled into the Distance field.", "Distance travelled", MessageBoxButtons.OK)
            Return False
        ElseIf ValidateScheduleKMItem Then
            ' 4 (Distance < 10 when item number = "KM")
            XtraMessageBox.Show("Cannot claim Distance travelled less than 10 km", "Distance travelled", MessageBoxButtons.OK)
            Return False
        End If

        '#4756 - If an address has been entered then ensure that line1 and postcode have values
        If Not IsNothing(_claimInfo.claimant) Then
            If CStr(ClaimantAddressLine1.EditValue) <> "" Or CStr(ClaimantAddressLine2.EditValue) <> "" Or ClaimantAddressLocalityPostcode.EditValue IsNot Nothing Then
                If CStr(ClaimantAddressLine1.EditValue) = "" Then
                    XtraMessageBox.Show("A claimant must have address line 1 entered.", "Claimant Validation", MessageBoxButtons.OK)
                    Return False
                End If
                If ClaimantAddressLocalityPostcode.EditValue Is Nothing Then
                    XtraMessageBox.Show("A claimant must have a post code entered.", "Claimant Validation", MessageBoxButtons.OK)
                    Return False
                End If

            End If
        End If

        ' Reached only when no rule above has failed.
        Return True
    End Function

End Class
