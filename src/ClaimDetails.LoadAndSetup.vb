' Fills the claim details dialog from either a stored MedicareClaimHistory record or the in-memory
' _claimInfo object, turns off fields according to the payment method, and writes the edited
' patient values back into _claimInfo when the user confirms. The Load routines copy each section
' of the claim into its editors, and LoadPostcodes gives both locality lookups one shared,
' suburb-sorted postcode list. EnableDisableControls sets the window title from _paymentType and
' _clientName and runs one Setup routine, which only ever disables controls. The OK button stays
' disabled until the confirm box holds the text CONFIRM. btnOK_Click then validates and runs the
' Process routines before closing with an OK result.
Imports myPractice.Data

Imports DevExpress.Xpo
Imports DevExpress.XtraEditors.Mask
Imports DevExpress.XtraEditors
Imports Newtonsoft.Json

Partial Public Class ClaimDetails

    Inherits System.Windows.Forms.Form

#Region "Load"

    ''' <summary>
    ''' Shows the flags of a stored history record rather than _claimInfo, so every flag editor is
    ''' made read-only afterwards. Indicator fields go through Converters.BoolConverterReverse
    ''' before display, while dates, time and service type are copied as stored.
    ''' </summary>
    Private Sub LoadFlags(MedicareClaimHistory As MedicareClaimHistory)

        With MedicareClaimHistory
            Me.FlagsAccountPaid.EditValue = Converters.BoolConverterReverse(.flagsAccountPaid)
            Me.FlagsCertifiedInd.EditValue = .flagsCertifiedInd
            Me.FlagsDateOfLodgement.EditValue = .flagsDateOfLodgement
            Me.FlagsHospitalInd.EditValue = Converters.BoolConverterReverse(.flagsHospitalInd)
            Me.FlagsServiceType.EditValue = .flagsServiceType
            Me.FlagsTimeOfLodgement.EditValue = .flagsTimeOfLodgement
            Me.FlagsAdmissionDate.EditValue = .flagsAdmissionAdmissionDate
            Me.FlagsDischargeDate.EditValue = .flagsAdmissionDischargeDate
        End With

        ' ReadOnly stops edits but leaves the editors enabled. The group is then switched on so
        ' the stored values can be seen.
        Me.FlagsAccountPaid.ReadOnly = True
        Me.FlagsAdmissionDate.ReadOnly = True
        Me.FlagsCertifiedInd.ReadOnly = True
        Me.FlagsDateOfLodgement.ReadOnly = True
        Me.FlagsDischargeDate.ReadOnly = True
        Me.FlagsHospitalInd.ReadOnly = True
        Me.FlagsServiceType.ReadOnly = True
        Me.FlagsTimeOfLodgement.ReadOnly = True

        Me.lcgFlags.Enabled = True

    End Sub

    ''' <summary>
    ''' History-record version of LoadPatient: copies the stored patient fields straight onto the
    ''' editors and locks them, so the dialog shows the claim as it was recorded. Indicator fields
    ''' pass through Converters.BoolConverterReverse, and the Medicare number through
    ''' Main.CleanupMedicareNumber, the same cleanup the _claimInfo overload uses.
    ''' </summary>
    Private Sub LoadPatient(MedicareClaimHistory As MedicareClaimHistory)

        With MedicareClaimHistory

            Me.PatientDateOfBirth.EditValue = .patientDateOfBirth
            Me.PatientGender.EditValue = .patientGender
            Me.PatientNameFirst.EditValue = .patientNameFirst
            Me.PatientNameFamily.EditValue = .patientNameFamily
            Me.PatientAliasFamily.EditValue = .patientAliasFamily
            Me.PatientAliasFirst.EditValue = .patientAliasFirst
            ' The locality lookup is given its text, not an EditValue, so the display shows the
            ' stored locality whether or not a postcode row is matched.
            Me.PatientAddressLocalityPostcode.Text = .patientAddressLocality
            Me.PatientMedicareNumber.EditValue = Main.CleanupMedicareNumber(.patientMedicareNumber)
            Me.PatientMedicareReference.EditValue = .patientMedicareRef
            Me.PatientDvaDisability.EditValue = .patientDvaDisability
            Me.PatientDvaDisabilityInd.EditValue = Converters.BoolConverterReverse(.patientDvaDisabilityInd)
            Me.PatientDvaNumber.EditValue = .patientDvaNumber
            Me.PatientDvaAdlCognitiveBehavioralInd.EditValue = Converters.BoolConverterReverse(.patientDvaAdlCognitiveBehavioralInd)
            Me.PatientDvaAdlEatingInd.EditValue = Converters.BoolConverterReverse(.patientDvaAdlEatingInd)
            Me.PatientDvaAdlPersonalHygeineInd.EditValue = Converters.BoolConverterReverse(.patientDvaAdlPersonalHygieneInd)
            Me.PatientDvaAdlToiletingContinenceInd.EditValue = Converters.BoolConverterReverse(.patientDvaAdlToiletingContinenceInd)
            Me.PatientDvaAdlTool.EditValue = .patientDvaAdlTool
            Me.PatientDvaAdlTransferMobilityInd.EditValue = Converters.BoolConverterReverse(.patientDvaAdlTransferMobilityInd)

        End With

        Me.PatientAddressLocalityPostcode.ReadOnly = True
        Me.PatientAliasFamily.ReadOnly = True
        Me.PatientAliasFirst.ReadOnly = True
        Me.PatientDateOfBirth.ReadOnly = True
        Me.PatientDvaAdlCognitiveBehavioralInd.ReadOnly = True
        Me.PatientDvaAdlEatingInd.ReadOnly = True
        Me.PatientDvaAdlPersonalHygeineInd.ReadOnly = True
        Me.PatientDvaAdlToiletingContinenceInd.ReadOnly = True
        Me.PatientDvaAdlTool.ReadOnly = True
        Me.PatientDvaAdlTransferMobilityInd.ReadOnly = True
        Me.PatientDvaDisability.ReadOnly = True
        ' PatientDvaDisability is the only patient editor whose Enabled flag is set here, so it is
        ' on even if an earlier call disabled it.
        Me.PatientDvaDisability.Enabled = True
        Me.PatientDvaDisabilityInd.ReadOnly = True
        Me.PatientDvaNumber.ReadOnly = True
        Me.PatientGender.ReadOnly = True
        Me.PatientMedicareNumber.ReadOnly = True
        Me.PatientMedicareReference.ReadOnly = True
        Me.PatientNameFamily.ReadOnly = True
        Me.PatientNameFirst.ReadOnly = True

        ' These groups include lcgDVA and lcgPatientAddress, which SetupBulkBill and SetupMedicare
        ' disable. If this runs after EnableDisableControls, those groups end up enabled again.
        Me.lcgPatient.Enabled = True
        Me.lcgDVA.Enabled = True
        Me.lcgPatientDvaAdl.Enabled = True
        Me.lcgPatientDva.Enabled = True
        Me.lcgPatientAddress.Enabled = True

    End Sub

    ''' <summary>
    ''' Copies _claimInfo.patient into the editors. Each nested part (name, alias, address,
    ''' medicare, dva, adl) is checked for Nothing, so a missing part leaves its editors unchanged
    ''' instead of throwing. Unlike the history overload, DVA indicators are assigned without
    ''' conversion and no field is made read-only, so the user can edit them.
    ''' </summary>
    Private Sub LoadPatient()

        If Not IsNothing(_claimInfo.patient) Then

            With _claimInfo.patient

                Me.PatientDateOfBirth.EditValue = .dateOfBirth
                Me.PatientGender.EditValue = .gender

                If Not IsNothing(.name) Then
                    Me.PatientNameFirst.EditValue = .name.first
                    Me.PatientNameFamily.EditValue = .name.family
                End If

                If Not IsNothing(.alias) Then
                    Me.PatientAliasFamily.EditValue = .alias.family
                    Me.PatientAliasFirst.EditValue = .alias.first
                End If

                If Not IsNothing(.address) Then
                    Me.PatientAddressLocalityPostcode.Text = .address.locality
                End If

                If Not IsNothing(.medicare) Then
                    Me.PatientMedicareNumber.EditValue = Main.CleanupMedicareNumber(.medicare.number)
                    Me.PatientMedicareReference.EditValue = .medicare.ref
                End If

                If Not IsNothing(.dva) Then
                    Me.PatientDvaDisability.EditValue = .dva.disability
                    Me.PatientDvaDisabilityInd.EditValue = .dva.disabilityInd
                    Me.PatientDvaNumber.EditValue = .dva.number
                    ' The ADL block is nested inside the DVA check because adl hangs off dva. A
                    ' claim with dva but no adl still fills the disability and number fields.
                    If Not IsNothing(.dva.adl) Then
                        Me.PatientDvaAdlCognitiveBehavioralInd.EditValue = .dva.adl.cognitiveBehavioralInd
                        Me.PatientDvaAdlEatingInd.EditValue = .dva.adl.eatingInd
                        Me.PatientDvaAdlPersonalHygeineInd.EditValue = .dva.adl.personalHygieneInd
                        Me.PatientDvaAdlToiletingContinenceInd.EditValue = .dva.adl.toiletingContinenceInd
                        Me.PatientDvaAdlTool.EditValue = .dva.adl.tool
                        Me.PatientDvaAdlTransferMobilityInd.EditValue = .dva.adl.transferMobilityInd
                    End If
                End If

            End With

        End If

    End Sub

    ''' <summary>
    ''' Loads the claimant's date of birth, bank, address, Medicare and name details from
    ''' _claimInfo.claimant, skipping any part that is Nothing. The claimant Medicare number is
    ''' shown raw, not passed through Main.CleanupMedicareNumber as the patient's is.
    ''' </summary>
    Private Sub LoadClaimant()

        If Not IsNothing(_claimInfo.claimant) Then

            With _claimInfo.claimant

                Me.ClaimantDateOfBirth.EditValue = .dateOfBirth

                If Not IsNothing(.bank) Then
                    Me.ClaimantAccountBSB.EditValue = .bank.bsb
                    Me.ClaimantAccountName.EditValue = .bank.accountName
                    Me.ClaimantAccountNumber.EditValue = .bank.accountNumber
                End If

                If Not IsNothing(.address) Then
                    Me.ClaimantAddressLine1.EditValue = .address.line1
                    Me.ClaimantAddressLine2.EditValue = .address.line2
                    Me.ClaimantAddressLocalityPostcode.Text = .address.locality
                End If

                If Not IsNothing(.medicare) Then
                    Me.ClaimantMedicareNumber.EditValue = .medicare.number
                    Me.ClaimantMedicareReferenceNo.EditValue = .medicare.ref
                End If

                If Not IsNothing(.name) Then
                    Me.ClaimantNameFamily.EditValue = .name.family
                    Me.ClaimantNameFirst.EditValue = .name.first
                End If

            End With

        End If

    End Sub

    ''' <summary>
    ''' Loads flags from _claimInfo.flags without conversion or locking. Admission and discharge
    ''' dates are only filled when the admission object exists.
    ''' </summary>
    Private Sub LoadFlags()

        If Not IsNothing(_claimInfo.flags) Then

            With _claimInfo.flags

                Me.FlagsAccountPaid.EditValue = .accountPaid
                Me.FlagsCertifiedInd.EditValue = .certifiedInd
                Me.FlagsDateOfLodgement.EditValue = .dateOfLodgement
                Me.FlagsHospitalInd.EditValue = .hospitalInd
                Me.FlagsServiceType.EditValue = .serviceType
                Me.FlagsTimeOfLodgement.EditValue = .timeOfLodgement

                If Not IsNothing(.admission) Then
                    Me.FlagsAdmissionDate.EditValue = .admission.admissiondate
                    Me.FlagsDischargeDate.EditValue = .admission.dischargeDate
                End If

            End With

        End If

    End Sub

    ''' <summary>
    ''' Copies location name and type when _claimInfo.location is present; otherwise both editors
    ''' keep their current values.
    ''' </summary>
    Private Sub LoadLocation()

        If Not IsNothing(_claimInfo.location) Then

            With _claimInfo.location

                Me.LocationName.EditValue = .name
                Me.LocationType.EditValue = .type

            End With

        End If

    End Sub

    ''' <summary>
    ''' Copies payee and servicing provider values when _claimInfo.provider is present.
    ''' </summary>
    Private Sub LoadProvider()

        If Not IsNothing(_claimInfo.provider) Then

            With _claimInfo.provider

                Me.ProviderPayee.EditValue = .payee
                Me.ProviderServicing.EditValue = .servicing

            End With

        End If

    End Sub

    ''' <summary>
    ''' Fills the six referral editors from _claimInfo.referral when it exists, including the period
    ''' and its type as separate values.
    ''' </summary>
    Private Sub LoadReferral()

        If Not IsNothing(_claimInfo.referral) Then

            With _claimInfo.referral

                Me.ReferralDate.EditValue = .date
                Me.ReferralOverrideCode.EditValue = .overrideCode
                Me.ReferralPeriod.EditValue = .period
                Me.ReferralPeriodType.EditValue = .periodType
                Me.ReferralProvider.EditValue = .provider
                Me.ReferralProviderType.EditValue = .providerType

            End With

        End If

    End Sub

    ''' <summary>
    ''' Fills the request editors from _claimInfo.request when it exists. The request kind comes
    ''' from the requestType member.
    ''' </summary>
    Private Sub LoadRequest()

        If Not IsNothing(_claimInfo.request) Then

            With _claimInfo.request

                Me.RequestDate.EditValue = .date
                Me.RequestOverrideCode.EditValue = .overrideCode
                Me.RequestProvider.EditValue = .provider
                Me.RequestProviderType.EditValue = .providerType
                Me.RequestType.EditValue = .requestType

            End With

        End If

    End Sub

    ''' <summary>
    ''' Loads every Postcode row through a new unit of work on the default data layer, sorted by
    ''' Suburb ascending, and binds both locality lookups to it. The Nothing criteria means no
    ''' filter is applied. Both editors share the same collection object, so they list identical
    ''' rows in the same order.
    ''' </summary>
    Private Sub LoadPostcodes()

        Dim uow As New UnitOfWork(XpoDefault.DataLayer)

        Dim sortSuburb As New SortProperty(Postcode.Fields.Suburb, DevExpress.Xpo.DB.SortingDirection.Ascending)

        ' Fetch all postcodes and sort them
        Dim postcodes As XPCollection(Of Postcode) = New XPCollection(Of Postcode)(uow, Nothing, New SortProperty() {sortSuburb})

        ' Set gridcontrol datasource
        Me.PatientAddressLocalityPostcode.Properties.DataSource = postcodes
        ' ProcessPatient later reads the "Suburb" and "Postcode_" columns of the selected row from
        ' this data source.
        Me.ClaimantAddressLocalityPostcode.Properties.DataSource = postcodes

    End Sub

#End Region

#Region "Process"

    ''' <summary>
    ''' Puts the dialog into its starting state for the current payment type. It disables OK, clears
    ''' the confirm text, titles the window, and applies the matching Setup routine. For a DVA claim
    ''' the title becomes "Claim Details - DVA - " followed by _clientName. The result is "0" when a
    ''' Setup routine succeeds and "-1" when it throws. It is also "-1" when _paymentType matches
    ''' none of the four cases, because rc keeps its starting value.
    ''' </summary>
    Private Function EnableDisableControls() As String

        ' Initalise for procesing conditions
        Dim rc As Integer = -1

        ' Disable OK button
        btnOK.Enabled = False
        ' Clearing the text raises TextChanged, which also keeps OK disabled. The user has to type
        ' the confirmation again each time this runs.
        ConfirmTextBox.Text = ""

        ' Set the title to include the payment type
        Select Case _paymentType

            Case PayMethod.BulkBill
                Me.Text = String.Format("Claim Details - {0} - {1}", "Bulk Bill", _clientName)
                rc = SetupBulkBill()
            Case PayMethod.DVA
                Me.Text = String.Format("Claim Details - {0} - {1}", "DVA", _clientName)
                rc = SetupDVA()
            Case PayMethod.Medicare
                Me.Text = String.Format("Claim Details - {0} - {1}", "Medicare", _clientName)
                rc = SetupMedicare()
            Case PayMethod.VAA
                Me.Text = String.Format("Claim Details - {0} - {1}", "VAA - Veterans Affairs (Allied)", _clientName)
                rc = SetupVAA()

        End Select

        Return rc.ToString
        
    End Function

