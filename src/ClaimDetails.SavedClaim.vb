' Shows a Medicare claim in a form, built one of two ways. The first constructor takes a live
' claim and its payment details. It sets validation and control state, then fills every section
' from the claim so it can be edited and confirmed. The second constructor loads one saved claim
' history record by key and calls the LoadForm overload that takes it. That overload fills each
' section from the record, makes the editors read-only and disables confirmation and OK. Items for
' a saved claim come from every history row that shares the record's claim transaction ID.
Imports DevExpress.Xpo
Imports System.Windows.Forms
Imports MPLicense.businessObjects
Imports myPractice.Data

Partial Public Class ClaimDetails
    Inherits System.Windows.Forms.Form

    Sub New(ByRef ClaimInfo As MedicareBase, PaymentDetails As myPractice.Data.PaymentDetails)
        InitializeComponent()
        ' Closing the form any way other than a path that sets another result reports Cancel to
        ' the caller.
        Me.DialogResult = DialogResult.Cancel
        _claimInfo = ClaimInfo
        _paymentDetails = PaymentDetails
        ' Invoice and Client must be set on the payment details, or reading the client name throws
        ' here.
        _paymentType = _paymentDetails.PayMethodName
        _clientName = _paymentDetails.Invoice.Client.FullName

        ' Validation and control state are set up before any data is loaded. Postcodes load before
        ' LoadForm, the same order the history constructor uses.
        SetValidationRule()
        EnableDisableControls()
        LoadPostcodes()
        LoadForm()
    End Sub

    ''' <summary>
    ''' Opens a saved claim for viewing only. No DialogResult default or validation rule is set on
    ''' this path.
    ''' </summary>
    Sub New(ByVal medicareClaimHistoryGuid As Guid)
        InitializeComponent()

        Dim uow As New UnitOfWork

        ' XPO returns Nothing for an unknown key, and LoadForm would then fail on its first member
        ' access. The loaded object stays attached to this local unit of work.
        _medicareClaimHistory = uow.GetObjectByKey(Of myPractice.Data.MedicareClaimHistory)(medicareClaimHistoryGuid)
        LoadPostcodes()
        LoadForm(_medicareClaimHistory)
    End Sub

    Private Sub LoadForm()
        LoadPatient()
        LoadClaimant()
        LoadFlags()
        LoadLocation()
        LoadProvider()
        LoadReferral()
        LoadRequest()
        ' The grid is bound straight to the claim's own item list, so edits made in the grid
        ' change those item objects.
        grdItems.DataSource = _claimInfo.items
        ConfirmTextBox.Select()
    End Sub

    Private Sub LoadForm(ByVal medicareClaimHistory As myPractice.Data.MedicareClaimHistory)
        LoadPatient(medicareClaimHistory)
        LoadClaimant(medicareClaimHistory)
        LoadFlags(medicareClaimHistory)
        LoadLocation(medicareClaimHistory)
        LoadProvider(medicareClaimHistory)
        LoadReferral(medicareClaimHistory)
        LoadRequest(medicareClaimHistory)
        LoadItems(medicareClaimHistory)

        ' A saved claim cannot be confirmed or accepted from this view; only viewing is possible.
        ConfirmTextBox.Enabled = False
        SimpleLabelItem1.Enabled = False
        btnOK.Enabled = False

        ' The title becomes, for example, "READ ONLY - Family, First", built from the saved
        ' patient name.
        Me.Text = "READ ONLY - " + medicareClaimHistory.patientNameFamily + ", " + medicareClaimHistory.patientNameFirst
        lcgPatient.Selected = True

    End Sub

    ''' <summary>
    ''' Rebuilds grid items from history rows. Each row holds one item, and rows with the same
    ''' ClaimTransactionID form one claim, so three matching rows give three grid items.
    ''' </summary>
    Private Sub LoadItems(ByVal medicareClaimHistory As myPractice.Data.MedicareClaimHistory)
        Dim uow As New UnitOfWork
        ' A separate unit of work is used for this query, apart from the one that loaded the
        ' record.
        Dim itemsCollection = New XPCollection(Of myPractice.Data.MedicareClaimHistory)(uow, myPractice.Data.MedicareClaimHistory.Fields.ClaimTransactionID = medicareClaimHistory.ClaimTransactionID)
        Dim li As New List(Of item)
        With li
            For Each i As myPractice.Data.MedicareClaimHistory In itemsCollection
                Dim _item As New item
                ' Nested dental and pathology objects are created for every item so their fields
                ' can be assigned without a null check.
                _item.dental = New dental
                _item.pathology = New pathology

                _item.itemNumber = i.itemItemNumber
                _item.date = i.itemDate
                _item.time = i.itemTime
                _item.serviceText = i.itemServiceText
                _item.chargeAmount = i.ChargeAmount
                _item.patientContributionAmount = i.itemPatientContributionAmount
                ' The three override flags and the second device indicator pass through the
                ' converter, while restrictiveOverride is copied as stored.
                _item.afterCareOverride = Converters.BoolConverterReverse(i.itemAfterCareOverride)
                _item.duplicateServiceOverride = Converters.BoolConverterReverse(i.itemDuplicateServiceOverride)
                _item.multipleProcedureOverride = Converters.BoolConverterReverse(i.itemMultipleProcedureOverride)
                _item.restrictiveOverride = i.itemRestrictiveOverride
                _item.distance = i.itemDistance
                _item.SCPId = i.itemSCPId
                _item.duration = i.itemDuration
                _item.equipmentId = i.itemEquipmentId
                _item.fieldQuantity = i.itemFieldQuantity
                _item.lspNumber = i.itemLspNumber
                _item.numberOfPatients = i.itemNumberOfPatients
                _item.opticalScript = i.itemOpticalScript
                _item.selfDeemedCode = i.itemSelfDeemedCode
                _item.secondDeviceInd = Converters.BoolConverterReverse(i.itemSecondDeviceInd)
                _item.dental.jaw = i.itemDentalJaw
                _item.dental.numberOfTeeth = i.itemDentalNumberOfTeeth
                _item.dental.tooth = i.itemDentalTooth
                ' Pathology date-times are copied only when they differ from the type's default
                ' value; otherwise the new pathology object keeps its own default.
                If Not i.itemPathologyAccessionDateTime.Equals(Nothing) Then _item.pathology.accessionDateTime = i.itemPathologyAccessionDateTime
                If Not i.itemPathologyCollectionDateTime.Equals(Nothing) Then _item.pathology.collectionDateTime = i.itemPathologyCollectionDateTime
                ' The stored index is carried over so each grid row keeps its position from the
                ' saved claim.
                _item._ItemIndex = i.ItemIndex
                .Add(_item)
            Next
        End With
        grdItems.DataSource = li
        ' Every item column is locked, so no grid cell can be edited in the read-only view.
        colPathologyAccessionDateTime.OptionsColumn.ReadOnly = True
        colAfterCareOverride.OptionsColumn.ReadOnly = True
        colChargeAmount.OptionsColumn.ReadOnly = True
        colPathologyCollectionDateTime.OptionsColumn.ReadOnly = True
        colItemDate.OptionsColumn.ReadOnly = True
        colDentalJaw.OptionsColumn.ReadOnly = True
        colNumberOfTeeth.OptionsColumn.ReadOnly = True
        colTooth.OptionsColumn.ReadOnly = True
        colItemDistance.OptionsColumn.ReadOnly = True
        colDuplicateServiceOverride.OptionsColumn.ReadOnly = True
        colItemDuration.OptionsColumn.ReadOnly = True
        colItemEquipmentId.OptionsColumn.ReadOnly = True
        colFieldQuantity.OptionsColumn.ReadOnly = True
        colItemDate.OptionsColumn.ReadOnly = True
        colItemNumber.OptionsColumn.ReadOnly = True
        colItemTime.OptionsColumn.ReadOnly = True
        colLSPNumber.OptionsColumn.ReadOnly = True
        colMultipleProcedureOverride.OptionsColumn.ReadOnly = True
        colNumberOfPatients.OptionsColumn.ReadOnly = True
        colOpticalScript.OptionsColumn.ReadOnly = True
        colPatientContributionAmount.OptionsColumn.ReadOnly = True
        colRestrictiveOverride.OptionsColumn.ReadOnly = True
        colScpID.OptionsColumn.ReadOnly = True
        colSecondDeviceIndicator.OptionsColumn.ReadOnly = True
        colSelfDeemedCode.OptionsColumn.ReadOnly = True
        colServiceText.OptionsColumn.ReadOnly = True



    End Sub

    ''' <summary>
    ''' Request, referral, provider, location and claimant loaders all follow the same pattern: copy
    ''' the values, lock each editor, then enable the layout group.
    ''' </summary>
    Private Sub LoadRequest(ByVal medicareClaimHistory As myPractice.Data.MedicareClaimHistory)
        With medicareClaimHistory
            RequestDate.EditValue = .requestDate
            RequestOverrideCode.EditValue = .requestOverrideCode
            RequestProvider.EditValue = .requestProvider
            RequestProviderType.EditValue = .requestProviderType
            RequestType.EditValue = .requestRequestType
        End With
        RequestDate.ReadOnly = True
        RequestOverrideCode.ReadOnly = True
        RequestProvider.ReadOnly = True
        RequestProviderType.ReadOnly = True
        RequestType.ReadOnly = True

        ' The group is switched on explicitly, so the locked values show whatever state the group
        ' had before.
        lcgRequest.Enabled = True
    End Sub

    Private Sub LoadReferral(ByVal medicareClaimHistory As myPractice.Data.MedicareClaimHistory)
        With medicareClaimHistory
            ReferralDate.EditValue = .referralDate
            ReferralOverrideCode.EditValue = .referralOverrideCode
            ReferralPeriod.EditValue = .referralPeriod
            ReferralPeriodType.EditValue = .referralPeriodType
            ' The provider editor is filled from ReferringProviderID, not from a referral-prefixed
            ' field like its neighbours.
            ReferralProvider.EditValue = .ReferringProviderID
            ReferralProviderType.EditValue = .referralProviderType
        End With
        ReferralDate.ReadOnly = True
        ReferralOverrideCode.ReadOnly = True
        ReferralPeriod.ReadOnly = True
        ReferralPeriodType.ReadOnly = True
        ReferralProvider.ReadOnly = True
        ReferralProviderType.ReadOnly = True

        lcgReferral.Enabled = True
    End Sub

    Private Sub LoadProvider(ByVal medicareClaimHistory As myPractice.Data.MedicareClaimHistory)
        With medicareClaimHistory
            ProviderPayee.EditValue = .providerPayee
            ' Servicing provider likewise comes from ServicingProviderID.
            ProviderServicing.EditValue = .ServicingProviderID
        End With
        ProviderPayee.ReadOnly = True
        ProviderServicing.ReadOnly = True

        lcgProvider.Enabled = True
    End Sub

    Private Sub LoadLocation(ByVal medicareClaimHistory As myPractice.Data.MedicareClaimHistory)
        With medicareClaimHistory
            LocationName.EditValue = .locationName
            LocationType.EditValue = .locationType
        End With
        LocationName.ReadOnly = True
        LocationType.ReadOnly = True

        lcgLocation.Enabled = True
    End Sub

    Private Sub LoadClaimant(ByVal medicareClaimHistory As myPractice.Data.MedicareClaimHistory)
        With medicareClaimHistory
            ClaimantDateOfBirth.EditValue = .claimantDateOfBirth
            ClaimantAccountBSB.EditValue = .claimantBankBSB
            ClaimantAccountName.EditValue = .claimantBankAccountName
            ClaimantAccountNumber.EditValue = .claimantBankAccountNumber
            ClaimantAddressLine1.EditValue = .claimantAddressLine1
            ClaimantAddressLine2.EditValue = .claimantAddressLine2
            ' Locality goes in through Text rather than EditValue, so the stored string is shown
            ' as typed.
            ClaimantAddressLocalityPostcode.Text = .claimantAddressLocality
            ClaimantMedicareNumber.EditValue = .claimantMedicareNumber
            ClaimantMedicareReferenceNo.EditValue = .claimantMedicareRef
            ClaimantNameFamily.EditValue = .claimantFamilyName
            ClaimantNameFirst.EditValue = .claimantFirstName
        End With
        ClaimantAccountBSB.ReadOnly = True
        ClaimantAccountName.ReadOnly = True
        ClaimantAccountNumber.ReadOnly = True
        ClaimantAddressLine1.ReadOnly = True
        ClaimantAddressLine2.ReadOnly = True
        ClaimantAddressLocalityPostcode.ReadOnly = True
        ClaimantDateOfBirth.ReadOnly = True
        ClaimantMedicareNumber.ReadOnly = True
        ClaimantMedicareReferenceNo.ReadOnly = True
        ClaimantNameFamily.ReadOnly = True
        ClaimantNameFirst.ReadOnly = True
        ' The claimant checkbox is locked even though this method sets no value for it.
        chkClaimant.ReadOnly = True

        lcgClaimant.Enabled = True
        lcgClaimantAddress.Enabled = True
        lcgClaimantBank.Enabled = True
        lcgClaimantName.Enabled = True
    End Sub

End Class
