Partial Class ClaimDetails
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeItemColumns()
        Dim SuperToolTip1 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem1 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem1 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip2 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem2 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem2 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip3 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem3 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem3 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip4 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem4 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem4 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip5 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem5 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem5 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip6 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem6 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem6 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip7 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem7 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem7 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip8 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem8 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem8 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        '
        'ItemItemTime
        '
        Me.ItemItemTime.EditorPreferredWidth = 126
        DirectCast(Me.ItemItemTime, DevExpress.XtraLayout.BaseLayoutItem).Location = New System.Drawing.Point(405, 0)
        DirectCast(Me.ItemItemTime, DevExpress.XtraLayout.BaseLayoutItem).Name = "ItemItemTime"
        DirectCast(Me.ItemItemTime, DevExpress.XtraLayout.BaseLayoutItem).OptionsToolTip.ToolTip = "The time the service(s) was rendered."
        DirectCast(Me.ItemItemTime, DevExpress.XtraLayout.BaseLayoutItem).OptionsToolTip.ToolTipIconType = DevExpress.Utils.ToolTipIconType.Hand
        DirectCast(Me.ItemItemTime, DevExpress.XtraLayout.BaseLayoutItem).OptionsToolTip.ToolTipTitle = "Item Time"
        DirectCast(Me.ItemItemTime, DevExpress.XtraLayout.BaseLayoutItem).Size = New System.Drawing.Size(163, 26)
        DirectCast(Me.ItemItemTime, DevExpress.XtraLayout.LayoutControlItem).TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.CustomSize
        DirectCast(Me.ItemItemTime, DevExpress.XtraLayout.BaseLayoutItem).TextSize = New System.Drawing.Size(26, 13)
        DirectCast(Me.ItemItemTime, DevExpress.XtraLayout.BaseLayoutItem).TextToControlDistance = 5
        '
        'colServiceText
        '
        Me.colServiceText.Caption = "Service Text"
        Me.colServiceText.ColumnEdit = Me.ItemServiceTextEdit
        Me.colServiceText.FieldName = "serviceText"
        Me.colServiceText.LayoutViewField = Me.ItemServiceText
        Me.colServiceText.Name = "colServiceText"
        Me.colServiceText.OptionsColumn.AllowIncrementalSearch = False
        Me.colServiceText.OptionsField.SortFilterButtonShowMode = DevExpress.XtraGrid.Views.Layout.SortFilterButtonShowMode.Nowhere
        Me.colServiceText.OptionsFilter.AllowAutoFilter = False
        Me.colServiceText.OptionsFilter.AllowFilter = False
        '
        'ItemServiceTextEdit
        '
        Me.ItemServiceTextEdit.AutoHeight = False
        Me.ItemServiceTextEdit.MaxLength = 500
        Me.ItemServiceTextEdit.Name = "ItemServiceTextEdit"
        '
        'ItemServiceText
        '
        Me.ItemServiceText.EditorPreferredWidth = 418
        DirectCast(Me.ItemServiceText, DevExpress.XtraLayout.BaseLayoutItem).Location = New System.Drawing.Point(0, 26)
        DirectCast(Me.ItemServiceText, DevExpress.XtraLayout.BaseLayoutItem).Name = "ItemServiceText"
        DirectCast(Me.ItemServiceText, DevExpress.XtraLayout.BaseLayoutItem).Size = New System.Drawing.Size(568, 26)
        DirectCast(Me.ItemServiceText, DevExpress.XtraLayout.BaseLayoutItem).TextSize = New System.Drawing.Size(140, 13)
        '
        'colChargeAmount
        '
        Me.colChargeAmount.Caption = "Charge Amount"
        Me.colChargeAmount.ColumnEdit = Me.AmountEdit
        Me.colChargeAmount.FieldName = "chargeAmount"
        Me.colChargeAmount.LayoutViewField = Me.ItemChargeAmount
        Me.colChargeAmount.Name = "colChargeAmount"
        Me.colChargeAmount.OptionsColumn.AllowIncrementalSearch = False
        Me.colChargeAmount.OptionsField.SortFilterButtonShowMode = DevExpress.XtraGrid.Views.Layout.SortFilterButtonShowMode.Nowhere
        Me.colChargeAmount.OptionsFilter.AllowAutoFilter = False
        Me.colChargeAmount.OptionsFilter.AllowFilter = False
        '
        'AmountEdit
        '
        Me.AmountEdit.AutoHeight = False
        Me.AmountEdit.Mask.BeepOnError = True
        Me.AmountEdit.Mask.EditMask = "c"
        Me.AmountEdit.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.AmountEdit.Name = "AmountEdit"
        '
        'ItemChargeAmount
        '
        Me.ItemChargeAmount.EditorPreferredWidth = 159
        DirectCast(Me.ItemChargeAmount, DevExpress.XtraLayout.BaseLayoutItem).Location = New System.Drawing.Point(0, 52)
        DirectCast(Me.ItemChargeAmount, DevExpress.XtraLayout.BaseLayoutItem).Name = "ItemChargeAmount"
        DirectCast(Me.ItemChargeAmount, DevExpress.XtraLayout.BaseLayoutItem).Size = New System.Drawing.Size(309, 26)
        DirectCast(Me.ItemChargeAmount, DevExpress.XtraLayout.BaseLayoutItem).TextSize = New System.Drawing.Size(140, 13)
        '
        'colPatientContributionAmount
        '
        Me.colPatientContributionAmount.Caption = "Patient Contribution Amount"
        Me.colPatientContributionAmount.ColumnEdit = Me.AmountEdit
        Me.colPatientContributionAmount.FieldName = "patientContributionAmount"
        Me.colPatientContributionAmount.LayoutViewField = Me.ItemPatientContributionAmount
        Me.colPatientContributionAmount.Name = "colPatientContributionAmount"
        Me.colPatientContributionAmount.OptionsColumn.AllowIncrementalSearch = False
        Me.colPatientContributionAmount.OptionsField.SortFilterButtonShowMode = DevExpress.XtraGrid.Views.Layout.SortFilterButtonShowMode.Nowhere
        Me.colPatientContributionAmount.OptionsFilter.AllowAutoFilter = False
        Me.colPatientContributionAmount.OptionsFilter.AllowFilter = False
        '
        'ItemPatientContributionAmount
        '
        Me.ItemPatientContributionAmount.EditorPreferredWidth = 109
        DirectCast(Me.ItemPatientContributionAmount, DevExpress.XtraLayout.BaseLayoutItem).Location = New System.Drawing.Point(309, 52)
        DirectCast(Me.ItemPatientContributionAmount, DevExpress.XtraLayout.BaseLayoutItem).Name = "ItemPatientContributionAmount"
        DirectCast(Me.ItemPatientContributionAmount, DevExpress.XtraLayout.BaseLayoutItem).Size = New System.Drawing.Size(259, 26)
        DirectCast(Me.ItemPatientContributionAmount, DevExpress.XtraLayout.BaseLayoutItem).TextSize = New System.Drawing.Size(140, 13)
        '
        'colAfterCareOverride
        '
        Me.colAfterCareOverride.Caption = "After Care Override"
        Me.colAfterCareOverride.ColumnEdit = Me.StandardCheckEdit
        Me.colAfterCareOverride.FieldName = "afterCareOverride"
        Me.colAfterCareOverride.LayoutViewField = Me.ItemAfterCareOverride
        Me.colAfterCareOverride.Name = "colAfterCareOverride"
        Me.colAfterCareOverride.OptionsColumn.AllowIncrementalSearch = False
        Me.colAfterCareOverride.OptionsField.SortFilterButtonShowMode = DevExpress.XtraGrid.Views.Layout.SortFilterButtonShowMode.Nowhere
        Me.colAfterCareOverride.OptionsFilter.AllowAutoFilter = False
        Me.colAfterCareOverride.OptionsFilter.AllowFilter = False
        '
        'StandardCheckEdit
        '
        Me.StandardCheckEdit.AutoHeight = False
        Me.StandardCheckEdit.Name = "StandardCheckEdit"
        '
        'ItemAfterCareOverride
        '
        Me.ItemAfterCareOverride.EditorPreferredWidth = 40
        DirectCast(Me.ItemAfterCareOverride, DevExpress.XtraLayout.BaseLayoutItem).Location = New System.Drawing.Point(0, 104)
        DirectCast(Me.ItemAfterCareOverride, DevExpress.XtraLayout.BaseLayoutItem).Name = "ItemAfterCareOverride"
        DirectCast(Me.ItemAfterCareOverride, DevExpress.XtraLayout.BaseLayoutItem).Size = New System.Drawing.Size(151, 25)
        DirectCast(Me.ItemAfterCareOverride, DevExpress.XtraLayout.LayoutControlItem).TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.CustomSize
        DirectCast(Me.ItemAfterCareOverride, DevExpress.XtraLayout.BaseLayoutItem).TextSize = New System.Drawing.Size(100, 13)
        DirectCast(Me.ItemAfterCareOverride, DevExpress.XtraLayout.BaseLayoutItem).TextToControlDistance = 5
        '
        'colDuplicateServiceOverride
        '
        Me.colDuplicateServiceOverride.Caption = "Duplicate Service Override"
        Me.colDuplicateServiceOverride.ColumnEdit = Me.StandardCheckEdit
        Me.colDuplicateServiceOverride.FieldName = "duplicateServiceOverride"
        Me.colDuplicateServiceOverride.LayoutViewField = Me.ItemDuplicateServiceOverride
        Me.colDuplicateServiceOverride.Name = "colDuplicateServiceOverride"
        Me.colDuplicateServiceOverride.OptionsColumn.AllowIncrementalSearch = False
        Me.colDuplicateServiceOverride.OptionsField.SortFilterButtonShowMode = DevExpress.XtraGrid.Views.Layout.SortFilterButtonShowMode.Nowhere
        Me.colDuplicateServiceOverride.OptionsFilter.AllowAutoFilter = False
        Me.colDuplicateServiceOverride.OptionsFilter.AllowFilter = False
        '
        'ItemDuplicateServiceOverride
        '
        Me.ItemDuplicateServiceOverride.EditorPreferredWidth = 22
        DirectCast(Me.ItemDuplicateServiceOverride, DevExpress.XtraLayout.BaseLayoutItem).Location = New System.Drawing.Point(151, 104)
        DirectCast(Me.ItemDuplicateServiceOverride, DevExpress.XtraLayout.BaseLayoutItem).Name = "ItemDuplicateServiceOverride"
        DirectCast(Me.ItemDuplicateServiceOverride, DevExpress.XtraLayout.BaseLayoutItem).Size = New System.Drawing.Size(164, 25)
        DirectCast(Me.ItemDuplicateServiceOverride, DevExpress.XtraLayout.LayoutControlItem).TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.CustomSize
        DirectCast(Me.ItemDuplicateServiceOverride, DevExpress.XtraLayout.BaseLayoutItem).TextSize = New System.Drawing.Size(131, 13)
        DirectCast(Me.ItemDuplicateServiceOverride, DevExpress.XtraLayout.BaseLayoutItem).TextToControlDistance = 5
        '
        'colMultipleProcedureOverride
        '
        Me.colMultipleProcedureOverride.Caption = "Multiple Procedure Override"
        Me.colMultipleProcedureOverride.ColumnEdit = Me.StandardCheckEdit
        Me.colMultipleProcedureOverride.FieldName = "multipleProcedureOverride"
        Me.colMultipleProcedureOverride.LayoutViewField = Me.ItemMultipleProcedureOverride
        Me.colMultipleProcedureOverride.Name = "colMultipleProcedureOverride"
        Me.colMultipleProcedureOverride.OptionsColumn.AllowIncrementalSearch = False
        Me.colMultipleProcedureOverride.OptionsField.SortFilterButtonShowMode = DevExpress.XtraGrid.Views.Layout.SortFilterButtonShowMode.Nowhere
        Me.colMultipleProcedureOverride.OptionsFilter.AllowAutoFilter = False
        Me.colMultipleProcedureOverride.OptionsFilter.AllowFilter = False
        '
        'ItemMultipleProcedureOverride
        '
        Me.ItemMultipleProcedureOverride.EditorPreferredWidth = 105
        DirectCast(Me.ItemMultipleProcedureOverride, DevExpress.XtraLayout.BaseLayoutItem).Location = New System.Drawing.Point(315, 104)
        DirectCast(Me.ItemMultipleProcedureOverride, DevExpress.XtraLayout.BaseLayoutItem).Name = "ItemMultipleProcedureOverride"
        DirectCast(Me.ItemMultipleProcedureOverride, DevExpress.XtraLayout.BaseLayoutItem).Size = New System.Drawing.Size(253, 25)
        DirectCast(Me.ItemMultipleProcedureOverride, DevExpress.XtraLayout.LayoutControlItem).TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.CustomSize
        DirectCast(Me.ItemMultipleProcedureOverride, DevExpress.XtraLayout.BaseLayoutItem).TextSize = New System.Drawing.Size(137, 13)
        DirectCast(Me.ItemMultipleProcedureOverride, DevExpress.XtraLayout.BaseLayoutItem).TextToControlDistance = 5
        '
        'colRestrictiveOverride
        '
        Me.colRestrictiveOverride.Caption = "Restrictive Override"
        Me.colRestrictiveOverride.ColumnEdit = Me.RestrictiveOverrideComboBox
        Me.colRestrictiveOverride.FieldName = "restrictiveOverride"
        Me.colRestrictiveOverride.LayoutViewField = Me.ItemRestrictiveOverride
        Me.colRestrictiveOverride.Name = "colRestrictiveOverride"
        Me.colRestrictiveOverride.OptionsColumn.AllowIncrementalSearch = False
        Me.colRestrictiveOverride.OptionsField.SortFilterButtonShowMode = DevExpress.XtraGrid.Views.Layout.SortFilterButtonShowMode.Nowhere
        Me.colRestrictiveOverride.OptionsFilter.AllowAutoFilter = False
        Me.colRestrictiveOverride.OptionsFilter.AllowFilter = False
        '
        'RestrictiveOverrideComboBox
        '
        Me.RestrictiveOverrideComboBox.AutoHeight = False
        Me.RestrictiveOverrideComboBox.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.RestrictiveOverrideComboBox.Items.AddRange(New Object() {"", "SP: Separate Sites", "NR: Not Related ( Care Plans )", "NC: Not for Comparison"})
        Me.RestrictiveOverrideComboBox.Name = "RestrictiveOverrideComboBox"
        '
        'ItemRestrictiveOverride
        '
        Me.ItemRestrictiveOverride.EditorPreferredWidth = 109
        DirectCast(Me.ItemRestrictiveOverride, DevExpress.XtraLayout.BaseLayoutItem).Location = New System.Drawing.Point(309, 78)
        DirectCast(Me.ItemRestrictiveOverride, DevExpress.XtraLayout.BaseLayoutItem).Name = "ItemRestrictiveOverride"
        DirectCast(Me.ItemRestrictiveOverride, DevExpress.XtraLayout.BaseLayoutItem).Size = New System.Drawing.Size(259, 26)
        DirectCast(Me.ItemRestrictiveOverride, DevExpress.XtraLayout.BaseLayoutItem).TextSize = New System.Drawing.Size(140, 13)
        '
        'colItemDistance
        '
        Me.colItemDistance.Caption = "Distance"
        Me.colItemDistance.ColumnEdit = Me.ItemDistanceTextEdit
        Me.colItemDistance.FieldName = "distance"
        Me.colItemDistance.LayoutViewField = Me.ItemDistance
        Me.colItemDistance.Name = "colItemDistance"
        Me.colItemDistance.OptionsColumn.AllowIncrementalSearch = False
        Me.colItemDistance.OptionsField.SortFilterButtonShowMode = DevExpress.XtraGrid.Views.Layout.SortFilterButtonShowMode.Nowhere
        Me.colItemDistance.OptionsFilter.AllowAutoFilter = False
        Me.colItemDistance.OptionsFilter.AllowFilter = False
        '
        'ItemDistanceTextEdit
        '
        Me.ItemDistanceTextEdit.AutoHeight = False
        Me.ItemDistanceTextEdit.Name = "ItemDistanceTextEdit"
        '
        'ItemDistance
        '
        Me.ItemDistance.EditorPreferredWidth = 134
        DirectCast(Me.ItemDistance, DevExpress.XtraLayout.BaseLayoutItem).Location = New System.Drawing.Point(0, 129)
        DirectCast(Me.ItemDistance, DevExpress.XtraLayout.BaseLayoutItem).Name = "ItemDistance"
        DirectCast(Me.ItemDistance, DevExpress.XtraLayout.BaseLayoutItem).OptionsToolTip.ToolTip = "Is this the correct item? Please ensure you are entering this in the item where Ite" &
    "m Number = KM."
        DirectCast(Me.ItemDistance, DevExpress.XtraLayout.BaseLayoutItem).Size = New System.Drawing.Size(284, 26)
        DirectCast(Me.ItemDistance, DevExpress.XtraLayout.BaseLayoutItem).TextSize = New System.Drawing.Size(140, 13)
        '
        'colScpID
        '
        Me.colScpID.Caption = "SCP ID"
        Me.colScpID.ColumnEdit = Me.ScpIDTextEdit
        Me.colScpID.FieldName = "SCPId"
        Me.colScpID.LayoutViewField = Me.ItemScpId
        Me.colScpID.Name = "colScpID"
        Me.colScpID.OptionsColumn.AllowIncrementalSearch = False
        Me.colScpID.OptionsField.SortFilterButtonShowMode = DevExpress.XtraGrid.Views.Layout.SortFilterButtonShowMode.Nowhere
        Me.colScpID.OptionsFilter.AllowAutoFilter = False
        Me.colScpID.OptionsFilter.AllowFilter = False
        '
        'ScpIDTextEdit
        '
        Me.ScpIDTextEdit.AutoHeight = False
        Me.ScpIDTextEdit.Name = "ScpIDTextEdit"
        '
        'ItemScpId
        '
        Me.ItemScpId.EditorPreferredWidth = 159
        DirectCast(Me.ItemScpId, DevExpress.XtraLayout.BaseLayoutItem).Location = New System.Drawing.Point(0, 78)
        DirectCast(Me.ItemScpId, DevExpress.XtraLayout.BaseLayoutItem).Name = "ItemScpId"
        DirectCast(Me.ItemScpId, DevExpress.XtraLayout.BaseLayoutItem).Size = New System.Drawing.Size(309, 26)
        DirectCast(Me.ItemScpId, DevExpress.XtraLayout.BaseLayoutItem).TextSize = New System.Drawing.Size(140, 13)
        '
        'colItemDuration
        '
        Me.colItemDuration.Caption = "Duration"
        Me.colItemDuration.ColumnEdit = Me.DurationTextEdit
        Me.colItemDuration.FieldName = "duration"
        Me.colItemDuration.LayoutViewField = Me.ItemDuration
        Me.colItemDuration.Name = "colItemDuration"
        Me.colItemDuration.OptionsColumn.AllowIncrementalSearch = False
        Me.colItemDuration.OptionsField.SortFilterButtonShowMode = DevExpress.XtraGrid.Views.Layout.SortFilterButtonShowMode.Nowhere
        Me.colItemDuration.OptionsFilter.AllowAutoFilter = False
        Me.colItemDuration.OptionsFilter.AllowFilter = False
        '
        'DurationTextEdit
        '
        Me.DurationTextEdit.AutoHeight = False
        Me.DurationTextEdit.Name = "DurationTextEdit"
        '
        'ItemDuration
        '
        Me.ItemDuration.EditorPreferredWidth = 134
        DirectCast(Me.ItemDuration, DevExpress.XtraLayout.BaseLayoutItem).Location = New System.Drawing.Point(284, 129)
        DirectCast(Me.ItemDuration, DevExpress.XtraLayout.BaseLayoutItem).Name = "ItemDuration"
        DirectCast(Me.ItemDuration, DevExpress.XtraLayout.BaseLayoutItem).Size = New System.Drawing.Size(284, 26)
        DirectCast(Me.ItemDuration, DevExpress.XtraLayout.BaseLayoutItem).TextSize = New System.Drawing.Size(140, 13)
        '
        'colItemEquipmentId
        '
        Me.colItemEquipmentId.Caption = "Equipment Id"
        Me.colItemEquipmentId.ColumnEdit = Me.EquipmentIdTextEdit
        Me.colItemEquipmentId.FieldName = "equipmentId"
        Me.colItemEquipmentId.LayoutViewField = Me.ItemEquipmentId
        Me.colItemEquipmentId.Name = "colItemEquipmentId"
        Me.colItemEquipmentId.OptionsColumn.AllowIncrementalSearch = False
        Me.colItemEquipmentId.OptionsField.SortFilterButtonShowMode = DevExpress.XtraGrid.Views.Layout.SortFilterButtonShowMode.Nowhere
        Me.colItemEquipmentId.OptionsFilter.AllowAutoFilter = False
        Me.colItemEquipmentId.OptionsFilter.AllowFilter = False
        '
        'EquipmentIdTextEdit
        '
        Me.EquipmentIdTextEdit.AutoHeight = False
        Me.EquipmentIdTextEdit.Name = "EquipmentIdTextEdit"
        '
        'ItemEquipmentId
        '
        Me.ItemEquipmentId.EditorPreferredWidth = 134
        DirectCast(Me.ItemEquipmentId, DevExpress.XtraLayout.BaseLayoutItem).Location = New System.Drawing.Point(0, 155)
        DirectCast(Me.ItemEquipmentId, DevExpress.XtraLayout.BaseLayoutItem).Name = "ItemEquipmentId"
        DirectCast(Me.ItemEquipmentId, DevExpress.XtraLayout.BaseLayoutItem).Size = New System.Drawing.Size(284, 26)
        DirectCast(Me.ItemEquipmentId, DevExpress.XtraLayout.BaseLayoutItem).TextSize = New System.Drawing.Size(140, 13)
        '
        'colFieldQuantity
        '
        Me.colFieldQuantity.Caption = "Field Quantity"
        Me.colFieldQuantity.ColumnEdit = Me.FieldQuantityTextEdit
        Me.colFieldQuantity.FieldName = "fieldQuantity"
        Me.colFieldQuantity.LayoutViewField = Me.ItemFieldQuantity
        Me.colFieldQuantity.Name = "colFieldQuantity"
        Me.colFieldQuantity.OptionsColumn.AllowIncrementalSearch = False
        Me.colFieldQuantity.OptionsField.SortFilterButtonShowMode = DevExpress.XtraGrid.Views.Layout.SortFilterButtonShowMode.Nowhere
        Me.colFieldQuantity.OptionsFilter.AllowAutoFilter = False
        Me.colFieldQuantity.OptionsFilter.AllowFilter = False
        '
        'FieldQuantityTextEdit
        '
        Me.FieldQuantityTextEdit.AutoHeight = False
        Me.FieldQuantityTextEdit.Name = "FieldQuantityTextEdit"
        '
        'ItemFieldQuantity
        '
        Me.ItemFieldQuantity.EditorPreferredWidth = 134
        DirectCast(Me.ItemFieldQuantity, DevExpress.XtraLayout.BaseLayoutItem).Location = New System.Drawing.Point(284, 155)
        DirectCast(Me.ItemFieldQuantity, DevExpress.XtraLayout.BaseLayoutItem).Name = "ItemFieldQuantity"
        DirectCast(Me.ItemFieldQuantity, DevExpress.XtraLayout.BaseLayoutItem).Size = New System.Drawing.Size(284, 26)
        DirectCast(Me.ItemFieldQuantity, DevExpress.XtraLayout.BaseLayoutItem).TextSize = New System.Drawing.Size(140, 13)
        '
        'colLSPNumber
        '
        Me.colLSPNumber.Caption = "LSP Number"
        Me.colLSPNumber.ColumnEdit = Me.LSPNumberTextEdit
        Me.colLSPNumber.FieldName = "lspNumber"
        Me.colLSPNumber.LayoutViewField = Me.ItemLSPNumber
        Me.colLSPNumber.Name = "colLSPNumber"
        Me.colLSPNumber.OptionsColumn.AllowIncrementalSearch = False
        Me.colLSPNumber.OptionsField.SortFilterButtonShowMode = DevExpress.XtraGrid.Views.Layout.SortFilterButtonShowMode.Nowhere
        Me.colLSPNumber.OptionsFilter.AllowAutoFilter = False
        Me.colLSPNumber.OptionsFilter.AllowFilter = False
        '
        'LSPNumberTextEdit
        '
        Me.LSPNumberTextEdit.AutoHeight = False
        Me.LSPNumberTextEdit.Name = "LSPNumberTextEdit"
        '
        'ItemLSPNumber
        '
        Me.ItemLSPNumber.EditorPreferredWidth = 134
        DirectCast(Me.ItemLSPNumber, DevExpress.XtraLayout.BaseLayoutItem).Location = New System.Drawing.Point(0, 181)
        DirectCast(Me.ItemLSPNumber, DevExpress.XtraLayout.BaseLayoutItem).Name = "ItemLSPNumber"
        DirectCast(Me.ItemLSPNumber, DevExpress.XtraLayout.BaseLayoutItem).Size = New System.Drawing.Size(284, 26)
        DirectCast(Me.ItemLSPNumber, DevExpress.XtraLayout.BaseLayoutItem).TextSize = New System.Drawing.Size(140, 13)
        '
        'colNumberOfPatients
        '
        Me.colNumberOfPatients.Caption = "Number Of Patients"
        Me.colNumberOfPatients.ColumnEdit = Me.DurationTextEdit
        Me.colNumberOfPatients.FieldName = "numberOfPatients"
        Me.colNumberOfPatients.LayoutViewField = Me.ItemNumberOfPatients
        Me.colNumberOfPatients.Name = "colNumberOfPatients"
        Me.colNumberOfPatients.OptionsColumn.AllowIncrementalSearch = False
        Me.colNumberOfPatients.OptionsField.SortFilterButtonShowMode = DevExpress.XtraGrid.Views.Layout.SortFilterButtonShowMode.Nowhere
        Me.colNumberOfPatients.OptionsFilter.AllowAutoFilter = False
        Me.colNumberOfPatients.OptionsFilter.AllowFilter = False
        '
        'ItemNumberOfPatients
        '
        Me.ItemNumberOfPatients.EditorPreferredWidth = 134
        DirectCast(Me.ItemNumberOfPatients, DevExpress.XtraLayout.BaseLayoutItem).Location = New System.Drawing.Point(284, 181)
        DirectCast(Me.ItemNumberOfPatients, DevExpress.XtraLayout.BaseLayoutItem).Name = "ItemNumberOfPatients"
        DirectCast(Me.ItemNumberOfPatients, DevExpress.XtraLayout.BaseLayoutItem).Size = New System.Drawing.Size(284, 26)
        DirectCast(Me.ItemNumberOfPatients, DevExpress.XtraLayout.BaseLayoutItem).TextSize = New System.Drawing.Size(140, 13)
        '
        'colOpticalScript
        '
        Me.colOpticalScript.Caption = "Optical Script"
        Me.colOpticalScript.ColumnEdit = Me.OpticalScriptComboBox
        Me.colOpticalScript.FieldName = "opticalScript"
        Me.colOpticalScript.LayoutViewField = Me.ItemOpticalScript
        Me.colOpticalScript.Name = "colOpticalScript"
        Me.colOpticalScript.OptionsColumn.AllowIncrementalSearch = False
        Me.colOpticalScript.OptionsField.SortFilterButtonShowMode = DevExpress.XtraGrid.Views.Layout.SortFilterButtonShowMode.Nowhere
        Me.colOpticalScript.OptionsFilter.AllowAutoFilter = False
        Me.colOpticalScript.OptionsFilter.AllowFilter = False
        '
        'OpticalScriptComboBox
        '
        Me.OpticalScriptComboBox.AutoHeight = False
        Me.OpticalScriptComboBox.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.OpticalScriptComboBox.Items.AddRange(New Object() {"", "LS", "BR", "RC"})
        Me.OpticalScriptComboBox.Name = "OpticalScriptComboBox"
        '
        'ItemOpticalScript
        '
        Me.ItemOpticalScript.EditorPreferredWidth = 134
        DirectCast(Me.ItemOpticalScript, DevExpress.XtraLayout.BaseLayoutItem).Location = New System.Drawing.Point(0, 207)
        DirectCast(Me.ItemOpticalScript, DevExpress.XtraLayout.BaseLayoutItem).Name = "ItemOpticalScript"
        DirectCast(Me.ItemOpticalScript, DevExpress.XtraLayout.BaseLayoutItem).Size = New System.Drawing.Size(284, 26)
        DirectCast(Me.ItemOpticalScript, DevExpress.XtraLayout.BaseLayoutItem).TextSize = New System.Drawing.Size(140, 13)
        '
        'colSelfDeemedCode
        '
        Me.colSelfDeemedCode.Caption = "Self Deemed Code"
        Me.colSelfDeemedCode.ColumnEdit = Me.SelfDeemedCodeComboBox
        Me.colSelfDeemedCode.FieldName = "selfDeemedCode"
        Me.colSelfDeemedCode.LayoutViewField = Me.ItemSelfDeemedCode
        Me.colSelfDeemedCode.Name = "colSelfDeemedCode"
        Me.colSelfDeemedCode.OptionsColumn.AllowIncrementalSearch = False
        Me.colSelfDeemedCode.OptionsField.SortFilterButtonShowMode = DevExpress.XtraGrid.Views.Layout.SortFilterButtonShowMode.Nowhere
        Me.colSelfDeemedCode.OptionsFilter.AllowAutoFilter = False
        Me.colSelfDeemedCode.OptionsFilter.AllowFilter = False
        '
        'SelfDeemedCodeComboBox
        '
        Me.SelfDeemedCodeComboBox.AutoHeight = False
        Me.SelfDeemedCodeComboBox.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.SelfDeemedCodeComboBox.Items.AddRange(New Object() {"", "SD: Self Deemed", "SS: Substituted Service", "N : Not Self Deemed"})
        Me.SelfDeemedCodeComboBox.Name = "SelfDeemedCodeComboBox"
        '
        'ItemSelfDeemedCode
        '
        Me.ItemSelfDeemedCode.EditorPreferredWidth = 134
        DirectCast(Me.ItemSelfDeemedCode, DevExpress.XtraLayout.BaseLayoutItem).Location = New System.Drawing.Point(0, 233)
        DirectCast(Me.ItemSelfDeemedCode, DevExpress.XtraLayout.BaseLayoutItem).Name = "ItemSelfDeemedCode"
        DirectCast(Me.ItemSelfDeemedCode, DevExpress.XtraLayout.BaseLayoutItem).Size = New System.Drawing.Size(284, 26)
        DirectCast(Me.ItemSelfDeemedCode, DevExpress.XtraLayout.BaseLayoutItem).TextSize = New System.Drawing.Size(140, 13)
        '
        'colSecondDeviceIndicator
        '
        Me.colSecondDeviceIndicator.Caption = "Second Device Indicator"
        Me.colSecondDeviceIndicator.ColumnEdit = Me.StandardCheckEdit
        Me.colSecondDeviceIndicator.FieldName = "secondDeviceInd"
        Me.colSecondDeviceIndicator.LayoutViewField = Me.ItemSecondDeviceInd
        Me.colSecondDeviceIndicator.Name = "colSecondDeviceIndicator"
        Me.colSecondDeviceIndicator.OptionsColumn.AllowIncrementalSearch = False
        Me.colSecondDeviceIndicator.OptionsField.SortFilterButtonShowMode = DevExpress.XtraGrid.Views.Layout.SortFilterButtonShowMode.Nowhere
        Me.colSecondDeviceIndicator.OptionsFilter.AllowAutoFilter = False
        Me.colSecondDeviceIndicator.OptionsFilter.AllowFilter = False
        '
        'ItemSecondDeviceInd
        '
        Me.ItemSecondDeviceInd.EditorPreferredWidth = 134
        DirectCast(Me.ItemSecondDeviceInd, DevExpress.XtraLayout.BaseLayoutItem).Location = New System.Drawing.Point(284, 207)
        DirectCast(Me.ItemSecondDeviceInd, DevExpress.XtraLayout.BaseLayoutItem).Name = "ItemSecondDeviceInd"
        DirectCast(Me.ItemSecondDeviceInd, DevExpress.XtraLayout.BaseLayoutItem).Size = New System.Drawing.Size(284, 52)
        DirectCast(Me.ItemSecondDeviceInd, DevExpress.XtraLayout.BaseLayoutItem).TextSize = New System.Drawing.Size(140, 13)
        '
        'colPathologyAccessionDateTime
        '
        Me.colPathologyAccessionDateTime.Caption = "Accession Date Time"
        Me.colPathologyAccessionDateTime.ColumnEdit = Me.StandardDateTimeEdit
        Me.colPathologyAccessionDateTime.FieldName = "pathology.accessionDateTime"
        Me.colPathologyAccessionDateTime.LayoutViewField = Me.ItemAccessionDateTime
        Me.colPathologyAccessionDateTime.Name = "colPathologyAccessionDateTime"
        Me.colPathologyAccessionDateTime.OptionsColumn.AllowIncrementalSearch = False
        Me.colPathologyAccessionDateTime.OptionsField.SortFilterButtonShowMode = DevExpress.XtraGrid.Views.Layout.SortFilterButtonShowMode.Nowhere
        Me.colPathologyAccessionDateTime.OptionsFilter.AllowAutoFilter = False
        Me.colPathologyAccessionDateTime.OptionsFilter.AllowFilter = False
        '
        'StandardDateTimeEdit
        '
        Me.StandardDateTimeEdit.AutoHeight = False
        Me.StandardDateTimeEdit.DisplayFormat.FormatString = "dd/MM/yy HH:mm"
        Me.StandardDateTimeEdit.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.StandardDateTimeEdit.Mask.EditMask = "dd/MM/yy HH:mm"
        Me.StandardDateTimeEdit.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.DateTime
        Me.StandardDateTimeEdit.Mask.UseMaskAsDisplayFormat = True
        Me.StandardDateTimeEdit.Name = "StandardDateTimeEdit"
        '
        'ItemAccessionDateTime
        '
        Me.ItemAccessionDateTime.EditorPreferredWidth = 168
        DirectCast(Me.ItemAccessionDateTime, DevExpress.XtraLayout.BaseLayoutItem).Location = New System.Drawing.Point(0, 0)
        DirectCast(Me.ItemAccessionDateTime, DevExpress.XtraLayout.BaseLayoutItem).Name = "ItemAccessionDateTime"
        DirectCast(Me.ItemAccessionDateTime, DevExpress.XtraLayout.BaseLayoutItem).Size = New System.Drawing.Size(280, 26)
        DirectCast(Me.ItemAccessionDateTime, DevExpress.XtraLayout.BaseLayoutItem).TextSize = New System.Drawing.Size(102, 13)
        '
        'colPathologyCollectionDateTime
        '
        Me.colPathologyCollectionDateTime.Caption = "Collection Date Time"
        Me.colPathologyCollectionDateTime.ColumnEdit = Me.StandardDateTimeEdit
        Me.colPathologyCollectionDateTime.FieldName = "pathology.collectionDateTime"
        Me.colPathologyCollectionDateTime.LayoutViewField = Me.ItemCollectionDateTime
        Me.colPathologyCollectionDateTime.Name = "colPathologyCollectionDateTime"
        Me.colPathologyCollectionDateTime.OptionsColumn.AllowIncrementalSearch = False
        Me.colPathologyCollectionDateTime.OptionsField.SortFilterButtonShowMode = DevExpress.XtraGrid.Views.Layout.SortFilterButtonShowMode.Nowhere
        Me.colPathologyCollectionDateTime.OptionsFilter.AllowAutoFilter = False
        Me.colPathologyCollectionDateTime.OptionsFilter.AllowFilter = False
        '
        'ItemCollectionDateTime
        '
        Me.ItemCollectionDateTime.EditorPreferredWidth = 168
        DirectCast(Me.ItemCollectionDateTime, DevExpress.XtraLayout.BaseLayoutItem).Location = New System.Drawing.Point(280, 0)
        DirectCast(Me.ItemCollectionDateTime, DevExpress.XtraLayout.BaseLayoutItem).Name = "ItemCollectionDateTime"
        DirectCast(Me.ItemCollectionDateTime, DevExpress.XtraLayout.BaseLayoutItem).Size = New System.Drawing.Size(280, 26)
        DirectCast(Me.ItemCollectionDateTime, DevExpress.XtraLayout.BaseLayoutItem).TextSize = New System.Drawing.Size(102, 13)
        '
        'colDentalJaw
        '
        Me.colDentalJaw.Caption = "Jaw"
        Me.colDentalJaw.ColumnEdit = Me.JawComboBox
        Me.colDentalJaw.FieldName = "dental.jaw"
        Me.colDentalJaw.LayoutViewField = Me.ItemDentalJaw
        Me.colDentalJaw.Name = "colDentalJaw"
        Me.colDentalJaw.OptionsColumn.AllowIncrementalSearch = False
        Me.colDentalJaw.OptionsField.SortFilterButtonShowMode = DevExpress.XtraGrid.Views.Layout.SortFilterButtonShowMode.Nowhere
        Me.colDentalJaw.OptionsFilter.AllowAutoFilter = False
        Me.colDentalJaw.OptionsFilter.AllowFilter = False
        '
        'JawComboBox
        '
        Me.JawComboBox.AutoHeight = False
        Me.JawComboBox.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.JawComboBox.Items.AddRange(New Object() {"", "UPR: Upper Jaw", "LWR: Lower Jaw"})
        Me.JawComboBox.Name = "JawComboBox"
        '
        'ItemDentalJaw
        '
        Me.ItemDentalJaw.EditorPreferredWidth = 95
        DirectCast(Me.ItemDentalJaw, DevExpress.XtraLayout.BaseLayoutItem).Location = New System.Drawing.Point(0, 0)
        DirectCast(Me.ItemDentalJaw, DevExpress.XtraLayout.BaseLayoutItem).Name = "ItemDentalJaw"
        DirectCast(Me.ItemDentalJaw, DevExpress.XtraLayout.BaseLayoutItem).Size = New System.Drawing.Size(192, 26)
        DirectCast(Me.ItemDentalJaw, DevExpress.XtraLayout.BaseLayoutItem).TextSize = New System.Drawing.Size(87, 13)
        '
        'colNumberOfTeeth
        '
        Me.colNumberOfTeeth.Caption = "Number Of Teeth"
        Me.colNumberOfTeeth.ColumnEdit = Me.DurationTextEdit
        Me.colNumberOfTeeth.FieldName = "dental.numberOfTeeth"
        Me.colNumberOfTeeth.LayoutViewField = Me.ItemDentalNumberOfTeeth
        Me.colNumberOfTeeth.Name = "colNumberOfTeeth"
        Me.colNumberOfTeeth.OptionsColumn.AllowIncrementalSearch = False
        Me.colNumberOfTeeth.OptionsField.SortFilterButtonShowMode = DevExpress.XtraGrid.Views.Layout.SortFilterButtonShowMode.Nowhere
        Me.colNumberOfTeeth.OptionsFilter.AllowAutoFilter = False
        Me.colNumberOfTeeth.OptionsFilter.AllowFilter = False
        '
        'ItemDentalNumberOfTeeth
        '
        Me.ItemDentalNumberOfTeeth.EditorPreferredWidth = 105
        DirectCast(Me.ItemDentalNumberOfTeeth, DevExpress.XtraLayout.BaseLayoutItem).Location = New System.Drawing.Point(192, 0)
        DirectCast(Me.ItemDentalNumberOfTeeth, DevExpress.XtraLayout.BaseLayoutItem).Name = "ItemDentalNumberOfTeeth"
        DirectCast(Me.ItemDentalNumberOfTeeth, DevExpress.XtraLayout.BaseLayoutItem).Size = New System.Drawing.Size(202, 26)
        DirectCast(Me.ItemDentalNumberOfTeeth, DevExpress.XtraLayout.BaseLayoutItem).TextSize = New System.Drawing.Size(87, 13)
        '
        'colTooth
        '
        Me.colTooth.Caption = "Tooth"
        Me.colTooth.ColumnEdit = Me.DurationTextEdit
        Me.colTooth.FieldName = "dental.tooth"
        Me.colTooth.LayoutViewField = Me.ItemDentalTooth
        Me.colTooth.Name = "colTooth"
        Me.colTooth.OptionsColumn.AllowIncrementalSearch = False
        Me.colTooth.OptionsField.SortFilterButtonShowMode = DevExpress.XtraGrid.Views.Layout.SortFilterButtonShowMode.Nowhere
        Me.colTooth.OptionsFilter.AllowAutoFilter = False
        Me.colTooth.OptionsFilter.AllowFilter = False
        '
        'ItemDentalTooth
        '
        Me.ItemDentalTooth.EditorPreferredWidth = 69
        DirectCast(Me.ItemDentalTooth, DevExpress.XtraLayout.BaseLayoutItem).Location = New System.Drawing.Point(394, 0)
        DirectCast(Me.ItemDentalTooth, DevExpress.XtraLayout.BaseLayoutItem).Name = "ItemDentalTooth"
        DirectCast(Me.ItemDentalTooth, DevExpress.XtraLayout.BaseLayoutItem).Size = New System.Drawing.Size(166, 26)
        DirectCast(Me.ItemDentalTooth, DevExpress.XtraLayout.BaseLayoutItem).TextSize = New System.Drawing.Size(87, 13)
        '
        'LayoutViewCard1
        '
        DirectCast(Me.LayoutViewCard1, DevExpress.XtraLayout.BaseLayoutItem).CustomizationFormText = "TemplateCard"
        DirectCast(Me.LayoutViewCard1, DevExpress.XtraLayout.LayoutGroup).HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        DirectCast(Me.LayoutViewCard1, DevExpress.XtraLayout.LayoutControlGroup).Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.ItemItemNumber, Me.ItemServiceText, Me.ItemChargeAmount, Me.ItemAfterCareOverride, Me.ItemItemDate, Me.ItemItemTime, Me.ItemPatientContributionAmount, Me.ItemMultipleProcedureOverride, Me.ItemDuplicateServiceOverride, Me.ItemDistance, Me.ItemLSPNumber, Me.ItemOpticalScript, Me.ItemScpId, Me.ItemRestrictiveOverride, Me.ItemDuration, Me.ItemEquipmentId, Me.ItemFieldQuantity, Me.ItemNumberOfPatients, Me.ItemSecondDeviceInd, Me.ItemSelfDeemedCode, Me.lcgItemPathology, Me.lcgItemDental, Me.Item1})
        DirectCast(Me.LayoutViewCard1, DevExpress.XtraLayout.BaseLayoutItem).Name = "layoutViewTemplateCard"
        DirectCast(Me.LayoutViewCard1, DevExpress.XtraLayout.LayoutGroup).OptionsItemText.TextToControlDistance = 4
        DirectCast(Me.LayoutViewCard1, DevExpress.XtraLayout.BaseLayoutItem).Padding = New DevExpress.XtraLayout.Utils.Padding(3, 3, 3, 3)
        DirectCast(Me.LayoutViewCard1, DevExpress.XtraLayout.BaseLayoutItem).Text = "TemplateCard"
        '
        'lcgItemPathology
        '
        DirectCast(Me.lcgItemPathology, DevExpress.XtraLayout.BaseLayoutItem).CustomizationFormText = "Pathology"
        DirectCast(Me.lcgItemPathology, DevExpress.XtraLayout.LayoutControlGroup).Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.ItemAccessionDateTime, Me.ItemCollectionDateTime})
        DirectCast(Me.lcgItemPathology, DevExpress.XtraLayout.BaseLayoutItem).Location = New System.Drawing.Point(0, 259)
        DirectCast(Me.lcgItemPathology, DevExpress.XtraLayout.BaseLayoutItem).Name = "Group1"
        DirectCast(Me.lcgItemPathology, DevExpress.XtraLayout.BaseLayoutItem).Padding = New DevExpress.XtraLayout.Utils.Padding(3, 3, 3, 3)
        DirectCast(Me.lcgItemPathology, DevExpress.XtraLayout.LayoutGroup).Size = New System.Drawing.Size(568, 52)
        DirectCast(Me.lcgItemPathology, DevExpress.XtraLayout.BaseLayoutItem).Spacing = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        DirectCast(Me.lcgItemPathology, DevExpress.XtraLayout.BaseLayoutItem).Text = "Pathology"
        '
        'lcgItemDental
        '
        DirectCast(Me.lcgItemDental, DevExpress.XtraLayout.BaseLayoutItem).CustomizationFormText = "Dental"
        DirectCast(Me.lcgItemDental, DevExpress.XtraLayout.LayoutControlGroup).Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.ItemDentalJaw, Me.ItemDentalNumberOfTeeth, Me.ItemDentalTooth})
        DirectCast(Me.lcgItemDental, DevExpress.XtraLayout.BaseLayoutItem).Location = New System.Drawing.Point(0, 311)
        DirectCast(Me.lcgItemDental, DevExpress.XtraLayout.BaseLayoutItem).Name = "Group2"
        DirectCast(Me.lcgItemDental, DevExpress.XtraLayout.BaseLayoutItem).Padding = New DevExpress.XtraLayout.Utils.Padding(3, 3, 3, 3)
        DirectCast(Me.lcgItemDental, DevExpress.XtraLayout.LayoutGroup).Size = New System.Drawing.Size(568, 52)
        DirectCast(Me.lcgItemDental, DevExpress.XtraLayout.BaseLayoutItem).Spacing = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        DirectCast(Me.lcgItemDental, DevExpress.XtraLayout.BaseLayoutItem).Text = "Dental"
        '
        'Item1
        '
        Me.Item1.AllowHotTrack = False
        DirectCast(Me.Item1, DevExpress.XtraLayout.BaseLayoutItem).CustomizationFormText = "Item1"
        DirectCast(Me.Item1, DevExpress.XtraLayout.BaseLayoutItem).Location = New System.Drawing.Point(0, 363)
        DirectCast(Me.Item1, DevExpress.XtraLayout.BaseLayoutItem).Name = "Item1"
        DirectCast(Me.Item1, DevExpress.XtraLayout.BaseLayoutItem).Size = New System.Drawing.Size(568, 10)
        DirectCast(Me.Item1, DevExpress.XtraLayout.BaseLayoutItem).TextSize = New System.Drawing.Size(0, 0)
        '
        'RequestOverrideCode
        '
        Me.RequestOverrideCode.Location = New System.Drawing.Point(150, 94)
        Me.RequestOverrideCode.Name = "RequestOverrideCode"
        Me.RequestOverrideCode.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.RequestOverrideCode.Properties.Items.AddRange(New Object() {"", "L: Lost", "E: Emergency", "H: Hospital", "N: Not Required", "G:", "R: Remote Exemption (DVA Only)", "V:"})
        Me.RequestOverrideCode.Size = New System.Drawing.Size(141, 20)
        Me.RequestOverrideCode.StyleController = Me.LayoutControl1
        ToolTipTitleItem1.Text = "Request Override Code"
        ToolTipItem1.LeftIndent = 6
        ToolTipItem1.Text = "Indicates why requested services were provided without a request from another pract" &
    "itioner." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Must be one of 'L,E,H,N,G,R,V'"
        SuperToolTip1.Items.Add(ToolTipTitleItem1)
        SuperToolTip1.Items.Add(ToolTipItem1)
        Me.RequestOverrideCode.SuperTip = SuperToolTip1
        Me.RequestOverrideCode.TabIndex = 80
        '
        'RequestDate
        '
        Me.RequestDate.EditValue = Nothing
        Me.RequestDate.Location = New System.Drawing.Point(150, 70)
        Me.RequestDate.Name = "RequestDate"
        Me.RequestDate.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.RequestDate.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.RequestDate.Size = New System.Drawing.Size(141, 20)
        Me.RequestDate.StyleController = Me.LayoutControl1
        ToolTipTitleItem2.Text = "Request Date"
        ToolTipItem2.LeftIndent = 6
        ToolTipItem2.Text = "Date the request was issued."
        SuperToolTip2.Items.Add(ToolTipTitleItem2)
        SuperToolTip2.Items.Add(ToolTipItem2)
        Me.RequestDate.SuperTip = SuperToolTip2
        Me.RequestDate.TabIndex = 79
        '
        'RequestType
        '
        Me.RequestType.Location = New System.Drawing.Point(421, 70)
        Me.RequestType.Name = "RequestType"
        Me.RequestType.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.RequestType.Properties.Items.AddRange(New Object() {"", "P: Pathology", "D: Diagnostic Imaging"})
        Me.RequestType.Size = New System.Drawing.Size(144, 20)
        Me.RequestType.StyleController = Me.LayoutControl1
        ToolTipTitleItem3.Text = "Request Type"
        ToolTipItem3.LeftIndent = 6
        ToolTipItem3.Text = "Indication of the type of a request" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Options:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "P: Pathology" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "D: Diagnostic Imaging"
        SuperToolTip3.Items.Add(ToolTipTitleItem3)
        SuperToolTip3.Items.Add(ToolTipItem3)
        Me.RequestType.SuperTip = SuperToolTip3
        Me.RequestType.TabIndex = 78
        '
        'RequestProviderType
        '
        Me.RequestProviderType.Location = New System.Drawing.Point(421, 46)
        Me.RequestProviderType.Name = "RequestProviderType"
        Me.RequestProviderType.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.RequestProviderType.Properties.Items.AddRange(New Object() {"", "G - GP", "S - Specialist"})
        Me.RequestProviderType.Size = New System.Drawing.Size(144, 20)
        Me.RequestProviderType.StyleController = Me.LayoutControl1
        ToolTipTitleItem4.Text = "Requesting Provider Type"
        ToolTipItem4.LeftIndent = 6
        ToolTipItem4.Text = "Indicate if the requesting provider is GP or Specialist"
        SuperToolTip4.Items.Add(ToolTipTitleItem4)
        SuperToolTip4.Items.Add(ToolTipItem4)
        Me.RequestProviderType.SuperTip = SuperToolTip4
        Me.RequestProviderType.TabIndex = 77
        '
        'RequestProvider
        '
        Me.RequestProvider.Location = New System.Drawing.Point(150, 46)
        Me.RequestProvider.Name = "RequestProvider"
        Me.RequestProvider.Properties.MaxLength = 8
        Me.RequestProvider.Size = New System.Drawing.Size(141, 20)
        Me.RequestProvider.StyleController = Me.LayoutControl1
        ToolTipTitleItem5.Text = "Requesting Provider Number"
        ToolTipItem5.LeftIndent = 6
        ToolTipItem5.Text = "The provider number for the requesting provider (allocated by the Medicare)." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "DVA Required when flags.s" &
    "erviceType is P"
        SuperToolTip5.Items.Add(ToolTipTitleItem5)
        SuperToolTip5.Items.Add(ToolTipItem5)
        Me.RequestProvider.SuperTip = SuperToolTip5
        Me.RequestProvider.TabIndex = 76
        '
        'ReferralProviderType
        '
        Me.ReferralProviderType.Location = New System.Drawing.Point(421, 46)
        Me.ReferralProviderType.Name = "ReferralProviderType"
        Me.ReferralProviderType.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.ReferralProviderType.Properties.Items.AddRange(New Object() {"", "G - GP", "S - Specialist"})
        Me.ReferralProviderType.Size = New System.Drawing.Size(144, 20)
        Me.ReferralProviderType.StyleController = Me.LayoutControl1
        ToolTipTitleItem6.Text = "Provider Type"
        ToolTipItem6.LeftIndent = 6
        ToolTipItem6.Text = "To indicate if the referrer is GP or Specialist"
        SuperToolTip6.Items.Add(ToolTipTitleItem6)
        SuperToolTip6.Items.Add(ToolTipItem6)
        Me.ReferralProviderType.SuperTip = SuperToolTip6
        Me.ReferralProviderType.TabIndex = 75
        '
        'ReferralProvider
        '
        Me.ReferralProvider.Location = New System.Drawing.Point(150, 46)
        Me.ReferralProvider.Name = "ReferralProvider"
        Me.ReferralProvider.Properties.MaxLength = 8
        Me.ReferralProvider.Size = New System.Drawing.Size(141, 20)
        Me.ReferralProvider.StyleController = Me.LayoutControl1
        ToolTipTitleItem7.Text = "Referring Provider Number"
        ToolTipItem7.LeftIndent = 6
        ToolTipItem7.Text = "The referring provider number (allocated by Medicare)."
        SuperToolTip7.Items.Add(ToolTipTitleItem7)
        SuperToolTip7.Items.Add(ToolTipItem7)
        Me.ReferralProvider.SuperTip = SuperToolTip7
        Me.ReferralProvider.TabIndex = 74
        '
        'ReferralOverrideCode
        '
        Me.ReferralOverrideCode.Location = New System.Drawing.Point(150, 94)
        Me.ReferralOverrideCode.Name = "ReferralOverrideCode"
        Me.ReferralOverrideCode.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.ReferralOverrideCode.Properties.Items.AddRange(New Object() {"", "L: Lost", "E: Emergency", "H: Hospital", "N: Not Required", "R: Remote Exemption (DVA Only)"})
        Me.ReferralOverrideCode.Size = New System.Drawing.Size(141, 20)
        Me.ReferralOverrideCode.StyleController = Me.LayoutControl1
        ToolTipTitleItem8.Text = "Override Code"
        ToolTipItem8.LeftIndent = 6
        ToolTipItem8.Text = "Indicates why referral services were provided without referral from another pract" &
    "itioner."
        SuperToolTip8.Items.Add(ToolTipTitleItem8)
        SuperToolTip8.Items.Add(ToolTipItem8)
        Me.ReferralOverrideCode.SuperTip = SuperToolTip8
        Me.ReferralOverrideCode.TabIndex = 73
        '
        'ReferralPeriod
        '
        Me.ReferralPeriod.Location = New System.Drawing.Point(421, 94)
        Me.ReferralPeriod.Name = "ReferralPeriod"
        Me.ReferralPeriod.Properties.MaxLength = 2
        Me.ReferralPeriod.Size = New System.Drawing.Size(144, 20)
        Me.ReferralPeriod.StyleController = Me.LayoutControl1
    End Sub

End Class
