Partial Class ClaimDetails
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeFormLayout()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ClaimDetails))
        Me.LayoutControlItem66.Location = New System.Drawing.Point(0, 24)
        Me.LayoutControlItem66.Name = "LayoutControlItem66"
        Me.LayoutControlItem66.Size = New System.Drawing.Size(271, 24)
        Me.LayoutControlItem66.Text = "Referral Date"
        Me.LayoutControlItem66.TextSize = New System.Drawing.Size(123, 13)
        Me.LayoutControlItem67.Control = Me.ReferralPeriodType
        Me.LayoutControlItem67.Location = New System.Drawing.Point(271, 24)
        Me.LayoutControlItem67.Name = "LayoutControlItem67"
        Me.LayoutControlItem67.Size = New System.Drawing.Size(274, 24)
        Me.LayoutControlItem67.Text = "Period Type"
        Me.LayoutControlItem67.TextSize = New System.Drawing.Size(123, 13)
        Me.LayoutControlItem68.Control = Me.ReferralPeriod
        Me.LayoutControlItem68.Location = New System.Drawing.Point(271, 48)
        Me.LayoutControlItem68.Name = "LayoutControlItem68"
        Me.LayoutControlItem68.Size = New System.Drawing.Size(274, 342)
        Me.LayoutControlItem68.Text = "Period"
        Me.LayoutControlItem68.TextSize = New System.Drawing.Size(123, 13)
        Me.LayoutControlItem69.Control = Me.ReferralOverrideCode
        Me.LayoutControlItem69.Location = New System.Drawing.Point(0, 48)
        Me.LayoutControlItem69.Name = "LayoutControlItem69"
        Me.LayoutControlItem69.Size = New System.Drawing.Size(271, 342)
        Me.LayoutControlItem69.Text = "Override Code"
        Me.LayoutControlItem69.TextSize = New System.Drawing.Size(123, 13)
        Me.LayoutControlItem70.Control = Me.ReferralProvider
        Me.LayoutControlItem70.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem70.Name = "LayoutControlItem70"
        Me.LayoutControlItem70.Size = New System.Drawing.Size(271, 24)
        Me.LayoutControlItem70.Text = "Referral Provider Number"
        Me.LayoutControlItem70.TextSize = New System.Drawing.Size(123, 13)
        Me.LayoutControlItem71.Control = Me.ReferralProviderType
        Me.LayoutControlItem71.Location = New System.Drawing.Point(271, 0)
        Me.LayoutControlItem71.Name = "LayoutControlItem71"
        Me.LayoutControlItem71.Size = New System.Drawing.Size(274, 24)
        Me.LayoutControlItem71.Text = "Referral Provider Type"
        Me.LayoutControlItem71.TextSize = New System.Drawing.Size(123, 13)
        Me.lcgRequest.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem72, Me.LayoutControlItem73, Me.LayoutControlItem74, Me.LayoutControlItem75, Me.LayoutControlItem76})
        Me.lcgRequest.Location = New System.Drawing.Point(0, 0)
        Me.lcgRequest.Name = "lcgRequest"
        Me.lcgRequest.Size = New System.Drawing.Size(545, 390)
        Me.lcgRequest.Text = "Request"
        Me.LayoutControlItem72.Control = Me.RequestProvider
        Me.LayoutControlItem72.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem72.Name = "LayoutControlItem72"
        Me.LayoutControlItem72.Size = New System.Drawing.Size(271, 24)
        Me.LayoutControlItem72.Text = "Request Provider Number"
        Me.LayoutControlItem72.TextSize = New System.Drawing.Size(123, 13)
        Me.LayoutControlItem73.Control = Me.RequestProviderType
        Me.LayoutControlItem73.Location = New System.Drawing.Point(271, 0)
        Me.LayoutControlItem73.Name = "LayoutControlItem73"
        Me.LayoutControlItem73.Size = New System.Drawing.Size(274, 24)
        Me.LayoutControlItem73.Text = "Request Provider Type"
        Me.LayoutControlItem73.TextSize = New System.Drawing.Size(123, 13)
        Me.LayoutControlItem74.Control = Me.RequestType
        Me.LayoutControlItem74.Location = New System.Drawing.Point(271, 24)
        Me.LayoutControlItem74.Name = "LayoutControlItem74"
        Me.LayoutControlItem74.Size = New System.Drawing.Size(274, 366)
        Me.LayoutControlItem74.Text = "Request Type"
        Me.LayoutControlItem74.TextSize = New System.Drawing.Size(123, 13)
        Me.LayoutControlItem75.Control = Me.RequestDate
        Me.LayoutControlItem75.Location = New System.Drawing.Point(0, 24)
        Me.LayoutControlItem75.Name = "LayoutControlItem75"
        Me.LayoutControlItem75.Size = New System.Drawing.Size(271, 24)
        Me.LayoutControlItem75.Text = "Request Date"
        Me.LayoutControlItem75.TextSize = New System.Drawing.Size(123, 13)
        Me.LayoutControlItem76.Control = Me.RequestOverrideCode
        Me.LayoutControlItem76.Location = New System.Drawing.Point(0, 48)
        Me.LayoutControlItem76.Name = "LayoutControlItem76"
        Me.LayoutControlItem76.Size = New System.Drawing.Size(271, 342)
        Me.LayoutControlItem76.Text = "Request Override Code"
        Me.LayoutControlItem76.TextSize = New System.Drawing.Size(123, 13)
        Me.LayoutControlItem21.Control = Me.btnOK
        Me.LayoutControlItem21.Location = New System.Drawing.Point(268, 436)
        Me.LayoutControlItem21.Name = "LayoutControlItem21"
        Me.LayoutControlItem21.Size = New System.Drawing.Size(197, 61)
        Me.LayoutControlItem21.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem21.TextVisible = False
        Me.LayoutControlItem22.Control = Me.btnCancel
        Me.LayoutControlItem22.Location = New System.Drawing.Point(465, 436)
        Me.LayoutControlItem22.Name = "LayoutControlItem22"
        Me.LayoutControlItem22.Size = New System.Drawing.Size(104, 61)
        Me.LayoutControlItem22.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem22.TextVisible = False
        Me.LayoutControlItem20.Control = Me.ConfirmTextBox
        Me.LayoutControlItem20.Location = New System.Drawing.Point(0, 466)
        Me.LayoutControlItem20.MaxSize = New System.Drawing.Size(0, 24)
        Me.LayoutControlItem20.MinSize = New System.Drawing.Size(54, 24)
        Me.LayoutControlItem20.Name = "LayoutControlItem20"
        Me.LayoutControlItem20.Size = New System.Drawing.Size(268, 31)
        Me.LayoutControlItem20.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem20.TextLocation = DevExpress.Utils.Locations.Left
        Me.LayoutControlItem20.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem20.TextVisible = False
        Me.SimpleLabelItem1.AllowHotTrack = False
        Me.SimpleLabelItem1.AllowHtmlStringInCaption = True
        Me.SimpleLabelItem1.AppearanceItemCaption.Options.UseTextOptions = True
        Me.SimpleLabelItem1.AppearanceItemCaption.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.SimpleLabelItem1.AppearanceItemCaption.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.SimpleLabelItem1.CustomizationFormText = "CONFIRM Text Box"
        Me.SimpleLabelItem1.Location = New System.Drawing.Point(0, 436)
        Me.SimpleLabelItem1.Name = "SimpleLabelItem1"
        Me.SimpleLabelItem1.Size = New System.Drawing.Size(268, 30)
        Me.SimpleLabelItem1.StartNewLine = True
        Me.SimpleLabelItem1.Text = "By typing the word ""CONFIRM"" below, you are<br>signifying that the information on" & _
    " this claim is correct."
        Me.SimpleLabelItem1.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.AutoSize
        Me.SimpleLabelItem1.TextSize = New System.Drawing.Size(256, 26)
        Me.EmptySpaceItem15.AllowHotTrack = False
        Me.EmptySpaceItem15.CustomizationFormText = "EmptySpaceItem3"
        Me.EmptySpaceItem15.Location = New System.Drawing.Point(0, 588)
        Me.EmptySpaceItem15.Name = "EmptySpaceItem15"
        Me.EmptySpaceItem15.Size = New System.Drawing.Size(759, 22)
        Me.EmptySpaceItem15.Text = "EmptySpaceItem3"
        Me.EmptySpaceItem15.TextSize = New System.Drawing.Size(0, 0)
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(589, 517)
        Me.Controls.Add(Me.LayoutControl1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "ClaimDetails"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl1.ResumeLayout(False)
        CType(Me.cboClaimant.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkClaimant.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ConfirmTextBox.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdItems, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemsBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BindingSource1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvItems, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemNumberTextEdit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemItemNumber, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemDateEdit.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemDateEdit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemItemDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemTimeEdit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemItemTime, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemServiceTextEdit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemServiceText, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AmountEdit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemChargeAmount, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemPatientContributionAmount, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StandardCheckEdit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemAfterCareOverride, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemDuplicateServiceOverride, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemMultipleProcedureOverride, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RestrictiveOverrideComboBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemRestrictiveOverride, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemDistanceTextEdit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemDistance, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ScpIDTextEdit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemScpId, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DurationTextEdit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemDuration, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EquipmentIdTextEdit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemEquipmentId, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FieldQuantityTextEdit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemFieldQuantity, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LSPNumberTextEdit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemLSPNumber, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemNumberOfPatients, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.OpticalScriptComboBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemOpticalScript, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SelfDeemedCodeComboBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemSelfDeemedCode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemSecondDeviceInd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StandardDateTimeEdit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemAccessionDateTime, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemCollectionDateTime, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.JawComboBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemDentalJaw, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemDentalNumberOfTeeth, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemDentalTooth, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutViewCard1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lcgItemPathology, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lcgItemDental, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Item1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RequestOverrideCode.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RequestDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RequestDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RequestType.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RequestProviderType.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RequestProvider.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ReferralProviderType.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ReferralProvider.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ReferralOverrideCode.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ReferralPeriod.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ReferralDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ReferralDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ProviderPayee.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ProviderServicing.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PatientNameFirst.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PatientNameFamily.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PatientMedicareReference.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PatientMedicareNumber.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PatientGender.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PatientDvaNumber.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PatientDvaDisabilityInd.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PatientDvaDisability.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PatientDvaAdlTool.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PatientDvaAdlTransferMobilityInd.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PatientDvaAdlToiletingContinenceInd.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PatientDvaAdlPersonalHygeineInd.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PatientDvaAdlEatingInd.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PatientDvaAdlCognitiveBehavioralInd.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PatientDateOfBirth.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PatientDateOfBirth.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PatientAliasFamily.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PatientAliasFirst.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PatientAddressLocalityPostcode.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LocationType.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LocationName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FlagsHospitalInd.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FlagsCertifiedInd.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FlagsTimeOfLodgement.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FlagsDischargeDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FlagsDischargeDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FlagsAdmissionDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FlagsAdmissionDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FlagsDateOfLodgement.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FlagsDateOfLodgement.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FlagsServiceType.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FlagsAccountPaid.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ClaimantMedicareReferenceNo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ClaimantMedicareNumber.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ClaimantDateOfBirth.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ClaimantDateOfBirth.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ClaimantNameFamily.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ClaimantNameFirst.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ClaimantAccountBSB.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ClaimantAccountNumber.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ClaimantAccountName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ClaimantAddressLocalityPostcode.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ClaimantAddressLine2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ClaimantAddressLine1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ReferralPeriodType.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MedicareBase, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TabbedControlGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lcgPatient, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lcgPatientAddress, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem46, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lcgPatientAlias, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem47, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem48, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lciPatientDateOfBirth, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lciPatientGender, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lciPatientMedicareNumber, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lciPatientMedicareReference, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lciPatientNameFamily, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lciPatientNameFirst, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem13, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lcgItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem19, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lcgDVA, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lcgPatientDva, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lcgPatientDvaAdl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem50, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem52, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem54, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem51, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem53, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem55, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem58, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem57, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem56, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem14, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lcgClaimant, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lcgClaimantAddress, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lcgClaimantBank, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lcgClaimantName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem24, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lciClaimant, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lcgFlags, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem13, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem14, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem15, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FlagsDischargeDateLayoutItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem17, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem16, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem18, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lcgLocation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem44, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem45, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lcgProvider, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem64, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem65, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lcgReferral, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem66, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem67, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem68, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem69, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem70, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem71, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lcgRequest, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem72, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem73, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem74, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem75, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem76, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem21, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem22, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem20, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SimpleLabelItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DxValidationProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem15, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