#Region "Payment Methods"

    ''' <summary>
    ''' Disables the claimant group, most lodgement and admission flags, some item fields, patient
    ''' address, alias and DVA groups, gender and the request override code. Any exception returns
    ''' -1 and skips the rest. None of the Setup routines re-enable anything, so running a second
    ''' one keeps the first one's disabled controls.
    ''' </summary>
    Private Function SetupBulkBill() As Integer

        Try

            ' *****************************************************************
            '   Disable all unused controls/fields

            '   Claimant
            Me.lcgClaimant.Enabled = False

            '   Flags
            Me.FlagsAccountPaid.Enabled = False
            Me.FlagsAdmissionDate.Enabled = False
            ' Admission date is turned off at the editor, but discharge date through its layout
            ' item.
            Me.FlagsDischargeDateLayoutItem.Enabled = False
            Me.FlagsCertifiedInd.Enabled = False
            Me.FlagsDateOfLodgement.Enabled = False
            Me.FlagsTimeOfLodgement.Enabled = False

            '   Item
            Me.ItemDentalJaw.Enabled = False
            Me.ItemDistance.Enabled = False
            Me.ItemOpticalScript.Enabled = False
            Me.ItemPatientContributionAmount.Enabled = False
            Me.ItemSecondDeviceInd.Enabled = False

            '   Patient Address
            Me.lcgPatientAddress.Enabled = False

            '   Patient Aliases
            Me.lcgPatientAlias.Enabled = False

            '   DVA
            Me.lcgDVA.Enabled = False

            '   Patient
            Me.PatientGender.Enabled = False

            '   Request
            Me.RequestOverrideCode.Enabled = False

            ' *****************************************************************

        Catch ex As Exception
            Return -1
        End Try

        Return 0

    End Function

    ''' <summary>
    ''' DVA setup keeps patient address, alias and DVA number usable, but disables the ADL group and
    ''' the patient Medicare number and reference. The dental item group and the request type are
    ''' disabled as well.
    ''' </summary>
    Private Function SetupDVA() As Integer

        Try

            ' *****************************************************************
            '   Disable all unused controls/fields

            '   Claimant
            Me.lcgClaimant.Enabled = False

            '   Flags
            Me.FlagsAccountPaid.Enabled = False
            Me.FlagsAdmissionDate.Enabled = False
            Me.FlagsDischargeDateLayoutItem.Enabled = False
            Me.FlagsDateOfLodgement.Enabled = False
            Me.FlagsTimeOfLodgement.Enabled = False

            '   Item - Dental
            Me.lcgItemDental.Enabled = False

            '   Item - other
            Me.ItemAfterCareOverride.Enabled = False
            Me.ItemDuration.Enabled = False
            Me.ItemOpticalScript.Enabled = False
            Me.ItemPatientContributionAmount.Enabled = False
            Me.ItemRestrictiveOverride.Enabled = False
            Me.ItemSecondDeviceInd.Enabled = False


            '   Patient ADL
            Me.lcgPatientDvaAdl.Enabled = False

            '   Patient Medicare
            Me.PatientMedicareNumber.Enabled = False
            Me.PatientMedicareReference.Enabled = False

            '   Request
            Me.RequestOverrideCode.Enabled = False
            Me.RequestType.Enabled = False

        Catch ex As Exception
            Return -1
        End Try

        Return 0

    End Function

    ''' <summary>
    ''' Medicare setup is the only one that leaves the claimant group and FlagsAccountPaid enabled.
    ''' It turns off certified indicator, service type, location type and the dental group.
    ''' </summary>
    Private Function SetupMedicare() As Integer

        Try

            ' *****************************************************************
            '   Disable all unused controls/fields

            '   Flags
            Me.FlagsAdmissionDate.Enabled = False
            Me.FlagsDischargeDateLayoutItem.Enabled = False
            Me.FlagsCertifiedInd.Enabled = False
            Me.FlagsServiceType.Enabled = False

            '   Item - Dental
            Me.lcgItemDental.Enabled = False

            '   Item - other
            Me.ItemDistance.Enabled = False
            Me.ItemOpticalScript.Enabled = False
            Me.ItemSecondDeviceInd.Enabled = False

            '   Location
            Me.LocationType.Enabled = False

            '   Patient Address
            Me.lcgPatientAddress.Enabled = False

            '   Patient Aliases
            Me.lcgPatientAlias.Enabled = False

            '   DVA
            Me.lcgDVA.Enabled = False

            '   Patient
            Me.PatientGender.Enabled = False

            '   Request
            Me.RequestOverrideCode.Enabled = False

            ' *****************************************************************

        Catch ex As Exception
            Return -1
        End Try

        Return 0

    End Function

    ''' <summary>
    ''' VAA setup keeps admission and discharge dates, the DVA group with ADL, and the request
    ''' override code enabled. It disables the claimant group, lodgement flags, the patient Medicare
    ''' fields and request type.
    ''' </summary>
    Private Function SetupVAA() As Integer

        Try

            ' *****************************************************************
            '   Disable all unused controls/fields

            '   Claimant
            Me.lcgClaimant.Enabled = False

            '   Flags
            Me.FlagsAccountPaid.Enabled = False
            Me.FlagsDateOfLodgement.Enabled = False
            Me.FlagsTimeOfLodgement.Enabled = False

            '   Item
            Me.ItemAfterCareOverride.Enabled = False
            Me.ItemPatientContributionAmount.Enabled = False
            Me.ItemRestrictiveOverride.Enabled = False

            '   Patient Medicare
            Me.PatientMedicareNumber.Enabled = False
            Me.PatientMedicareReference.Enabled = False

            '   Request
            Me.RequestType.Enabled = False

            ' *****************************************************************

        Catch ex As Exception
            Return -1
        End Try

        Return 0

    End Function

