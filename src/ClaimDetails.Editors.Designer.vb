Partial Class ClaimDetails
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeEditors()
        Dim SuperToolTip1 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem1 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem1 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim superToolTip12 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem22 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem22 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim superToolTip13 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem23 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem23 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim superToolTip14 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem24 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem24 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim superToolTip15 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem25 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem25 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim toolTipTitleItem26 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim superToolTip16 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem10 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ClaimDetails))
        Dim toolTipItem27 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim toolTipTitleItem28 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim superToolTip17 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem29 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem28 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim toolTipTitleItem211 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim superToolTip18 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem212 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem29 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim toolTipTitleItem213 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim superToolTip19 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem214 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem210 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim superToolTip20 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem215 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem211 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim toolTipTitleItem216 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim superToolTip21 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem217 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem212 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim superToolTip22 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem218 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem213 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim toolTipTitleItem219 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim superToolTip23 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem220 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem214 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim superToolTip24 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem221 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem215 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim superToolTip25 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem222 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem216 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim superToolTip26 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem223 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem217 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim superToolTip27 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem224 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem218 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim superToolTip28 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem225 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem219 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim superToolTip29 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem226 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem220 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim toolTipTitleItem227 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim superToolTip30 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem228 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem221 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim toolTipTitleItem229 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim superToolTip31 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem230 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem222 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim toolTipTitleItem231 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim superToolTip32 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem232 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem223 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim superToolTip33 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem233 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem224 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim superToolTip34 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem234 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem225 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim superToolTip35 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem235 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem226 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim superToolTip36 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem236 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem227 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim superToolTip37 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem237 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem228 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim superToolTip38 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem238 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem229 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim superToolTip39 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem239 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem230 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim superToolTip40 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem240 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem231 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim superToolTip41 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem241 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem232 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim superToolTip42 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem242 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem233 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim superToolTip43 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem243 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem234 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim superToolTip44 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem244 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem235 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim toolTipTitleItem245 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim superToolTip45 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem246 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem236 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim toolTipTitleItem247 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        ToolTipTitleItem1.Text = "Referral Period"
        ToolTipItem1.LeftIndent = 6
        ToolTipItem1.Text = "The length of the referral in months. (no more than 2 char)"
        SuperToolTip1.Items.Add(ToolTipTitleItem1)
        SuperToolTip1.Items.Add(ToolTipItem1)
        Me.ReferralPeriod.SuperTip = SuperToolTip1
        Me.ReferralPeriod.TabIndex = 72
        Me.ReferralDate.EditValue = Nothing
        Me.ReferralDate.Location = New System.Drawing.Point(150, 70)
        Me.ReferralDate.Name = "ReferralDate"
        Me.ReferralDate.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.ReferralDate.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.ReferralDate.Size = New System.Drawing.Size(141, 20)
        Me.ReferralDate.StyleController = Me.LayoutControl1
        toolTipTitleItem22.Text = "Referral Date"
        toolTipItem22.LeftIndent = 6
        toolTipItem22.Text = "The date the referral was issued."
        superToolTip12.Items.Add(toolTipTitleItem22)
        superToolTip12.Items.Add(toolTipItem22)
        Me.ReferralDate.SuperTip = superToolTip12
        Me.ReferralDate.TabIndex = 70
        Me.ProviderPayee.Location = New System.Drawing.Point(150, 70)
        Me.ProviderPayee.Name = "ProviderPayee"
        Me.ProviderPayee.Properties.MaxLength = 8
        Me.ProviderPayee.Size = New System.Drawing.Size(139, 20)
        Me.ProviderPayee.StyleController = Me.LayoutControl1
        toolTipTitleItem23.Text = "Payee Provider Number"
        toolTipItem23.LeftIndent = 6
        toolTipItem23.Text = "The provider number of the principal provider where the payment is to be directed" &
    " to other than the servicing provider." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "BulkBill - Must not equal provider servicing" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "DVA VAA Required"
        superToolTip13.Items.Add(toolTipTitleItem23)
        superToolTip13.Items.Add(toolTipItem23)
        Me.ProviderPayee.SuperTip = superToolTip13
        Me.ProviderPayee.TabIndex = 69
        Me.ProviderServicing.Location = New System.Drawing.Point(150, 46)
        Me.ProviderServicing.Name = "ProviderServicing"
        Me.ProviderServicing.Properties.MaxLength = 8
        Me.ProviderServicing.Size = New System.Drawing.Size(139, 20)
        Me.ProviderServicing.StyleController = Me.LayoutControl1
        toolTipTitleItem24.Text = "Servicing Provider"
        toolTipItem24.LeftIndent = 6
        toolTipItem24.Text = "The provider number of the medical practitioner rendering the service(s) as alloc" &
    "ated by Medicare"
        superToolTip14.Items.Add(toolTipTitleItem24)
        superToolTip14.Items.Add(toolTipItem24)
        Me.ProviderServicing.SuperTip = superToolTip14
        Me.ProviderServicing.TabIndex = 68
        Me.PatientNameFirst.Location = New System.Drawing.Point(422, 46)
        Me.PatientNameFirst.Name = "PatientNameFirst"
        Me.PatientNameFirst.Properties.MaxLength = 40
        Me.PatientNameFirst.Size = New System.Drawing.Size(143, 20)
        Me.PatientNameFirst.StyleController = Me.LayoutControl1
        toolTipTitleItem25.Text = "Patient First Name"
        toolTipItem25.LeftIndent = 6
        toolTipItem25.Text = "The patient's first given name. Where a patient has only one name, that name shoul" &
    "d appear in the [Patient Family Name] field and the word Onlyname be entered in " &
    "the Patient First Name field."
        toolTipTitleItem26.LeftIndent = 6
        toolTipTitleItem26.Text = "40 characters max." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        superToolTip15.Items.Add(toolTipTitleItem25)
        superToolTip15.Items.Add(toolTipItem25)
        superToolTip15.Items.Add(toolTipTitleItem26)
        Me.PatientNameFirst.SuperTip = superToolTip15
        Me.PatientNameFirst.TabIndex = 67
        Me.PatientNameFamily.Location = New System.Drawing.Point(150, 46)
        Me.PatientNameFamily.Name = "PatientNameFamily"
        Me.PatientNameFamily.Properties.MaxLength = 40
        Me.PatientNameFamily.Size = New System.Drawing.Size(142, 20)
        Me.PatientNameFamily.StyleController = Me.LayoutControl1
        toolTipTitleItem10.Appearance.Image = CType(resources.GetObject("resource.Image"), System.Drawing.Image)
        toolTipTitleItem10.Appearance.Options.UseImage = True
        toolTipTitleItem10.Image = CType(resources.GetObject("ToolTipTitleItem10.Image"), System.Drawing.Image)
        toolTipTitleItem10.Text = "Patient Family Name"
        toolTipItem27.LeftIndent = 6
        toolTipItem27.Text = "The patient's family name. As per the Medicare Card"
        toolTipTitleItem28.LeftIndent = 6
        toolTipTitleItem28.Text = "40 Char Max"
        superToolTip16.Items.Add(toolTipTitleItem10)
        superToolTip16.Items.Add(toolTipItem27)
        superToolTip16.Items.Add(toolTipTitleItem28)
        Me.PatientNameFamily.SuperTip = superToolTip16
        Me.PatientNameFamily.TabIndex = 66
        Me.PatientMedicareReference.Location = New System.Drawing.Point(422, 94)
        Me.PatientMedicareReference.Name = "PatientMedicareReference"
        Me.PatientMedicareReference.Properties.MaxLength = 1
        Me.PatientMedicareReference.Size = New System.Drawing.Size(133, 20)
        Me.PatientMedicareReference.StyleController = Me.LayoutControl1
        toolTipTitleItem29.Text = "Medicare Reference Number"
        toolTipItem28.LeftIndent = 6
        toolTipItem28.Text = "The patients Medicare Reference Number. This number appears to the left of the pat" &
    "ients name on their Medicare card."
        toolTipTitleItem211.LeftIndent = 6
        toolTipTitleItem211.Text = "1 character (cannnot be 0)"
        superToolTip17.Items.Add(toolTipTitleItem29)
        superToolTip17.Items.Add(toolTipItem28)
        superToolTip17.Items.Add(toolTipTitleItem211)
        Me.PatientMedicareReference.SuperTip = superToolTip17
        Me.PatientMedicareReference.TabIndex = 65
        Me.PatientMedicareNumber.Location = New System.Drawing.Point(150, 94)
        Me.PatientMedicareNumber.Name = "PatientMedicareNumber"
        Me.PatientMedicareNumber.Properties.MaxLength = 10
        Me.PatientMedicareNumber.Size = New System.Drawing.Size(142, 20)
        Me.PatientMedicareNumber.StyleController = Me.LayoutControl1
        toolTipTitleItem212.Text = "Medicare Number"
        toolTipItem29.LeftIndent = 6
        toolTipItem29.Text = "The patients Medicare Card Number."
        toolTipTitleItem213.LeftIndent = 6
        toolTipTitleItem213.Text = "10 characters max." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        superToolTip18.Items.Add(toolTipTitleItem212)
        superToolTip18.Items.Add(toolTipItem29)
        superToolTip18.Items.Add(toolTipTitleItem213)
        Me.PatientMedicareNumber.SuperTip = superToolTip18
        Me.PatientMedicareNumber.TabIndex = 64
        Me.PatientGender.Location = New System.Drawing.Point(422, 70)
        Me.PatientGender.Name = "PatientGender"
        Me.PatientGender.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.PatientGender.Properties.Items.AddRange(New Object() {"M", "F", "1", "2", "3", "9"})
        Me.PatientGender.Size = New System.Drawing.Size(143, 20)
        Me.PatientGender.StyleController = Me.LayoutControl1
        toolTipTitleItem214.Appearance.Image = CType(resources.GetObject("resource.Image1"), System.Drawing.Image)
        toolTipTitleItem214.Appearance.Options.UseImage = True
        toolTipTitleItem214.Image = CType(resources.GetObject("ToolTipTitleItem13.Image"), System.Drawing.Image)
        toolTipTitleItem214.Text = "Patients Gender"
        toolTipItem210.LeftIndent = 6
        toolTipItem210.Text = "Patient's gender" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Options:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "1: Male" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "2: Female" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "3: Indeterminate" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "9: Unknown or inadequately describ" &
    "ed" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "M: Male" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "F: Female"
        superToolTip19.Items.Add(toolTipTitleItem214)
        superToolTip19.Items.Add(toolTipItem210)
        Me.PatientGender.SuperTip = superToolTip19
        Me.PatientGender.TabIndex = 63
        Me.PatientDvaNumber.Location = New System.Drawing.Point(99, 76)
        Me.PatientDvaNumber.Name = "PatientDvaNumber"
        Me.PatientDvaNumber.Properties.MaxLength = 9
        Me.PatientDvaNumber.Size = New System.Drawing.Size(173, 20)
        Me.PatientDvaNumber.StyleController = Me.LayoutControl1
        toolTipTitleItem215.Text = "DVA Number"
        toolTipItem211.LeftIndent = 6
        toolTipItem211.Text = "Veterans File Number as it appears on the Veteran Card."
        toolTipTitleItem216.LeftIndent = 6
        toolTipTitleItem216.Text = "9 characters max."
        superToolTip20.Items.Add(toolTipTitleItem215)
        superToolTip20.Items.Add(toolTipItem211)
        superToolTip20.Items.Add(toolTipTitleItem216)
        Me.PatientDvaNumber.SuperTip = superToolTip20
        Me.PatientDvaNumber.TabIndex = 62
        Me.PatientDvaDisabilityInd.Location = New System.Drawing.Point(36, 100)
        Me.PatientDvaDisabilityInd.Name = "PatientDvaDisabilityInd"
        Me.PatientDvaDisabilityInd.Properties.Caption = "Disability Indicator"
        Me.PatientDvaDisabilityInd.Properties.ValueChecked = "Y"
        Me.PatientDvaDisabilityInd.Properties.ValueUnchecked = "N"
        Me.PatientDvaDisabilityInd.Size = New System.Drawing.Size(169, 19)
        Me.PatientDvaDisabilityInd.StyleController = Me.LayoutControl1
        toolTipTitleItem217.Text = "Disability Indicator"
        toolTipItem212.LeftIndent = 6
        toolTipItem212.Text = resources.GetString("ToolTipItem15.Text")
        superToolTip21.Items.Add(toolTipTitleItem217)
        superToolTip21.Items.Add(toolTipItem212)
        Me.PatientDvaDisabilityInd.SuperTip = superToolTip21
        Me.PatientDvaDisabilityInd.TabIndex = 61
        Me.PatientDvaDisability.Enabled = False
        Me.PatientDvaDisability.Location = New System.Drawing.Point(272, 100)
        Me.PatientDvaDisability.Name = "PatientDvaDisability"
        Me.PatientDvaDisability.Size = New System.Drawing.Size(281, 20)
        Me.PatientDvaDisability.StyleController = Me.LayoutControl1
        toolTipTitleItem218.Text = "Disability (text)"
        toolTipItem213.LeftIndent = 6
        toolTipItem213.Text = "Free text used to provide details regarding the condition being treated."
        toolTipTitleItem219.LeftIndent = 6
        toolTipTitleItem219.Text = "100 characters max."
        superToolTip22.Items.Add(toolTipTitleItem218)
        superToolTip22.Items.Add(toolTipItem213)
        superToolTip22.Items.Add(toolTipTitleItem219)
        Me.PatientDvaDisability.SuperTip = superToolTip22
        Me.PatientDvaDisability.TabIndex = 60
        Me.PatientDvaAdlTool.Location = New System.Drawing.Point(286, 200)
        Me.PatientDvaAdlTool.Name = "PatientDvaAdlTool"
        Me.PatientDvaAdlTool.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.PatientDvaAdlTool.Properties.Items.AddRange(New Object() {"", "1 RUGS III", "2 KATZ", "3 ONI/INI/ACNA", "4 FIM/FAM", "5 CNMDSA", "6 Other", "7 Reserved for future use", "8 Reserved for future use", "9 Reserved for future use"})
        Me.PatientDvaAdlTool.Size = New System.Drawing.Size(255, 20)
        Me.PatientDvaAdlTool.StyleController = Me.LayoutControl1
        toolTipTitleItem220.Text = "ADL Tool Used"
        toolTipItem214.LeftIndent = 6
        toolTipItem214.Text = resources.GetString("ToolTipItem17.Text")
        superToolTip23.Items.Add(toolTipTitleItem220)
        superToolTip23.Items.Add(toolTipItem214)
        Me.PatientDvaAdlTool.SuperTip = superToolTip23
        Me.PatientDvaAdlTool.TabIndex = 59
        Me.PatientDvaAdlTransferMobilityInd.Location = New System.Drawing.Point(48, 200)
        Me.PatientDvaAdlTransferMobilityInd.Name = "PatientDvaAdlTransferMobilityInd"
        Me.PatientDvaAdlTransferMobilityInd.Properties.Caption = "Transfer Mobility Indicator"
        Me.PatientDvaAdlTransferMobilityInd.Size = New System.Drawing.Size(211, 19)
        Me.PatientDvaAdlTransferMobilityInd.StyleController = Me.LayoutControl1
        toolTipTitleItem221.Text = "Transfer Mobility Indicator"
        toolTipItem215.LeftIndent = 6
        toolTipItem215.Text = "Indicates if the veteran requires assistance for Transfer Mobility (ADL) Activitie" &
    "s of daily living."
        superToolTip24.Items.Add(toolTipTitleItem221)
        superToolTip24.Items.Add(toolTipItem215)
        Me.PatientDvaAdlTransferMobilityInd.SuperTip = superToolTip24
        Me.PatientDvaAdlTransferMobilityInd.TabIndex = 58
        Me.PatientDvaAdlToiletingContinenceInd.Location = New System.Drawing.Point(263, 177)
        Me.PatientDvaAdlToiletingContinenceInd.Name = "PatientDvaAdlToiletingContinenceInd"
        Me.PatientDvaAdlToiletingContinenceInd.Properties.Caption = "Toileting Continence Indicator"
        Me.PatientDvaAdlToiletingContinenceInd.Size = New System.Drawing.Size(278, 19)
        Me.PatientDvaAdlToiletingContinenceInd.StyleController = Me.LayoutControl1
        toolTipTitleItem222.Text = "Toileting Continence Indicator"
        toolTipItem216.LeftIndent = 6
        toolTipItem216.Text = "Indicates if the veteran requires assistance for Toileting (ADL) Activities of dai" &
    "ly living."
        superToolTip25.Items.Add(toolTipTitleItem222)
        superToolTip25.Items.Add(toolTipItem216)
        Me.PatientDvaAdlToiletingContinenceInd.SuperTip = superToolTip25
        Me.PatientDvaAdlToiletingContinenceInd.TabIndex = 57
        Me.PatientDvaAdlPersonalHygeineInd.Location = New System.Drawing.Point(48, 177)
        Me.PatientDvaAdlPersonalHygeineInd.Name = "PatientDvaAdlPersonalHygeineInd"
        Me.PatientDvaAdlPersonalHygeineInd.Properties.Caption = "Personal Hygeine Indicator"
        Me.PatientDvaAdlPersonalHygeineInd.Size = New System.Drawing.Size(211, 19)
        Me.PatientDvaAdlPersonalHygeineInd.StyleController = Me.LayoutControl1
        toolTipTitleItem223.Text = "Personal Hygeine Indicator"
        toolTipItem217.LeftIndent = 6
        toolTipItem217.Text = "Indicates if the veteran requires assistance for Personal Hygiene (ADL) Activitie" &
    "s of daily living."
        superToolTip26.Items.Add(toolTipTitleItem223)
        superToolTip26.Items.Add(toolTipItem217)
        Me.PatientDvaAdlPersonalHygeineInd.SuperTip = superToolTip26
        Me.PatientDvaAdlPersonalHygeineInd.TabIndex = 56
        Me.PatientDvaAdlEatingInd.Location = New System.Drawing.Point(263, 154)
        Me.PatientDvaAdlEatingInd.Name = "PatientDvaAdlEatingInd"
        Me.PatientDvaAdlEatingInd.Properties.Caption = "Eating Indicator"
        Me.PatientDvaAdlEatingInd.Size = New System.Drawing.Size(278, 19)
        Me.PatientDvaAdlEatingInd.StyleController = Me.LayoutControl1
        toolTipTitleItem224.Text = "Eating Indicator"
        toolTipItem218.LeftIndent = 6
        toolTipItem218.Text = "Indicates if the veteran requires assistance for Eating (ADL) Activities of daily " &
    "living."
        superToolTip27.Items.Add(toolTipTitleItem224)
        superToolTip27.Items.Add(toolTipItem218)
        Me.PatientDvaAdlEatingInd.SuperTip = superToolTip27
        Me.PatientDvaAdlEatingInd.TabIndex = 55
        Me.PatientDvaAdlCognitiveBehavioralInd.Location = New System.Drawing.Point(48, 154)
        Me.PatientDvaAdlCognitiveBehavioralInd.Name = "PatientDvaAdlCognitiveBehavioralInd"
        Me.PatientDvaAdlCognitiveBehavioralInd.Properties.Caption = "Cognitive Behavioral Indicator"
        Me.PatientDvaAdlCognitiveBehavioralInd.Size = New System.Drawing.Size(211, 19)
        Me.PatientDvaAdlCognitiveBehavioralInd.StyleController = Me.LayoutControl1
        toolTipTitleItem225.Text = "Cognitive Behavioral Indicator"
        toolTipItem219.LeftIndent = 6
        toolTipItem219.Text = "Indicates if the veteran requires Cognitive Behavioral assistance for (ADL) Activ" &
    "ities of daily living."
        superToolTip28.Items.Add(toolTipTitleItem225)
        superToolTip28.Items.Add(toolTipItem219)
        Me.PatientDvaAdlCognitiveBehavioralInd.SuperTip = superToolTip28
        Me.PatientDvaAdlCognitiveBehavioralInd.TabIndex = 54
        Me.PatientDateOfBirth.EditValue = Nothing
        Me.PatientDateOfBirth.Location = New System.Drawing.Point(150, 70)
        Me.PatientDateOfBirth.Name = "PatientDateOfBirth"
        Me.PatientDateOfBirth.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.PatientDateOfBirth.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.PatientDateOfBirth.Properties.DisplayFormat.FormatString = "yyyy-MM-dd"
        Me.PatientDateOfBirth.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.PatientDateOfBirth.Properties.EditFormat.FormatString = "yyyy-MM-dd"
        Me.PatientDateOfBirth.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.PatientDateOfBirth.Properties.Mask.EditMask = "yyyy-MM-dd"
        Me.PatientDateOfBirth.Size = New System.Drawing.Size(142, 20)
        Me.PatientDateOfBirth.StyleController = Me.LayoutControl1
        Me.PatientDateOfBirth.TabIndex = 53
        Me.PatientAliasFamily.Location = New System.Drawing.Point(423, 214)
        Me.PatientAliasFamily.Name = "PatientAliasFamily"
        Me.PatientAliasFamily.Properties.MaxLength = 40
        Me.PatientAliasFamily.Size = New System.Drawing.Size(130, 20)
        Me.PatientAliasFamily.StyleController = Me.LayoutControl1
        toolTipTitleItem226.Text = "Alias - Family Name" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        toolTipItem220.LeftIndent = 6
        toolTipItem220.Text = "Patient s Family Name as known to the Provider for DVA if different to that known " &
    "by Medicare (or DVA)."
        toolTipTitleItem227.LeftIndent = 6
        toolTipTitleItem227.Text = "40 characters max."
        superToolTip29.Items.Add(toolTipTitleItem226)
        superToolTip29.Items.Add(toolTipItem220)
        superToolTip29.Items.Add(toolTipTitleItem227)
        Me.PatientAliasFamily.SuperTip = superToolTip29
        Me.PatientAliasFamily.TabIndex = 52
        Me.PatientAliasFirst.Location = New System.Drawing.Point(162, 214)
        Me.PatientAliasFirst.Name = "PatientAliasFirst"
        Me.PatientAliasFirst.Properties.MaxLength = 40
        Me.PatientAliasFirst.Size = New System.Drawing.Size(131, 20)
        Me.PatientAliasFirst.StyleController = Me.LayoutControl1
        toolTipTitleItem228.Text = "Alias - First Name"
        toolTipItem221.LeftIndent = 6
        toolTipItem221.Text = "Patients First Name as known to the Provider for DVA if different to that known b" &
    "y Medicare (or DVA)."
        toolTipTitleItem229.LeftIndent = 6
        toolTipTitleItem229.Text = "40 characters max."
        superToolTip30.Items.Add(toolTipTitleItem228)
        superToolTip30.Items.Add(toolTipItem221)
        superToolTip30.Items.Add(toolTipTitleItem229)
        Me.PatientAliasFirst.SuperTip = superToolTip30
        Me.PatientAliasFirst.TabIndex = 51
        Me.PatientAddressLocalityPostcode.Location = New System.Drawing.Point(162, 148)
        Me.PatientAddressLocalityPostcode.Name = "PatientAddressLocalityPostcode"
        Me.PatientAddressLocalityPostcode.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.PatientAddressLocalityPostcode.Properties.Columns.AddRange(New DevExpress.XtraEditors.Controls.LookUpColumnInfo() {New DevExpress.XtraEditors.Controls.LookUpColumnInfo("PostcodeGUID", "PostcodeGUID", 20, DevExpress.Utils.FormatType.None, "", False, DevExpress.Utils.HorzAlignment.[Default]), New DevExpress.XtraEditors.Controls.LookUpColumnInfo("Suburb", 50, "Suburb"), New DevExpress.XtraEditors.Controls.LookUpColumnInfo("Postcode_", "Postcode"), New DevExpress.XtraEditors.Controls.LookUpColumnInfo("StateText", "State")})
        Me.PatientAddressLocalityPostcode.Properties.DisplayMember = "Suburb"
        Me.PatientAddressLocalityPostcode.Properties.NullText = "Not Defined"
        Me.PatientAddressLocalityPostcode.Properties.ValueMember = "PostcodeGUID"
        Me.PatientAddressLocalityPostcode.Size = New System.Drawing.Size(391, 20)
        Me.PatientAddressLocalityPostcode.StyleController = Me.LayoutControl1
        Me.PatientAddressLocalityPostcode.TabIndex = 50
        Me.LocationType.Location = New System.Drawing.Point(150, 70)
        Me.LocationType.Name = "LocationType"
        Me.LocationType.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.LocationType.Properties.Items.AddRange(New Object() {"", "V: Home Visit", "H: Hospital", "R: Rooms", "N: Residential Care facility", "C: Community Health Centres"})
        Me.LocationType.Size = New System.Drawing.Size(219, 20)
        Me.LocationType.StyleController = Me.LayoutControl1
        toolTipTitleItem230.Text = "Location Type"
        toolTipItem222.LeftIndent = 6
        toolTipItem222.Text = resources.GetString("ToolTipItem25.Text")
        toolTipTitleItem231.LeftIndent = 6
        toolTipTitleItem231.Text = "See Options > Locations to set Location Type for each of your locations"
        superToolTip31.Items.Add(toolTipTitleItem230)
        superToolTip31.Items.Add(toolTipItem222)
        superToolTip31.Items.Add(toolTipTitleItem231)
        Me.LocationType.SuperTip = superToolTip31
        Me.LocationType.TabIndex = 49
        Me.LocationName.Location = New System.Drawing.Point(150, 46)
        Me.LocationName.Name = "LocationName"
        Me.LocationName.Size = New System.Drawing.Size(415, 20)
        Me.LocationName.StyleController = Me.LayoutControl1
        toolTipTitleItem232.Text = "Location Name"
        toolTipItem223.LeftIndent = 6
        toolTipItem223.Text = "The name of the treatment location (Hospital, Nursing home etc)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "DVA VAA Medicare BulkBill Required when location type is H"
        superToolTip32.Items.Add(toolTipTitleItem232)
        superToolTip32.Items.Add(toolTipItem223)
        Me.LocationName.SuperTip = superToolTip32
        Me.LocationName.TabIndex = 48
        Me.FlagsHospitalInd.Location = New System.Drawing.Point(295, 70)
        Me.FlagsHospitalInd.Name = "FlagsHospitalInd"
        Me.FlagsHospitalInd.Properties.Caption = "Hospital Indicator"
        Me.FlagsHospitalInd.Size = New System.Drawing.Size(270, 19)
        Me.FlagsHospitalInd.StyleController = Me.LayoutControl1
        toolTipTitleItem233.Text = "Hospital Indicator"
        toolTipItem224.LeftIndent = 6
        toolTipItem224.Text = "Indicates if service rendered in hospital or not. Note: if not set assumed the ser" &
    "vice was not rendered in hospital."
        superToolTip33.Items.Add(toolTipTitleItem233)
        superToolTip33.Items.Add(toolTipItem224)
        Me.FlagsHospitalInd.SuperTip = superToolTip33
        Me.FlagsHospitalInd.TabIndex = 22
        Me.FlagsCertifiedInd.Location = New System.Drawing.Point(421, 46)
        Me.FlagsCertifiedInd.Name = "FlagsCertifiedInd"
        Me.FlagsCertifiedInd.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.FlagsCertifiedInd.Properties.Items.AddRange(New Object() {"Y", "N"})
        Me.FlagsCertifiedInd.Size = New System.Drawing.Size(144, 20)
        Me.FlagsCertifiedInd.StyleController = Me.LayoutControl1
        toolTipTitleItem234.Text = "Certified Indicator"
        toolTipItem225.LeftIndent = 6
        toolTipItem225.Text = "Indicates the provider has certified the services within the claim have been provi" &
    "ded. Must be Y to submit the claim."
        superToolTip34.Items.Add(toolTipTitleItem234)
        superToolTip34.Items.Add(toolTipItem225)
        Me.FlagsCertifiedInd.SuperTip = superToolTip34
        Me.FlagsCertifiedInd.TabIndex = 21
        Me.FlagsTimeOfLodgement.EditValue = New Date(2016, 5, 17, 0, 0, 0, 0)
        Me.FlagsTimeOfLodgement.Location = New System.Drawing.Point(421, 93)
        Me.FlagsTimeOfLodgement.Name = "FlagsTimeOfLodgement"
        Me.FlagsTimeOfLodgement.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.FlagsTimeOfLodgement.Size = New System.Drawing.Size(144, 20)
        Me.FlagsTimeOfLodgement.StyleController = Me.LayoutControl1
        toolTipTitleItem235.Text = "Time of Lodgement"
        toolTipItem226.LeftIndent = 6
        toolTipItem226.Text = "The time of lodgement for the claim."
        superToolTip35.Items.Add(toolTipTitleItem235)
        superToolTip35.Items.Add(toolTipItem226)
        Me.FlagsTimeOfLodgement.SuperTip = superToolTip35
        Me.FlagsTimeOfLodgement.TabIndex = 20
        Me.FlagsDischargeDate.EditValue = Nothing
        Me.FlagsDischargeDate.Location = New System.Drawing.Point(421, 147)
        Me.FlagsDischargeDate.Name = "FlagsDischargeDate"
        Me.FlagsDischargeDate.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.FlagsDischargeDate.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.FlagsDischargeDate.Size = New System.Drawing.Size(132, 20)
        Me.FlagsDischargeDate.StyleController = Me.LayoutControl1
        toolTipTitleItem236.Text = "Discharge Date"
        toolTipItem227.LeftIndent = 6
        toolTipItem227.Text = "The date the patient was discharged from hospital."
        superToolTip36.Items.Add(toolTipTitleItem236)
        superToolTip36.Items.Add(toolTipItem227)
        Me.FlagsDischargeDate.SuperTip = superToolTip36
        Me.FlagsDischargeDate.TabIndex = 19
        Me.FlagsAdmissionDate.EditValue = Nothing
        Me.FlagsAdmissionDate.Location = New System.Drawing.Point(162, 147)
        Me.FlagsAdmissionDate.Name = "FlagsAdmissionDate"
        Me.FlagsAdmissionDate.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.FlagsAdmissionDate.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.FlagsAdmissionDate.Size = New System.Drawing.Size(129, 20)
        Me.FlagsAdmissionDate.StyleController = Me.LayoutControl1
        toolTipTitleItem237.Text = "Admission Date"
        toolTipItem228.LeftIndent = 6
        toolTipItem228.Text = "The date the patient was admitted to hospital, nursing service"
        superToolTip37.Items.Add(toolTipTitleItem237)
        superToolTip37.Items.Add(toolTipItem228)
        Me.FlagsAdmissionDate.SuperTip = superToolTip37
        Me.FlagsAdmissionDate.TabIndex = 18
        Me.FlagsDateOfLodgement.EditValue = Nothing
        Me.FlagsDateOfLodgement.Location = New System.Drawing.Point(150, 93)
        Me.FlagsDateOfLodgement.Name = "FlagsDateOfLodgement"
        Me.FlagsDateOfLodgement.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.FlagsDateOfLodgement.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.FlagsDateOfLodgement.Size = New System.Drawing.Size(141, 20)
        Me.FlagsDateOfLodgement.StyleController = Me.LayoutControl1
        toolTipTitleItem238.Text = "Date of Lodgement"
        toolTipItem229.LeftIndent = 6
        toolTipItem229.Text = "The date of lodgement of the claim. Note: Should be the computer system date when" &
    " the claim was created."
        superToolTip38.Items.Add(toolTipTitleItem238)
        superToolTip38.Items.Add(toolTipItem229)
        Me.FlagsDateOfLodgement.SuperTip = superToolTip38
        Me.FlagsDateOfLodgement.TabIndex = 17
        Me.FlagsServiceType.Location = New System.Drawing.Point(150, 46)
        Me.FlagsServiceType.Name = "FlagsServiceType"
        Me.FlagsServiceType.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.FlagsServiceType.Properties.Items.AddRange(New Object() {"P: Pathology services", "S: Specialist", "O: General", "F: Community Nursing", "G: Dental", "L: Optical", "I: Speech Pathology", "J: Allied", "K: Psych"})
        Me.FlagsServiceType.Size = New System.Drawing.Size(141, 20)
        Me.FlagsServiceType.StyleController = Me.LayoutControl1
        toolTipTitleItem239.Text = "Service Type"
        toolTipItem230.LeftIndent = 6
        toolTipItem230.Text = resources.GetString("ToolTipItem33.Text")
        superToolTip39.Items.Add(toolTipTitleItem239)
        superToolTip39.Items.Add(toolTipItem230)
        Me.FlagsServiceType.SuperTip = superToolTip39
        Me.FlagsServiceType.TabIndex = 16
        Me.FlagsAccountPaid.Location = New System.Drawing.Point(24, 70)
        Me.FlagsAccountPaid.Name = "FlagsAccountPaid"
        Me.FlagsAccountPaid.Properties.Caption = "Account Paid"
        Me.FlagsAccountPaid.Size = New System.Drawing.Size(267, 19)
        Me.FlagsAccountPaid.StyleController = Me.LayoutControl1
        toolTipTitleItem240.Text = "Account Paid"
        toolTipItem231.LeftIndent = 6
        toolTipItem231.Text = "Indicates whether or not an account has been paid in full."
        superToolTip40.Items.Add(toolTipTitleItem240)
        superToolTip40.Items.Add(toolTipItem231)
        Me.FlagsAccountPaid.SuperTip = superToolTip40
        Me.FlagsAccountPaid.TabIndex = 15
        Me.ClaimantMedicareReferenceNo.Location = New System.Drawing.Point(414, 172)
        Me.ClaimantMedicareReferenceNo.Name = "ClaimantMedicareReferenceNo"
        Me.ClaimantMedicareReferenceNo.Properties.MaxLength = 1
        Me.ClaimantMedicareReferenceNo.Size = New System.Drawing.Size(51, 20)
        Me.ClaimantMedicareReferenceNo.StyleController = Me.LayoutControl1
        toolTipTitleItem241.Text = "Claimant Medicare Ref."
        toolTipItem232.LeftIndent = 6
        toolTipItem232.Text = "The claimants individual Reference Number (found to the left of the claimants nam" &
    "e on their Medicare card), when the patient and claimant are not one and the sam" &
    "e."
        superToolTip41.Items.Add(toolTipTitleItem241)
        superToolTip41.Items.Add(toolTipItem232)
        Me.ClaimantMedicareReferenceNo.SuperTip = superToolTip41
        Me.ClaimantMedicareReferenceNo.TabIndex = 14
        Me.ClaimantMedicareNumber.Location = New System.Drawing.Point(155, 172)
        Me.ClaimantMedicareNumber.Name = "ClaimantMedicareNumber"
        Me.ClaimantMedicareNumber.Properties.MaxLength = 10
        Me.ClaimantMedicareNumber.Size = New System.Drawing.Size(136, 20)
        Me.ClaimantMedicareNumber.StyleController = Me.LayoutControl1
        toolTipTitleItem242.Text = "Claimant Medicare Number"
        toolTipItem233.LeftIndent = 6
        toolTipItem233.Text = "The claimants Medicare Card number when the patient and claimant are not one and t" &
    "he same."
        superToolTip42.Items.Add(toolTipTitleItem242)
        superToolTip42.Items.Add(toolTipItem233)
        Me.ClaimantMedicareNumber.SuperTip = superToolTip42
        Me.ClaimantMedicareNumber.TabIndex = 13
        Me.ClaimantDateOfBirth.EditValue = Nothing
        Me.ClaimantDateOfBirth.Location = New System.Drawing.Point(155, 148)
        Me.ClaimantDateOfBirth.Name = "ClaimantDateOfBirth"
        Me.ClaimantDateOfBirth.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.ClaimantDateOfBirth.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.ClaimantDateOfBirth.Properties.DisplayFormat.FormatString = "yyyy-MM-dd"
        Me.ClaimantDateOfBirth.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.ClaimantDateOfBirth.Properties.EditFormat.FormatString = "yyyy-MM-dd"
        Me.ClaimantDateOfBirth.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.ClaimantDateOfBirth.Properties.Mask.EditMask = "yyyy-MM-dd"
        Me.ClaimantDateOfBirth.Size = New System.Drawing.Size(108, 20)
        Me.ClaimantDateOfBirth.StyleController = Me.LayoutControl1
        toolTipTitleItem243.Text = "Claimant Date of Birth"
        toolTipItem234.LeftIndent = 6
        toolTipItem234.Text = "The claimants Date of Birth, where a claimant is specified."
        superToolTip43.Items.Add(toolTipTitleItem243)
        superToolTip43.Items.Add(toolTipItem234)
        Me.ClaimantDateOfBirth.SuperTip = superToolTip43
        Me.ClaimantDateOfBirth.TabIndex = 12
        Me.ClaimantNameFamily.Location = New System.Drawing.Point(155, 124)
        Me.ClaimantNameFamily.Name = "ClaimantNameFamily"
        Me.ClaimantNameFamily.Properties.MaxLength = 40
        Me.ClaimantNameFamily.Size = New System.Drawing.Size(136, 20)
        Me.ClaimantNameFamily.StyleController = Me.LayoutControl1
        toolTipTitleItem244.Text = "Claimant Family Name"
        toolTipItem235.LeftIndent = 6
        toolTipItem235.Text = "The claimants family name when the patient and the claimant are not one and the sa" &
    "me. Required if claimant is not the patient."
        toolTipTitleItem245.LeftIndent = 6
        toolTipTitleItem245.Text = "40 characters max."
        superToolTip44.Items.Add(toolTipTitleItem244)
        superToolTip44.Items.Add(toolTipItem235)
        superToolTip44.Items.Add(toolTipTitleItem245)
        Me.ClaimantNameFamily.SuperTip = superToolTip44
        Me.ClaimantNameFamily.TabIndex = 11
        Me.ClaimantNameFirst.Location = New System.Drawing.Point(155, 100)
        Me.ClaimantNameFirst.Name = "ClaimantNameFirst"
        Me.ClaimantNameFirst.Properties.MaxLength = 40
        Me.ClaimantNameFirst.Size = New System.Drawing.Size(136, 20)
        Me.ClaimantNameFirst.StyleController = Me.LayoutControl1
        toolTipTitleItem246.Text = "Claimant First Name"
        toolTipItem236.LeftIndent = 6
        toolTipItem236.Text = "The claimants first name when the patient and claimant are not one and the same. R" &
    "equired if claimant is not the patient"
        toolTipTitleItem247.LeftIndent = 6
        toolTipTitleItem247.Text = "40 characters"
        superToolTip45.Items.Add(toolTipTitleItem246)
        superToolTip45.Items.Add(toolTipItem236)
        superToolTip45.Items.Add(toolTipTitleItem247)
        Me.ClaimantNameFirst.SuperTip = superToolTip45
        Me.ClaimantNameFirst.TabIndex = 10
        Me.ClaimantAccountBSB.Location = New System.Drawing.Point(162, 400)
        Me.ClaimantAccountBSB.Name = "ClaimantAccountBSB"
        Me.ClaimantAccountBSB.Properties.MaxLength = 6
    End Sub
End Class
