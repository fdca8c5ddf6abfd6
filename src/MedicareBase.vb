' Builds and records Medicare claim data for an invoice. MedicareBase holds the claim's parts
' (flags, claimant, patient, provider, items, referral, request and location) as public
' properties, while the ledger records and working state are kept out of JSON output. GetProvider
' fills the servicing provider number (and for VAA or DVA the payee) and the auth group from
' ProviderDetails. RecordResult then writes one MedicareClaimHistory row per item from
' _claimResult and links earlier claims for the same invoice item. All database work goes through
' one UnitOfWork taken from the invoice's session, so invoice must be set before any query runs.
Imports myPractice.Data
Imports DevExpress.Xpo
Imports DevExpress.Data.Filtering

Public Class MedicareBase
    ''' <summary>
    ''' Messages that GetProvider hands back through its resultMessage argument when it returns -1.
    ''' </summary>
    Public Const strNoProviderIDFound = "No Medicare Online Provider Number found for this Practitioner at the Invoice location. Please enter a Provider Number in Options > User Administration before attempting to process a claim."
    Public Const strNoAuthGroupIDFound = "No Medicare Online Authorisation Group found for this Practitioner at the Invoice location. Please enter a Auth Group in Options > User Administration before attempting to process a claim."
    Public Property type As String
    ''' <summary>
    ''' The nested parts start as new empty objects, so RecordResult can read them without setting
    ''' them first. Only claimant and items have no initializer here.
    ''' </summary>
    Public Property flags As New flags
    Public Property claimant As claimant
    Public Property patient As New patient
    Public Property provider As New provider
    ''' <summary>
    ''' Created in the constructor. RecordResult writes one history row for each entry, so an empty
    ''' list records nothing.
    ''' </summary>
    Public Property items As List(Of item)
    Public Property referral As New referral
    Public Property request As New request
    Public Property location As New location
    ''' <summary>
    ''' Marked to be left out of JSON output. The invoice supplies the session, client, practitioner
    ''' and location that the database methods rely on.
    ''' </summary>
    <Newtonsoft.Json.JsonIgnore>
    Friend invoice As GeneralLedger
    <Newtonsoft.Json.JsonIgnore>
    Friend payment As GeneralLedger
    ''' <summary>
    ''' Cached by the UOW property so that every query and new history row shares one unit of work.
    ''' </summary>
    Private _uOW As UnitOfWork
    ''' <summary>
    ''' Set by GetProvider from the matching provider's auth group, then copied to each history row
    ''' by RecordResult.
    ''' </summary>
    Friend _authgroup As Integer
    Friend _ItemReferral As myPractice.Data.Referral
    ''' <summary>
    ''' Must be assigned before RecordResult runs, because its claimId, status, message and
    ''' transactionId are read for every item.
    ''' </summary>
    Friend _claimResult As ClaimingResults.ClaimResult
    Public Sub New()
        items = New List(Of item)
    End Sub

    ''' <summary>
    ''' Returns an empty string when the appointment has no successful claim. Otherwise it returns
    ''' two lines with the first match's claim ID and its record date, formatted as dd/MM/yy.
    ''' </summary>
    Friend Function AppointmentPreviouslyClaimed(Appt As Appointments) As String
        Dim ret As String = ""
        ' A claim counts only if it has a non-zero ClaimID and a non-empty ClaimTransactionID, and
        ' is not marked CannotResubmit.
        Dim ClaimsHistory As XPCollection(Of MedicareClaimHistory) = New XPCollection(Of MedicareClaimHistory)(UOW, DevExpress.Data.Filtering.CriteriaOperator.Parse(String.Format("Appointment = '{0}' AND ClaimID <> 0 AND NOT IsNullOrEmpty(ClaimTransactionID) AND NOT CannotResubmit", Appt.AppointmentGUID.ToString)))
        If ClaimsHistory.Count > 0 Then
            ' existing claim success, return the claimID
            ret = "Claim ID: " & ClaimsHistory(0).ClaimID & vbCrLf & "Claim Date: " & ClaimsHistory(0).RecordDateTime.ToString("dd/MM/yy")
        End If
        Return ret
    End Function
    ''' <summary>
    ''' Lazily takes the invoice's session on first use, so reading it before invoice is assigned
    ''' has nothing to draw from.
    ''' </summary>
    Friend ReadOnly Property UOW As UnitOfWork
        Get
            If IsNothing(_uOW) Then
                _uOW = invoice.Session
            End If
            Return _uOW
        End Get
    End Property

    ''' <summary>
    ''' Creates and commits one MedicareClaimHistory per item. Each row copies the claim result, the
    ''' item details and the claim-level parts (claimant, flags, location, patient, provider,
    ''' referral, request). Earlier claims for the same invoice item are then marked as resubmitted.
    ''' </summary>
    Friend Sub RecordResult()
        For Each item In items
            Dim MedHistItem As New MedicareClaimHistory(UOW)
            With MedHistItem
                .Appointment = item._Appointment
                .Referral = _ItemReferral
                .ChargeAmount = Convert.ToDouble(item._ItemNettPriceMP)
                .ClaimID = _claimResult.claimId
                ' A rejected claim (claimId 0) that has errors stores only the first error, as
                ' "field: message". In every other case the result's own message is stored.
                If .ClaimID = 0 AndAlso Not IsNothing(_claimResult.errors) AndAlso _claimResult.errors.Count > 0 Then
                    .ClaimMessage = $"{_claimResult.errors(0).field}: {_claimResult.errors(0).message}"
                Else
                    .ClaimMessage = _claimResult.message
                End If
                .ClaimStatus = _claimResult.status
                .ClaimTransactionID = _claimResult.transactionId
                .Client = invoice.Client
                .Invoice = invoice
                .InvoiceItem = item._InvoiceItem
                .Payment = payment
                .ItemCode = item.itemNumber
                .itemAfterCareOverride = BoolConverter(item.afterCareOverride)
                .itemDate = item.date
                If Not IsNothing(item.dental) Then
                    .itemDentalJaw = item.dental.jaw
                    .itemDentalNumberOfTeeth = item.dental.numberOfTeeth
                    .itemDentalTooth = item.dental.tooth
                End If
                .itemDistance = item.distance
                .itemDuplicateServiceOverride = BoolConverter(item.duplicateServiceOverride)
                .itemDuration = item.duration
                .itemEquipmentId = item.equipmentId
                .itemFieldQuantity = item.fieldQuantity
                .itemItemNumber = item.itemNumber
                .itemLspNumber = item.lspNumber
                .itemMultipleProcedureOverride = BoolConverter(item.multipleProcedureOverride)
                .itemNumberOfPatients = item.numberOfPatients
                .itemOpticalScript = item.opticalScript
                If Not IsNothing(item.pathology) Then
                    .itemPathologyAccessionDateTime = item.pathology.accessionDateTime
                    .itemPathologyCollectionDateTime = item.pathology.collectionDateTime
                End If
                .itemPatientContributionAmount = Convert.ToInt32(item.patientContributionAmount)
                .itemRestrictiveOverride = item.restrictiveOverride
                .itemSCPId = item.SCPId
                .itemSecondDeviceInd = BoolConverter(item.secondDeviceInd)
                .itemSelfDeemedCode = item.selfDeemedCode
                .itemServiceText = item.serviceText
                .itemTime = item.time
                .ItemIndex = item._ItemIndex
                ' The referring provider number comes from the item's own referral. The row's
                ' Referral field, by contrast, is set from _ItemReferral for every item.
                If Not IsNothing(item._Referral) Then .ReferringProviderID = item._Referral.Referrers.ReferrerProviderID
                .ClaimAmount = item._ScheduledFeeMBS
                .RecordDateTime = Now
                .ClaimType = type
                .ClaimTransactionID = _claimResult.transactionId
                .AuthGroupID = _authgroup
                ' Claimant details are copied only when a claimant is set and its date of birth is
                ' not empty. Within that, each sub-part is copied only when present.
                If Not IsNothing(claimant) AndAlso Not claimant.dateOfBirth.Equals(String.Empty) Then
                    If Not IsNothing(claimant.address) Then
                        .claimantAddressLine1 = claimant.address.line1
                        .claimantAddressLine2 = claimant.address.line2
                        .claimantAddressLocality = claimant.address.locality
                        .claimantAddressPostcode = claimant.address.postcode
                    End If
                    If Not IsNothing(claimant.bank) Then
                        .claimantBankAccountName = claimant.bank.accountName
                        .claimantBankAccountNumber = claimant.bank.accountNumber
                        .claimantBankBSB = claimant.bank.bsb
                    End If
                    .claimantDateOfBirth = DateConverter(claimant.dateOfBirth)
                    If Not IsNothing(claimant.name) Then
                        .claimantFamilyName = claimant.name.family
                        .claimantFirstName = claimant.name.first
                    End If
                    If Not IsNothing(claimant.medicare) Then
                        .claimantMedicareNumber = claimant.medicare.number
                        .claimantMedicareRef = claimant.medicare.ref
                    End If
                End If
                If Not IsNothing(flags) Then
                    .flagsAccountPaid = BoolConverter(flags.accountPaid)
                    .flagsCertifiedInd = flags.certifiedInd
                    .flagsDateOfLodgement = DateConverter(flags.dateOfLodgement)
                    .flagsHospitalInd = BoolConverter(flags.hospitalInd)
                    .flagsServiceType = flags.serviceType
                    .flagsTimeOfLodgement = flags.timeOfLodgement
                    If Not IsNothing(flags.admission) Then
                        .flagsAdmissionAdmissionDate = DateConverter(flags.admission.admissiondate)
                        .flagsAdmissionDischargeDate = DateConverter(flags.admission.dischargeDate)
                    End If
                End If
                ' Not null-checked like the other parts. This depends on location keeping its New
                ' initializer or being assigned a value.
                .locationName = location.name
                .locationType = location.type
                If Not IsNothing(patient) Then
                    .patientGender = patient.gender
                    .patientDateOfBirth = DateConverter(patient.dateOfBirth)
                    If Not IsNothing(patient.address) Then
                        .patientAddressLocality = patient.address.locality
                        .patientAddressPostcode = patient.address.postcode
                    End If
                    If Not IsNothing(patient.alias) Then
                        .patientAliasFamily = patient.alias.family
                        .patientAliasFirst = patient.alias.first
                    End If
                    If Not IsNothing(patient.dva) Then
                        .patientDvaDisability = patient.dva.disability
                        .patientDvaDisabilityInd = patient.dva.disabilityInd
                        .patientDvaNumber = patient.dva.number
                        If Not IsNothing(patient.dva.adl) Then
                            .patientDvaAdlCognitiveBehavioralInd = BoolConverter(patient.dva.adl.cognitiveBehavioralInd)
                            .patientDvaAdlEatingInd = BoolConverter(patient.dva.adl.eatingInd)
                            .patientDvaAdlPersonalHygieneInd = BoolConverter(patient.dva.adl.personalHygieneInd)
                            .patientDvaAdlToiletingContinenceInd = BoolConverter(patient.dva.adl.toiletingContinenceInd)
                            .patientDvaAdlTool = patient.dva.adl.tool
                            .patientDvaAdlTransferMobilityInd = BoolConverter(patient.dva.adl.transferMobilityInd)
                        End If
                    End If
                    If Not IsNothing(patient.medicare) Then
                        .patientMedicareNumber = patient.medicare.number
                        .patientMedicareRef = patient.medicare.ref
                    End If
                    If Not IsNothing(patient.name) Then
                        .patientNameFamily = patient.name.family
                        .patientNameFirst = patient.name.first
                        .patientNameSecond = patient.name.second
                    End If
                End If
                If Not IsNothing(provider) Then
                    .providerPayee = provider.payee
                    .ServicingProviderID = provider.servicing
                End If
                If Not IsNothing(referral) Then
                    .referralDate = DateConverter(referral.date)
                    .referralOverrideCode = referral.overrideCode
                    .referralPeriod = referral.period
                    .referralPeriodType = referral.periodType
                    .referralProviderType = referral.providerType
                End If
                If Not IsNothing(request) Then
                    .requestDate = DateConverter(request.date)
                    .requestOverrideCode = request.overrideCode
                    .requestProvider = request.provider
                    .requestProviderType = request.providerType
                    .requestRequestType = request.requestType
                End If
                ' Finds earlier history rows for the same invoice item whose ClaimID is not zero.
                ' Each row with a ClaimID that is not marked CannotResubmit is flagged as
                ' resubmitted, stamped with the new row's time, and linked to the new row in both
                ' directions. If several rows match, the new row's own link ends on the last one.
                Dim SourceClaimQuery As New XPCollection(Of MedicareClaimHistory)(UOW, DevExpress.Data.Filtering.CriteriaOperator.Parse(String.Format("InvoiceItem = '{0}' AND ClaimID <> '0'", item._InvoiceItem.InvoiceItemGUID.ToString)))
                For Each d In SourceClaimQuery
                    'To set this as resubmitted claimHistoryItem's linked record
                    If Not String.IsNullOrEmpty(d.ClaimID) AndAlso Not d.CannotResubmit Then
                        .LinkedToMedicareHistoryGuid = d.MedicareClaimHistoryGUID
                        d.Resubmitted = True
                        d.ResubmittedDate = MedHistItem.RecordDateTime
                        d.LinkedToMedicareHistoryGuid = MedHistItem.MedicareClaimHistoryGUID
                    End If
                Next
            End With
            ' Committing inside the loop saves each item's row on its own, so items already
            ' handled stay saved if a later item fails.
            UOW.CommitChanges()
        Next
    End Sub

    ''' <summary>
    ''' Returns 0 when both a provider number and an auth group were found, otherwise -1 with a
    ''' message in resultMessage. It sets provider.servicing, sets provider.payee for VAA or DVA,
    ''' and sets _authgroup. The type must be set before calling, since it is compared here.
    ''' </summary>
    Friend Function GetProvider(locationID As Integer, ByRef resultMessage As String) As Integer
        With provider
            Dim providerFound As Boolean = False
            Dim authGroupFound As Boolean = False
            ' Looks for active provider records for the invoice's practitioner at the invoice's
            ' location, limited to two fixed health fund GUIDs.
            Dim ProvQuery As New XPCollection(Of ProviderDetails)(UOW, CriteriaOperator.And(New CriteriaOperator() {
                                ProviderDetails.Fields.User = invoice.GLPractitionerID,
                                ProviderDetails.Fields.Location = invoice.GLLocationID,
                                ProviderDetails.Fields.Active = True,
                                CriteriaOperator.Or(New CriteriaOperator() {ProviderDetails.Fields.HealthFundGUID = "11111111-1111-1111-1111-111111111111",
                                                                            ProviderDetails.Fields.HealthFundGUID = "22222222-2222-2222-2222-222222222222"})
                                            }))
            If ProvQuery.Count = 0 Then
                ' When nothing matches at the invoice location, the search repeats for location
                ' 100, which the loop below treats as the base service location. If that also
                ' finds nothing, the method returns -1 at once.
                ProvQuery = New XPCollection(Of ProviderDetails)(UOW, CriteriaOperator.And(New CriteriaOperator() {
                                ProviderDetails.Fields.User = invoice.GLPractitionerID,
                                ProviderDetails.Fields.Location = 100,
                                ProviderDetails.Fields.Active = True,
                                CriteriaOperator.Or(New CriteriaOperator() {ProviderDetails.Fields.HealthFundGUID = "11111111-1111-1111-1111-111111111111",
                                                                            ProviderDetails.Fields.HealthFundGUID = "22222222-2222-2222-2222-222222222222"})
                                            }))
                If ProvQuery.Count = 0 Then
                    resultMessage = strNoProviderIDFound
                    Return -1
                End If
            End If
            ' Takes the record whose location equals locationID. If several match, the last one's
            ' provider number and auth group are the ones kept.
            For Each prov In ProvQuery
                If prov.Location.LocationID = locationID Then
                    .servicing = prov.ProviderNumber
                    If type.Equals("VAA") Or type.Equals("DVA") Then
                        .payee = prov.ProviderNumber
                    End If
                    providerFound = True
                    If Not IsNothing(prov.MedicareAuthGroup) Then
                        _authgroup = prov.MedicareAuthGroup.AuthGroupId
                        authGroupFound = True
                    End If
                End If
            Next
            ' Used only when no record matched locationID. In that case the first matching record
            ' found at location 100 supplies the provider number and auth group.
            If Not providerFound Then
                'Not location specific, select base service location instead
                For Each prov In ProvQuery
                    If prov.Location.LocationID = 100 Then
                        .servicing = prov.ProviderNumber
                        If type.Equals("VAA") Or type.Equals("DVA") Then
                            .payee = prov.ProviderNumber
                        End If
                        providerFound = True
                        If Not IsNothing(prov.MedicareAuthGroup) Then
                            _authgroup = prov.MedicareAuthGroup.AuthGroupId
                            authGroupFound = True
                        End If
                    End If
                Next

            End If
            ' A missing provider is reported before a missing auth group. For example, if a
            ' provider is found but has no MedicareAuthGroup, the method returns -1 with the auth
            ' group message.
            If Not providerFound Then
                resultMessage = MedicareBase.strNoProviderIDFound
                Return -1
            ElseIf Not authGroupFound Then
                resultMessage = MedicareBase.strNoAuthGroupIDFound
                Return -1
            End If
        End With
        Return 0

    End Function

End Class

''' <summary>
''' Name and type of the service location, which RecordResult copies to each history row.
''' </summary>
Public Class location
    Public Property name As String
    Public Property type As String
End Class
''' <summary>
''' Claimant bank details, which RecordResult copies only when the claimant's date of birth is not
''' empty.
''' </summary>
Public Class bank
    Public Property accountName As String
    Public Property accountNumber As String
    Public Property bsb As String
End Class
''' <summary>
''' Claimant details whose nested parts start as new empty objects. RecordResult still checks each
''' part for null, because any part can be replaced with Nothing.
''' </summary>
Public Class claimant
    Public Property address As New address
    Public Property bank As New bank
    Public Property medicare As New medicareCard
    Public Property name As New name
    Public Property dateOfBirth As String
End Class