#End Region

    ''' <summary>
    ''' Runs the DxValidationProvider1 rules first. AndAlso means ValidateFields runs only if those
    ''' pass, and ValidateNumber runs only if both succeed. Only a fully valid form is written back
    ''' into _claimInfo and closed with an OK result.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click

        Dim isValid As Boolean = DxValidationProvider1.Validate() AndAlso ValidateFields()

        If isValid Then
            isValid = ValidateNumber()
        End If

        If isValid Then

            ' Collect and serialise the form entries
            ProcessPatient()
            ProcessClaimant()
            ProcessFlags()
            ProcessLocation()
            ProcessProvider()
            ProcessReferral()
            ProcessRequest()

            DialogResult = Windows.Forms.DialogResult.OK

            ' Close the form
            Me.Close()

        Else

            ' Do not close the form
            DialogResult = Windows.Forms.DialogResult.None

        End If

    End Sub

    ''' <summary>
    ''' Acts as a confirmation gate for OK. Only text equal to CONFIRM enables the button, and any
    ''' other text, including an added space, disables it again.
    ''' </summary>
    Private Sub ConfirmTextBox_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ConfirmTextBox.TextChanged

        If Me.ConfirmTextBox.Text = "CONFIRM" Then
            Me.btnOK.Enabled = True
        Else
            ' Disable OK button
            Me.btnOK.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Closes with a Cancel result without running any Process routine, so _claimInfo keeps the
    ''' values it had before the dialog's edits.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        DialogResult = Windows.Forms.DialogResult.Cancel

        ' Close the form
        Me.Close()

    End Sub

#Region "Serialise"

    ''' <summary>
    ''' Writes the patient editors back into existing parts of _claimInfo.patient. Parts that are
    ''' Nothing are skipped, so edits to their fields are dropped rather than creating new objects.
    ''' Date of birth and gender are always overwritten, even with an empty value.
    ''' </summary>
    Private Sub ProcessPatient()

        If Not IsNothing(_claimInfo.patient) Then

            With _claimInfo.patient

                If Not IsNothing(.name) Then
                    .name.first = Me.PatientNameFirst.EditValue
                    .name.family = Me.PatientNameFamily.EditValue
                End If

                If Not IsNothing(.alias) Then
                    .alias.family = Me.PatientAliasFamily.EditValue
                    .alias.first = Me.PatientAliasFirst.EditValue
                End If

                ' Locality and postcode come from the selected lookup row, not the displayed text.
                ' With nothing selected the stored address is kept unchanged.
                If Not IsNothing(.address) AndAlso Not IsNothing(Me.PatientAddressLocalityPostcode.EditValue) Then
                    .address.locality = Me.PatientAddressLocalityPostcode.GetColumnValue("Suburb")
                    .address.postcode = Me.PatientAddressLocalityPostcode.GetColumnValue("Postcode_")
                End If

                .dateOfBirth = Me.PatientDateOfBirth.EditValue

                If Not IsNothing(.dva) Then
                    If Not IsNothing(.dva.adl) Then
                        .dva.adl.cognitiveBehavioralInd = Me.PatientDvaAdlCognitiveBehavioralInd.EditValue
                        .dva.adl.eatingInd = Me.PatientDvaAdlEatingInd.EditValue
                        .dva.adl.personalHygieneInd = Me.PatientDvaAdlPersonalHygeineInd.EditValue
                        .dva.adl.toiletingContinenceInd = Me.PatientDvaAdlToiletingContinenceInd.EditValue
                        ' Only the first character of the tool value is stored, so "ABC" is saved
                        ' as "A". An empty value leaves the previous tool in place.
                        If Not String.IsNullOrEmpty(Me.PatientDvaAdlTool.EditValue) Then
                            .dva.adl.tool = Mid(Me.PatientDvaAdlTool.EditValue, 1, 1)
                        End If
                        .dva.adl.transferMobilityInd = Me.PatientDvaAdlTransferMobilityInd.EditValue
                    End If
                    ' Disability details are kept only when the indicator is "Y". Any other value
                    ' clears both the indicator and the disability text to Nothing, so a stale
                    ' disability is not sent.
                    If Me.PatientDvaDisabilityInd.EditValue = "Y" Then
                        .dva.disabilityInd = Me.PatientDvaDisabilityInd.EditValue
                        .dva.disability = Me.PatientDvaDisability.EditValue
                    Else
                        .dva.disabilityInd = Nothing
                        .dva.disability = Nothing
                    End If
                    .dva.number = Me.PatientDvaNumber.EditValue
                End If

                .gender = Me.PatientGender.EditValue

                ' The Medicare number is stored as entered, without the Main.CleanupMedicareNumber
                ' step applied on load.
                If Not IsNothing(.medicare) Then
                    .medicare.number = Me.PatientMedicareNumber.EditValue
                    .medicare.ref = Me.PatientMedicareReference.EditValue
                End If

            End With

        End If

    End Sub

#End Region

#End Region

End Class
