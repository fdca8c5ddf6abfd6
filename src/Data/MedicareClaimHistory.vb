Imports DevExpress.Xpo
Imports DevExpress.Data.Filtering

Namespace Global.myPractice.Data

    ''' <summary>
    ''' One claimed invoice item: what was sent (the claim body's fields, flattened; Y/N text for
    ''' flags) and the claiming service's reply. A successful claim has a nonzero ClaimID.
    ''' </summary>
    Public Class MedicareClaimHistory
        Inherits XPBaseObject

        ''' <summary>
        ''' The row is tracked by the session passed in; ClaimResult.UpdateStatus reopens it in a
        ''' fresh UnitOfWork by its key and commits only that change.
        ''' </summary>
        Public Sub New(session As Session)
            MyBase.New(session)
        End Sub

        <Key(True)> Public Property MedicareClaimHistoryGUID As Guid
        ''' <summary>
        ''' Paired by name with InvoicesItems.MedicareClaimHistory, so one invoice item can hold any
        ''' number of history rows.
        ''' </summary>
        <Association("InvoicesItems-MedicareClaimHistory")> Public Property InvoiceItem As InvoicesItems
        Public Property Appointment As Appointments
        Public Property Referral As Referral
        Public Property Client As Client
        Public Property Invoice As GeneralLedger
        Public Property Payment As GeneralLedger
        Public Property ClaimID As Integer
        Public Property ClaimMessage As String
        ''' <summary>
        ''' ClaimResult.UpdateStatus always overwrites ClaimStatus with the reply's status but sets
        ''' ClaimMessage only when the reply carries a non-empty message, so an earlier message
        ''' survives a reply without one.
        ''' </summary>
        Public Property ClaimStatus As String
        Public Property ClaimTransactionID As String
        Public Property ClaimType As String
        Public Property AuthGroupID As Integer
        ''' <summary>
        ''' ChargeAmount is Double while ClaimAmount is Decimal, so arithmetic or comparisons
        ''' between the two need an explicit conversion.
        ''' </summary>
        Public Property ChargeAmount As Double
        Public Property ClaimAmount As Decimal
        Public Property RecordDateTime As DateTime
        Public Property ItemCode As String
        Public Property ItemIndex As Integer
        Public Property ReferringProviderID As String
        Public Property ServicingProviderID As String
        Public Property providerPayee As String
        Public Property CannotResubmit As Boolean
        Public Property Resubmitted As Boolean
        Public Property ResubmittedDate As DateTime
        ''' <summary>
        ''' A plain Guid rather than an association, so XPO neither loads nor checks the row it
        ''' names; it is Guid.Empty when never set.
        ''' </summary>
        Public Property LinkedToMedicareHistoryGuid As Guid
        Public Property itemAfterCareOverride As String
        ''' <summary>
        ''' Kept as text in the form it takes in the claim body, unlike the Integer fields, which
        ''' default to 0 when a claim does not use them.
        ''' </summary>
        Public Property itemDate As String
        Public Property itemDentalJaw As String
        Public Property itemDentalNumberOfTeeth As String
        Public Property itemDentalTooth As Integer
        Public Property itemDistance As Integer
        Public Property itemDuplicateServiceOverride As String
        Public Property itemDuration As Integer
        Public Property itemEquipmentId As String
        Public Property itemFieldQuantity As String
        Public Property itemItemNumber As String
        Public Property itemLspNumber As String
        Public Property itemMultipleProcedureOverride As String
        Public Property itemNumberOfPatients As Integer
        Public Property itemOpticalScript As String
        ''' <summary>
        ''' DateTime properties are value types, so an unset pathology time holds DateTime.MinValue
        ''' rather than Nothing; the same holds for RecordDateTime and ResubmittedDate.
        ''' </summary>
        Public Property itemPathologyAccessionDateTime As DateTime
        Public Property itemPathologyCollectionDateTime As DateTime
        Public Property itemPatientContributionAmount As Integer
        Public Property itemRestrictiveOverride As String
        Public Property itemSCPId As String
        Public Property itemSecondDeviceInd As String
        Public Property itemSelfDeemedCode As String
        Public Property itemServiceText As String
        Public Property itemTime As String
        Public Property claimantAddressLine1 As String
        Public Property claimantAddressLine2 As String
        Public Property claimantAddressLocality As String
        Public Property claimantAddressPostcode As String
        Public Property claimantBankAccountName As String
        Public Property claimantBankAccountNumber As String
        Public Property claimantBankBSB As String
        Public Property claimantDateOfBirth As String
        Public Property claimantFamilyName As String
        Public Property claimantFirstName As String
        Public Property claimantMedicareNumber As String
        Public Property claimantMedicareRef As String
        Public Property flagsAccountPaid As String
        Public Property flagsCertifiedInd As String
        Public Property flagsDateOfLodgement As String
        Public Property flagsHospitalInd As String
        Public Property flagsServiceType As String
        Public Property flagsTimeOfLodgement As Integer
        Public Property flagsAdmissionAdmissionDate As String
        Public Property flagsAdmissionDischargeDate As String
        Public Property locationName As String
        Public Property locationType As String
        Public Property patientGender As String
        Public Property patientDateOfBirth As String
        Public Property patientAddressLocality As String
        Public Property patientAddressPostcode As String
        Public Property patientAliasFamily As String
        Public Property patientAliasFirst As String
        Public Property patientDvaDisability As String
        Public Property patientDvaDisabilityInd As String
        Public Property patientDvaNumber As String
        Public Property patientDvaAdlCognitiveBehavioralInd As String
        Public Property patientDvaAdlEatingInd As String
        Public Property patientDvaAdlPersonalHygieneInd As String
        Public Property patientDvaAdlToiletingContinenceInd As String
        Public Property patientDvaAdlTool As Integer
        Public Property patientDvaAdlTransferMobilityInd As String
        Public Property patientMedicareNumber As String
        Public Property patientMedicareRef As String
        Public Property patientNameFamily As String
        Public Property patientNameFirst As String
        Public Property patientNameSecond As String
        Public Property referralDate As String
        Public Property referralOverrideCode As String
        Public Property referralPeriod As Integer
        Public Property referralPeriodType As String
        Public Property referralProviderType As String
        Public Property requestDate As String
        Public Property requestOverrideCode As String
        Public Property requestProvider As String
        Public Property requestProviderType As String
        Public Property requestRequestType As String

        ''' <summary>
        ''' Operand for filtering on the transaction ID, for example to find the history row for a
        ''' transactionId returned in a ClaimResult; the string must match the property name, and a
        ''' mismatch shows only at run time.
        ''' </summary>
        Public NotInheritable Class Fields
            Public Shared ReadOnly ClaimTransactionID As New OperandProperty("ClaimTransactionID")
        End Class
    End Class
End Namespace
