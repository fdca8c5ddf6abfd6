Partial Class ClaimDetails
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.LayoutControl1 = New DevExpress.XtraLayout.LayoutControl()
        Me.cboClaimant = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.chkClaimant = New DevExpress.XtraEditors.CheckEdit()
        Me.btnCancel = New DevExpress.XtraEditors.SimpleButton()
        Me.btnOK = New DevExpress.XtraEditors.SimpleButton()
        Me.ConfirmTextBox = New DevExpress.XtraEditors.TextEdit()
        Me.grdItems = New DevExpress.XtraGrid.GridControl()
        Me.ItemsBindingSource = New System.Windows.Forms.BindingSource()
        Me.BindingSource1 = New System.Windows.Forms.BindingSource()
        Me.gvItems = New DevExpress.XtraGrid.Views.Layout.LayoutView()
        Me.colItemNumber = New DevExpress.XtraGrid.Columns.LayoutViewColumn()
        Me.ItemNumberTextEdit = New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit()
        Me.ItemItemNumber = New DevExpress.XtraGrid.Views.Layout.LayoutViewField()
        Me.colItemDate = New DevExpress.XtraGrid.Columns.LayoutViewColumn()
        Me.ItemDateEdit = New DevExpress.XtraEditors.Repository.RepositoryItemDateEdit()
        Me.ItemItemDate = New DevExpress.XtraGrid.Views.Layout.LayoutViewField()
        Me.colItemTime = New DevExpress.XtraGrid.Columns.LayoutViewColumn()
        Me.ItemTimeEdit = New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit()
        Me.ItemItemTime = New DevExpress.XtraGrid.Views.Layout.LayoutViewField()
        Me.colServiceText = New DevExpress.XtraGrid.Columns.LayoutViewColumn()
        Me.ItemServiceTextEdit = New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit()
        Me.ItemServiceText = New DevExpress.XtraGrid.Views.Layout.LayoutViewField()
        Me.colChargeAmount = New DevExpress.XtraGrid.Columns.LayoutViewColumn()
        Me.AmountEdit = New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit()
        Me.ItemChargeAmount = New DevExpress.XtraGrid.Views.Layout.LayoutViewField()
        Me.colPatientContributionAmount = New DevExpress.XtraGrid.Columns.LayoutViewColumn()
        Me.ItemPatientContributionAmount = New DevExpress.XtraGrid.Views.Layout.LayoutViewField()
        Me.colAfterCareOverride = New DevExpress.XtraGrid.Columns.LayoutViewColumn()
        Me.StandardCheckEdit = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.ItemAfterCareOverride = New DevExpress.XtraGrid.Views.Layout.LayoutViewField()
        Me.colDuplicateServiceOverride = New DevExpress.XtraGrid.Columns.LayoutViewColumn()
        Me.ItemDuplicateServiceOverride = New DevExpress.XtraGrid.Views.Layout.LayoutViewField()
        Me.colMultipleProcedureOverride = New DevExpress.XtraGrid.Columns.LayoutViewColumn()
        Me.ItemMultipleProcedureOverride = New DevExpress.XtraGrid.Views.Layout.LayoutViewField()
        Me.colRestrictiveOverride = New DevExpress.XtraGrid.Columns.LayoutViewColumn()
        Me.RestrictiveOverrideComboBox = New DevExpress.XtraEditors.Repository.RepositoryItemComboBox()
        Me.ItemRestrictiveOverride = New DevExpress.XtraGrid.Views.Layout.LayoutViewField()
        Me.colItemDistance = New DevExpress.XtraGrid.Columns.LayoutViewColumn()
        Me.ItemDistanceTextEdit = New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit()
        Me.ItemDistance = New DevExpress.XtraGrid.Views.Layout.LayoutViewField()
        Me.colScpID = New DevExpress.XtraGrid.Columns.LayoutViewColumn()
        Me.ScpIDTextEdit = New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit()
        Me.ItemScpId = New DevExpress.XtraGrid.Views.Layout.LayoutViewField()
        Me.colItemDuration = New DevExpress.XtraGrid.Columns.LayoutViewColumn()
        Me.DurationTextEdit = New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit()
        Me.ItemDuration = New DevExpress.XtraGrid.Views.Layout.LayoutViewField()
        Me.colItemEquipmentId = New DevExpress.XtraGrid.Columns.LayoutViewColumn()
        Me.EquipmentIdTextEdit = New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit()
        Me.ItemEquipmentId = New DevExpress.XtraGrid.Views.Layout.LayoutViewField()
        Me.colFieldQuantity = New DevExpress.XtraGrid.Columns.LayoutViewColumn()
        Me.FieldQuantityTextEdit = New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit()
        Me.ItemFieldQuantity = New DevExpress.XtraGrid.Views.Layout.LayoutViewField()
        Me.colLSPNumber = New DevExpress.XtraGrid.Columns.LayoutViewColumn()
        Me.LSPNumberTextEdit = New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit()
        Me.ItemLSPNumber = New DevExpress.XtraGrid.Views.Layout.LayoutViewField()
        Me.colNumberOfPatients = New DevExpress.XtraGrid.Columns.LayoutViewColumn()
        Me.ItemNumberOfPatients = New DevExpress.XtraGrid.Views.Layout.LayoutViewField()
        Me.colOpticalScript = New DevExpress.XtraGrid.Columns.LayoutViewColumn()
        Me.OpticalScriptComboBox = New DevExpress.XtraEditors.Repository.RepositoryItemComboBox()
        Me.ItemOpticalScript = New DevExpress.XtraGrid.Views.Layout.LayoutViewField()
        Me.colSelfDeemedCode = New DevExpress.XtraGrid.Columns.LayoutViewColumn()
        Me.SelfDeemedCodeComboBox = New DevExpress.XtraEditors.Repository.RepositoryItemComboBox()
        Me.ItemSelfDeemedCode = New DevExpress.XtraGrid.Views.Layout.LayoutViewField()
        Me.colSecondDeviceIndicator = New DevExpress.XtraGrid.Columns.LayoutViewColumn()
        Me.ItemSecondDeviceInd = New DevExpress.XtraGrid.Views.Layout.LayoutViewField()
        Me.colPathologyAccessionDateTime = New DevExpress.XtraGrid.Columns.LayoutViewColumn()
        Me.StandardDateTimeEdit = New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit()
        Me.ItemAccessionDateTime = New DevExpress.XtraGrid.Views.Layout.LayoutViewField()
        Me.colPathologyCollectionDateTime = New DevExpress.XtraGrid.Columns.LayoutViewColumn()
        Me.ItemCollectionDateTime = New DevExpress.XtraGrid.Views.Layout.LayoutViewField()
        Me.colDentalJaw = New DevExpress.XtraGrid.Columns.LayoutViewColumn()
        Me.JawComboBox = New DevExpress.XtraEditors.Repository.RepositoryItemComboBox()
        Me.ItemDentalJaw = New DevExpress.XtraGrid.Views.Layout.LayoutViewField()
        Me.colNumberOfTeeth = New DevExpress.XtraGrid.Columns.LayoutViewColumn()
        Me.ItemDentalNumberOfTeeth = New DevExpress.XtraGrid.Views.Layout.LayoutViewField()
        Me.colTooth = New DevExpress.XtraGrid.Columns.LayoutViewColumn()
        Me.ItemDentalTooth = New DevExpress.XtraGrid.Views.Layout.LayoutViewField()
        Me.LayoutViewCard1 = New DevExpress.XtraGrid.Views.Layout.LayoutViewCard()
        Me.lcgItemPathology = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.lcgItemDental = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.Item1 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.ToolTipController1 = New DevExpress.Utils.ToolTipController()
        Me.RequestOverrideCode = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.RequestDate = New DevExpress.XtraEditors.DateEdit()
        Me.RequestType = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.RequestProviderType = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.RequestProvider = New DevExpress.XtraEditors.TextEdit()
        Me.ReferralProviderType = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.ReferralProvider = New DevExpress.XtraEditors.TextEdit()
        Me.ReferralOverrideCode = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.ReferralPeriod = New DevExpress.XtraEditors.TextEdit()
        Me.ReferralDate = New DevExpress.XtraEditors.DateEdit()
        Me.ProviderPayee = New DevExpress.XtraEditors.TextEdit()
        Me.ProviderServicing = New DevExpress.XtraEditors.TextEdit()
        Me.PatientNameFirst = New DevExpress.XtraEditors.TextEdit()
        Me.PatientNameFamily = New DevExpress.XtraEditors.TextEdit()
        Me.PatientMedicareReference = New DevExpress.XtraEditors.TextEdit()
        Me.PatientMedicareNumber = New DevExpress.XtraEditors.TextEdit()
        Me.PatientGender = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.PatientDvaNumber = New DevExpress.XtraEditors.TextEdit()
        Me.PatientDvaDisabilityInd = New DevExpress.XtraEditors.CheckEdit()
        Me.PatientDvaDisability = New DevExpress.XtraEditors.TextEdit()
        Me.PatientDvaAdlTool = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.PatientDvaAdlTransferMobilityInd = New DevExpress.XtraEditors.CheckEdit()
        Me.PatientDvaAdlToiletingContinenceInd = New DevExpress.XtraEditors.CheckEdit()
        Me.PatientDvaAdlPersonalHygeineInd = New DevExpress.XtraEditors.CheckEdit()
        Me.PatientDvaAdlEatingInd = New DevExpress.XtraEditors.CheckEdit()
        Me.PatientDvaAdlCognitiveBehavioralInd = New DevExpress.XtraEditors.CheckEdit()
        Me.PatientDateOfBirth = New DevExpress.XtraEditors.DateEdit()
        Me.PatientAliasFamily = New DevExpress.XtraEditors.TextEdit()
        Me.PatientAliasFirst = New DevExpress.XtraEditors.TextEdit()
        Me.PatientAddressLocalityPostcode = New DevExpress.XtraEditors.LookUpEdit()
        Me.LocationType = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LocationName = New DevExpress.XtraEditors.TextEdit()
        Me.FlagsHospitalInd = New DevExpress.XtraEditors.CheckEdit()
        Me.FlagsCertifiedInd = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.FlagsTimeOfLodgement = New DevExpress.XtraEditors.TimeEdit()
        Me.FlagsDischargeDate = New DevExpress.XtraEditors.DateEdit()
        Me.FlagsAdmissionDate = New DevExpress.XtraEditors.DateEdit()
        Me.FlagsDateOfLodgement = New DevExpress.XtraEditors.DateEdit()
        Me.FlagsServiceType = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.FlagsAccountPaid = New DevExpress.XtraEditors.CheckEdit()
        Me.ClaimantMedicareReferenceNo = New DevExpress.XtraEditors.TextEdit()
        Me.ClaimantMedicareNumber = New DevExpress.XtraEditors.TextEdit()
        Me.ClaimantDateOfBirth = New DevExpress.XtraEditors.DateEdit()
        Me.ClaimantNameFamily = New DevExpress.XtraEditors.TextEdit()
        Me.ClaimantNameFirst = New DevExpress.XtraEditors.TextEdit()
        Me.ClaimantAccountBSB = New DevExpress.XtraEditors.TextEdit()
        Me.ClaimantAccountNumber = New DevExpress.XtraEditors.TextEdit()
        Me.ClaimantAccountName = New DevExpress.XtraEditors.TextEdit()
        Me.ClaimantAddressLocalityPostcode = New DevExpress.XtraEditors.LookUpEdit()
        Me.ClaimantAddressLine2 = New DevExpress.XtraEditors.TextEdit()
        Me.ClaimantAddressLine1 = New DevExpress.XtraEditors.TextEdit()
        Me.ReferralPeriodType = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.MedicareBase = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.TabbedControlGroup1 = New DevExpress.XtraLayout.TabbedControlGroup()
        Me.lcgPatient = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.lcgPatientAddress = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem46 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.lcgPatientAlias = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem47 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem48 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.lciPatientDateOfBirth = New DevExpress.XtraLayout.LayoutControlItem()
        Me.lciPatientGender = New DevExpress.XtraLayout.LayoutControlItem()
        Me.lciPatientMedicareNumber = New DevExpress.XtraLayout.LayoutControlItem()
        Me.lciPatientMedicareReference = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem11 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.lciPatientNameFamily = New DevExpress.XtraLayout.LayoutControlItem()
        Me.lciPatientNameFirst = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem13 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.lcgItem = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem19 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.lcgDVA = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.lcgPatientDva = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.lcgPatientDvaAdl = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem50 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem52 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem54 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem51 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem53 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem55 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem58 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem57 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem56 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem14 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.lcgClaimant = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.lcgClaimantAddress = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem1 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem2 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem3 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem4 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.lcgClaimantBank = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem6 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem5 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.EmptySpaceItem7 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.LayoutControlItem4 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem5 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.lcgClaimantName = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem7 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem8 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem9 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem1 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.EmptySpaceItem2 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.LayoutControlItem10 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem11 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem8 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.EmptySpaceItem3 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.LayoutControlItem24 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.lciClaimant = New DevExpress.XtraLayout.LayoutControlItem()
        Me.lcgFlags = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem12 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem13 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem14 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlGroup2 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem15 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.FlagsDischargeDateLayoutItem = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem17 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem16 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem18 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem9 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.lcgLocation = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem44 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem45 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem10 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.lcgProvider = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem64 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem65 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem12 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.lcgReferral = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem66 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem67 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem68 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem69 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem70 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem71 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.lcgRequest = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem72 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem73 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem74 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem75 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem76 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem21 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem22 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem20 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.SimpleLabelItem1 = New DevExpress.XtraLayout.SimpleLabelItem()
        Me.DxValidationProvider1 = New DevExpress.XtraEditors.DXErrorProvider.DXValidationProvider()
        Me.EmptySpaceItem15 = New DevExpress.XtraLayout.EmptySpaceItem()
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl1.SuspendLayout()
        CType(Me.cboClaimant.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkClaimant.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ConfirmTextBox.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdItems, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemsBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BindingSource1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvItems, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemNumberTextEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemItemNumber, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemDateEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemDateEdit.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemItemDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemTimeEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemItemTime, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemServiceTextEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemServiceText, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AmountEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemChargeAmount, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemPatientContributionAmount, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StandardCheckEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemAfterCareOverride, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemDuplicateServiceOverride, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemMultipleProcedureOverride, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RestrictiveOverrideComboBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemRestrictiveOverride, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemDistanceTextEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemDistance, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ScpIDTextEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemScpId, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DurationTextEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemDuration, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EquipmentIdTextEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemEquipmentId, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FieldQuantityTextEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemFieldQuantity, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LSPNumberTextEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemLSPNumber, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemNumberOfPatients, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.OpticalScriptComboBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemOpticalScript, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SelfDeemedCodeComboBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemSelfDeemedCode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemSecondDeviceInd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StandardDateTimeEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemAccessionDateTime, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemCollectionDateTime, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.JawComboBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemDentalJaw, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemDentalNumberOfTeeth, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemDentalTooth, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutViewCard1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lcgItemPathology, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lcgItemDental, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Item1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RequestOverrideCode.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RequestDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RequestDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RequestType.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RequestProviderType.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RequestProvider.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ReferralProviderType.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ReferralProvider.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ReferralOverrideCode.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ReferralPeriod.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ReferralDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ReferralDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ProviderPayee.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ProviderServicing.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PatientNameFirst.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PatientNameFamily.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PatientMedicareReference.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PatientMedicareNumber.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PatientGender.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PatientDvaNumber.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PatientDvaDisabilityInd.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PatientDvaDisability.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PatientDvaAdlTool.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PatientDvaAdlTransferMobilityInd.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PatientDvaAdlToiletingContinenceInd.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PatientDvaAdlPersonalHygeineInd.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PatientDvaAdlEatingInd.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PatientDvaAdlCognitiveBehavioralInd.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PatientDateOfBirth.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PatientDateOfBirth.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PatientAliasFamily.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PatientAliasFirst.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PatientAddressLocalityPostcode.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LocationType.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LocationName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FlagsHospitalInd.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FlagsCertifiedInd.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FlagsTimeOfLodgement.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FlagsDischargeDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FlagsDischargeDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FlagsAdmissionDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FlagsAdmissionDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FlagsDateOfLodgement.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FlagsDateOfLodgement.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FlagsServiceType.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FlagsAccountPaid.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ClaimantMedicareReferenceNo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ClaimantMedicareNumber.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ClaimantDateOfBirth.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ClaimantDateOfBirth.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ClaimantNameFamily.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ClaimantNameFirst.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ClaimantAccountBSB.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ClaimantAccountNumber.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ClaimantAccountName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ClaimantAddressLocalityPostcode.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ClaimantAddressLine2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ClaimantAddressLine1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ReferralPeriodType.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MedicareBase, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabbedControlGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lcgPatient, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lcgPatientAddress, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem46, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lcgPatientAlias, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem47, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem48, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lciPatientDateOfBirth, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lciPatientGender, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lciPatientMedicareNumber, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lciPatientMedicareReference, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lciPatientNameFamily, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lciPatientNameFirst, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem13, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lcgItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem19, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lcgDVA, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lcgPatientDva, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lcgPatientDvaAdl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem50, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem52, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem54, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem51, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem53, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem55, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem58, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem57, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem56, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem14, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lcgClaimant, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lcgClaimantAddress, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lcgClaimantBank, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lcgClaimantName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem24, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lciClaimant, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lcgFlags, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem13, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem14, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem15, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FlagsDischargeDateLayoutItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem17, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem16, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem18, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lcgLocation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem44, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem45, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lcgProvider, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem64, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem65, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lcgReferral, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem66, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem67, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem68, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem69, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem70, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem71, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lcgRequest, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem72, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem73, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem74, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem75, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem76, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem21, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem22, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem20, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SimpleLabelItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DxValidationProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem15, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LayoutControl1
        '
        Me.LayoutControl1.Controls.Add(Me.cboClaimant)
        Me.LayoutControl1.Controls.Add(Me.chkClaimant)
        Me.LayoutControl1.Controls.Add(Me.btnCancel)
        Me.LayoutControl1.Controls.Add(Me.btnOK)
        Me.LayoutControl1.Controls.Add(Me.ConfirmTextBox)
        Me.LayoutControl1.Controls.Add(Me.grdItems)
        Me.LayoutControl1.Controls.Add(Me.RequestOverrideCode)
        Me.LayoutControl1.Controls.Add(Me.RequestDate)
        Me.LayoutControl1.Controls.Add(Me.RequestType)
        Me.LayoutControl1.Controls.Add(Me.RequestProviderType)
        Me.LayoutControl1.Controls.Add(Me.RequestProvider)
        Me.LayoutControl1.Controls.Add(Me.ReferralProviderType)
        Me.LayoutControl1.Controls.Add(Me.ReferralProvider)
        Me.LayoutControl1.Controls.Add(Me.ReferralOverrideCode)
        Me.LayoutControl1.Controls.Add(Me.ReferralPeriod)
        Me.LayoutControl1.Controls.Add(Me.ReferralDate)
        Me.LayoutControl1.Controls.Add(Me.ProviderPayee)
        Me.LayoutControl1.Controls.Add(Me.ProviderServicing)
        Me.LayoutControl1.Controls.Add(Me.PatientNameFirst)
        Me.LayoutControl1.Controls.Add(Me.PatientNameFamily)
        Me.LayoutControl1.Controls.Add(Me.PatientMedicareReference)
        Me.LayoutControl1.Controls.Add(Me.PatientMedicareNumber)
        Me.LayoutControl1.Controls.Add(Me.PatientGender)
        Me.LayoutControl1.Controls.Add(Me.PatientDvaNumber)
        Me.LayoutControl1.Controls.Add(Me.PatientDvaDisabilityInd)
        Me.LayoutControl1.Controls.Add(Me.PatientDvaDisability)
        Me.LayoutControl1.Controls.Add(Me.PatientDvaAdlTool)
        Me.LayoutControl1.Controls.Add(Me.PatientDvaAdlTransferMobilityInd)
        Me.LayoutControl1.Controls.Add(Me.PatientDvaAdlToiletingContinenceInd)
        Me.LayoutControl1.Controls.Add(Me.PatientDvaAdlPersonalHygeineInd)
        Me.LayoutControl1.Controls.Add(Me.PatientDvaAdlEatingInd)
        Me.LayoutControl1.Controls.Add(Me.PatientDvaAdlCognitiveBehavioralInd)
        Me.LayoutControl1.Controls.Add(Me.PatientDateOfBirth)
        Me.LayoutControl1.Controls.Add(Me.PatientAliasFamily)
        Me.LayoutControl1.Controls.Add(Me.PatientAliasFirst)
        Me.LayoutControl1.Controls.Add(Me.PatientAddressLocalityPostcode)
        Me.LayoutControl1.Controls.Add(Me.LocationType)
        Me.LayoutControl1.Controls.Add(Me.LocationName)
        Me.LayoutControl1.Controls.Add(Me.FlagsHospitalInd)
        Me.LayoutControl1.Controls.Add(Me.FlagsCertifiedInd)
        Me.LayoutControl1.Controls.Add(Me.FlagsTimeOfLodgement)
        Me.LayoutControl1.Controls.Add(Me.FlagsDischargeDate)
        Me.LayoutControl1.Controls.Add(Me.FlagsAdmissionDate)
        Me.LayoutControl1.Controls.Add(Me.FlagsDateOfLodgement)
        Me.LayoutControl1.Controls.Add(Me.FlagsServiceType)
        Me.LayoutControl1.Controls.Add(Me.FlagsAccountPaid)
        Me.LayoutControl1.Controls.Add(Me.ClaimantMedicareReferenceNo)
        Me.LayoutControl1.Controls.Add(Me.ClaimantMedicareNumber)
        Me.LayoutControl1.Controls.Add(Me.ClaimantDateOfBirth)
        Me.LayoutControl1.Controls.Add(Me.ClaimantNameFamily)
        Me.LayoutControl1.Controls.Add(Me.ClaimantNameFirst)
        Me.LayoutControl1.Controls.Add(Me.ClaimantAccountBSB)
        Me.LayoutControl1.Controls.Add(Me.ClaimantAccountNumber)
        Me.LayoutControl1.Controls.Add(Me.ClaimantAccountName)
        Me.LayoutControl1.Controls.Add(Me.ClaimantAddressLocalityPostcode)
        Me.LayoutControl1.Controls.Add(Me.ClaimantAddressLine2)
        Me.LayoutControl1.Controls.Add(Me.ClaimantAddressLine1)
        Me.LayoutControl1.Controls.Add(Me.ReferralPeriodType)
        Me.LayoutControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControl1.Name = "LayoutControl1"
        Me.LayoutControl1.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = New System.Drawing.Rectangle(621, 305, 984, 690)
        Me.LayoutControl1.Root = Me.MedicareBase
        Me.LayoutControl1.Size = New System.Drawing.Size(589, 517)
        Me.LayoutControl1.TabIndex = 0
        Me.LayoutControl1.Text = "LayoutControl1"
        '
        'cboClaimant
        '
        Me.cboClaimant.Enabled = False
        Me.cboClaimant.Location = New System.Drawing.Point(409, 46)
        Me.cboClaimant.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.cboClaimant.Name = "cboClaimant"
        Me.cboClaimant.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboClaimant.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cboClaimant.Size = New System.Drawing.Size(156, 20)
        Me.cboClaimant.StyleController = Me.LayoutControl1
        Me.cboClaimant.TabIndex = 87
        '
        'chkClaimant
        '
        Me.chkClaimant.Location = New System.Drawing.Point(24, 46)
        Me.chkClaimant.Name = "chkClaimant"
        Me.chkClaimant.Properties.Caption = "Claimant is not the Patient (Enter Claimant details below)"
        Me.chkClaimant.Size = New System.Drawing.Size(320, 19)
        Me.chkClaimant.StyleController = Me.LayoutControl1
        Me.chkClaimant.TabIndex = 86
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(477, 448)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(100, 22)
        Me.btnCancel.StyleController = Me.LayoutControl1
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "Cancel"
        '
        'btnOK
        '
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Location = New System.Drawing.Point(280, 448)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(193, 22)
        Me.btnOK.StyleController = Me.LayoutControl1
        Me.btnOK.TabIndex = 1
        Me.btnOK.Text = "Lodge Claim"
        '
        'ConfirmTextBox
        '
        Me.ConfirmTextBox.Location = New System.Drawing.Point(12, 478)
        Me.ConfirmTextBox.Name = "ConfirmTextBox"
        Me.ConfirmTextBox.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ConfirmTextBox.Properties.Appearance.Options.UseFont = True
        Me.ConfirmTextBox.Properties.Appearance.Options.UseTextOptions = True
        Me.ConfirmTextBox.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.ConfirmTextBox.Size = New System.Drawing.Size(264, 22)
        Me.ConfirmTextBox.StyleController = Me.LayoutControl1
        Me.ConfirmTextBox.TabIndex = 0
        '
        'grdItems
        '
        Me.grdItems.DataSource = Me.ItemsBindingSource
        '
        '
        '
        Me.grdItems.EmbeddedNavigator.Buttons.Append.Visible = False
        Me.grdItems.EmbeddedNavigator.Buttons.Remove.Visible = False
        Me.grdItems.Location = New System.Drawing.Point(24, 46)
        Me.grdItems.MainView = Me.gvItems
        Me.grdItems.Name = "grdItems"
        Me.grdItems.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.StandardCheckEdit, Me.ItemNumberTextEdit, Me.ItemDateEdit, Me.ItemTimeEdit, Me.ItemServiceTextEdit, Me.AmountEdit, Me.RestrictiveOverrideComboBox, Me.ItemDistanceTextEdit, Me.ScpIDTextEdit, Me.DurationTextEdit, Me.EquipmentIdTextEdit, Me.FieldQuantityTextEdit, Me.LSPNumberTextEdit, Me.OpticalScriptComboBox, Me.SelfDeemedCodeComboBox, Me.StandardDateTimeEdit, Me.JawComboBox})
        Me.grdItems.Size = New System.Drawing.Size(541, 386)
        Me.grdItems.TabIndex = 81
        Me.grdItems.ToolTipController = Me.ToolTipController1
        Me.grdItems.UseEmbeddedNavigator = True
        Me.grdItems.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvItems})
        '
        'ItemsBindingSource
        '
        Me.ItemsBindingSource.DataMember = "items"
        Me.ItemsBindingSource.DataSource = Me.BindingSource1
        '
        'BindingSource1
        '
        Me.BindingSource1.DataSource = GetType(PelvaRio.MedicareBase)
        '
        'gvItems
        '
        Me.gvItems.CardCaptionFormat = "Item {0} of {1}"
        Me.gvItems.CardMinSize = New System.Drawing.Size(475, 409)
        Me.gvItems.Columns.AddRange(New DevExpress.XtraGrid.Columns.LayoutViewColumn() {Me.colItemNumber, Me.colItemDate, Me.colItemTime, Me.colServiceText, Me.colChargeAmount, Me.colPatientContributionAmount, Me.colAfterCareOverride, Me.colDuplicateServiceOverride, Me.colMultipleProcedureOverride, Me.colRestrictiveOverride, Me.colItemDistance, Me.colScpID, Me.colItemDuration, Me.colItemEquipmentId, Me.colFieldQuantity, Me.colLSPNumber, Me.colNumberOfPatients, Me.colOpticalScript, Me.colSelfDeemedCode, Me.colSecondDeviceIndicator, Me.colPathologyAccessionDateTime, Me.colPathologyCollectionDateTime, Me.colDentalJaw, Me.colNumberOfTeeth, Me.colTooth})
        Me.gvItems.GridControl = Me.grdItems
        Me.gvItems.Name = "gvItems"
        Me.gvItems.OptionsFilter.AllowColumnMRUFilterList = False
        Me.gvItems.OptionsFilter.AllowFilterEditor = False
        Me.gvItems.OptionsFilter.AllowFilterIncrementalSearch = False
        Me.gvItems.OptionsFilter.AllowMRUFilterList = False
        Me.gvItems.OptionsItemText.TextToControlDistance = 4
        Me.gvItems.OptionsView.ShowButtonMode = DevExpress.XtraGrid.Views.Base.ShowButtonModeEnum.ShowOnlyInEditor
        Me.gvItems.OptionsView.ShowCardExpandButton = False
        Me.gvItems.OptionsView.ShowHeaderPanel = False
        Me.gvItems.TemplateCard = Me.LayoutViewCard1
        '
        'colItemNumber
        '
        Me.colItemNumber.Caption = "Item Number"
        Me.colItemNumber.ColumnEdit = Me.ItemNumberTextEdit
        Me.colItemNumber.FieldName = "itemNumber"
        Me.colItemNumber.LayoutViewField = Me.ItemItemNumber
        Me.colItemNumber.Name = "colItemNumber"
        Me.colItemNumber.OptionsColumn.AllowIncrementalSearch = False
        Me.colItemNumber.OptionsField.SortFilterButtonShowMode = DevExpress.XtraGrid.Views.Layout.SortFilterButtonShowMode.Nowhere
        Me.colItemNumber.OptionsFilter.AllowAutoFilter = False
        Me.colItemNumber.OptionsFilter.AllowFilter = False
        '
        'ItemNumberTextEdit
        '
        Me.ItemNumberTextEdit.AutoHeight = False
        Me.ItemNumberTextEdit.MaxLength = 6
        Me.ItemNumberTextEdit.Name = "ItemNumberTextEdit"
        '
        'ItemItemNumber
        '
        Me.ItemItemNumber.EditorPreferredWidth = 83
        Me.ItemItemNumber.Location = New System.Drawing.Point(0, 0)
        Me.ItemItemNumber.Name = "ItemItemNumber"
        Me.ItemItemNumber.Size = New System.Drawing.Size(233, 26)
        Me.ItemItemNumber.TextSize = New System.Drawing.Size(140, 13)
        '
        'colItemDate
        '
        Me.colItemDate.Caption = "Date"
        Me.colItemDate.ColumnEdit = Me.ItemDateEdit
        Me.colItemDate.FieldName = "date"
        Me.colItemDate.LayoutViewField = Me.ItemItemDate
        Me.colItemDate.Name = "colItemDate"
        Me.colItemDate.OptionsColumn.AllowIncrementalSearch = False
        Me.colItemDate.OptionsField.SortFilterButtonShowMode = DevExpress.XtraGrid.Views.Layout.SortFilterButtonShowMode.Nowhere
        Me.colItemDate.OptionsFilter.AllowAutoFilter = False
        Me.colItemDate.OptionsFilter.AllowFilter = False
        '
        'ItemDateEdit
        '
        Me.ItemDateEdit.AutoHeight = False
        Me.ItemDateEdit.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.ItemDateEdit.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.ItemDateEdit.Name = "ItemDateEdit"
        '
        'ItemItemDate
        '
        Me.ItemItemDate.EditorPreferredWidth = 134
        Me.ItemItemDate.Location = New System.Drawing.Point(233, 0)
        Me.ItemItemDate.Name = "ItemItemDate"
        Me.ItemItemDate.OptionsToolTip.ToolTip = "The date the service was rendered to the patient or the patient was assessed."
        Me.ItemItemDate.OptionsToolTip.ToolTipIconType = DevExpress.Utils.ToolTipIconType.Hand
        Me.ItemItemDate.OptionsToolTip.ToolTipTitle = "Item Date"
        Me.ItemItemDate.Size = New System.Drawing.Size(172, 26)
        Me.ItemItemDate.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.AutoSize
        Me.ItemItemDate.TextSize = New System.Drawing.Size(27, 13)
        Me.ItemItemDate.TextToControlDistance = 5
        '
        'colItemTime
        '
        Me.colItemTime.Caption = "Time"
        Me.colItemTime.ColumnEdit = Me.ItemTimeEdit
        Me.colItemTime.FieldName = "time"
        Me.colItemTime.LayoutViewField = Me.ItemItemTime
        Me.colItemTime.Name = "colItemTime"
        Me.colItemTime.OptionsColumn.AllowIncrementalSearch = False
        Me.colItemTime.OptionsField.SortFilterButtonShowMode = DevExpress.XtraGrid.Views.Layout.SortFilterButtonShowMode.Nowhere
        Me.colItemTime.OptionsFilter.AllowAutoFilter = False
        Me.colItemTime.OptionsFilter.AllowFilter = False
        '
        'ItemTimeEdit
        '
        Me.ItemTimeEdit.AutoHeight = False
        Me.ItemTimeEdit.DisplayFormat.FormatString = "HH:mm"
        Me.ItemTimeEdit.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.ItemTimeEdit.Name = "ItemTimeEdit"
        InitializeItemColumns()
        InitializeEditors()
        InitializeLayoutGroups()
        InitializeFormLayout()
    End Sub

End Class
