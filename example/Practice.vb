Imports DevExpress.Xpo
Imports myPractice.Data

''' <summary>
''' A small practice in the in-memory store: one practitioner with a provider number and auth
''' group, patients, appointments and one paid invoice per pay method.
''' </summary>
Public Class Practice
    ''' <summary>
    ''' PractitionerID and LocationID are used twice: as the keys of the user and location built in
    ''' the constructor, and again as the practitioner and location IDs on every ledger record made
    ''' by Invoice. Those records therefore point at the same user and location.
    ''' </summary>
    Public Const PractitionerID As Integer = 1
    Public Const LocationID As Integer = 100
    Public Const AuthGroupId As Integer = 101
    Public Const ProviderNumber As String = "2418291F"
    Public Shared ReadOnly MedicareFund As New Guid("11111111-1111-1111-1111-111111111111")

    Public ReadOnly Uow As UnitOfWork
    Public ReadOnly Provider As ProviderDetails
    Public ReadOnly MedicarePatient As Client
    Public ReadOnly DVAPatient As Client
    Public ReadOnly Carlton As Postcode
    ''' <summary>
    ''' This dictionary holds one paid invoice per pay method. The constructor fills it, and Program
    ''' looks entries up by the pay method named on the command line.
    ''' </summary>
    Public ReadOnly Payments As New Dictionary(Of PayMethod, PaymentDetails)

    Public Sub New()
        ' The default data layer is replaced before any unit of work exists. Later units of work
        ' are then created on XpoDefault.DataLayer, so they reach this same in-memory store.
        XpoDefault.DataLayer = New InMemoryDataLayer
        Uow = New UnitOfWork(XpoDefault.DataLayer)
        Dim home As New AddressType(Uow) With {.AddressType_ = "Home"}
        Carlton = New Postcode(Uow) With {.Suburb = "Carlton", .Postcode_ = "3053", .StateText = "VIC"}
        Dim unused As New Postcode(Uow) With {.Suburb = "Fitzroy", .Postcode_ = "3065", .StateText = "VIC"}
        Dim user As New Users(Uow) With {.UserID = PractitionerID, .UserFirstName = "Jo", .UserLastName = "Physio", .UseBusinessMedicareCertificate = True}
        Dim location As New Locations(Uow) With {.LocationID = LocationID, .Location = "Carlton Rooms", .LocationTypeCode = "H", .LocationAddressLine1 = "1 Lygon St", .Postcode = Carlton}
        ' The provider ties together the user, the location, the Medicare fund GUID, the provider
        ' number and an auth group with AuthGroupId. Program hands this object to the provider add
        ' and update jobs.
        Provider = New ProviderDetails(Uow) With {.User = user, .Location = location, .Active = True, .HealthFundGUID = MedicareFund, .ProviderNumber = ProviderNumber,
            .MedicareAuthGroup = New MedicareAuthGroup(Uow) With {.AuthGroupId = AuthGroupId}}
        ' One referral, dated a month before today, is shared by the appointments of all four
        ' invoices.
        Dim referral As New Referral(Uow) With {.ReferralDate = Today.AddMonths(-1), .Referrers = New Referrers(Uow) With {.ReferrerProviderID = "2447781L"}}
        Dim consult As New MBS(Uow) With {.ItemNum = "10960", .Description = "Physiotherapy health service", .ScheduleFee = "66.45", .Benefit75 = "49.85", .Benefit85 = "56.50"}
        Dim dvaConsult As New DVAAlliedHealthItems(Uow) With {.ItemNum = "F0001", .Fee = 70D, .ItemDescription = "Physiotherapy consultation"}
        Dim dvaTravel As New DVAAlliedHealthItems(Uow) With {.ItemNum = "KM", .Fee = 0.98D, .ItemDescription = "Travel per km"}
        Dim products = {New Items(Uow) With {.ItemCode = "10960"}, New Items(Uow) With {.ItemCode = "F0001"}}

        MedicarePatient = New Client(Uow) With {.FirstName = "Alex", .LastName = "Sample", .DateOfBirth = #6/23/1962#, .Gender = "1", .MedicareNo = "2950552261", .MedicareReferenceNumber = 1}
        ' The claimant is linked to MedicarePatient through PatientClientGUID. The claimant, not
        ' the patient, carries the Carlton home address.
        Dim claimant As New Client(Uow) With {.FirstName = "Sam", .LastName = "Sample", .DateOfBirth = #3/2/1960#, .MedicareNo = "2950552271", .MedicareReferenceNumber = 2, .ClientEntryTypeID = 7, .PatientClientGUID = MedicarePatient.ClientGUID}
        claimant.Addresses.Add(New Address(Uow) With {.AddressLine1 = "5 Elgin St", .AddressType = home, .Postcode = Carlton})
        DVAPatient = New Client(Uow) With {.FirstName = "Harold", .LastName = "Bennett", .DateOfBirth = #4/5/1931#, .Gender = "1", .DVANumber = "NX901533", .DVACardType = "G"}

        ' Each Invoice call reads Payments.Count before its result is stored. The four invoices
        ' therefore fall on successive earlier days: BulkBill sees 0 and lands on yesterday,
        ' Medicare two days back, DVA three and VAA four.
        Payments(PayMethod.BulkBill) = Invoice(MedicarePatient, PayMethod.BulkBill, referral, {"10960"})
        Payments(PayMethod.Medicare) = Invoice(MedicarePatient, PayMethod.Medicare, referral, {"10960"})
        Payments(PayMethod.DVA) = Invoice(DVAPatient, PayMethod.DVA, referral, {"10960"})
        Payments(PayMethod.VAA) = Invoice(DVAPatient, PayMethod.VAA, referral, {"F0001", "KM"})
        ' Everything is committed once here. Until then the objects live only in Uow and are not
        ' visible to other units of work.
        Uow.CommitChanges()
    End Sub

    ''' <summary>
    ''' A paid invoice with one line per item code, each on its own appointment.
    ''' </summary>
    Public Function Invoice(patient As Client, payMethod As PayMethod, referral As Referral, codes As String()) As PaymentDetails
        Dim gl As New GeneralLedger(Uow) With {.Client = patient, .GLLocationID = LocationID, .GLPractitionerID = PractitionerID}
        For Each code In codes
            ' Worked example: on the third call Payments.Count is 2, so the appointment falls on
            ' Today minus 3 days and starts at 9:00. All codes in one invoice share that day.
            Dim appointment As New Appointments(Uow) With {.AppointmentDate = Today.AddDays(-Payments.Count - 1), .AppointmentStartTime = Today.AddDays(-Payments.Count - 1).AddHours(9), .AppointmentReferralGUID = referral}
            ' A "KM" line has quantity 12 and price 11.76, which equals 12 times the 0.98 travel
            ' fee. Every other code is one unit at 66.45.
            gl.InvoicesItems.Add(New InvoicesItems(Uow) With {.InvoiceItemCode = code, .InvoiceItemDescription = code, .ItemNettPrice = If(code = "KM", 11.76D, 66.45D), .ItemQuantity = If(code = "KM", 12, 1), .Appointment = appointment})
        Next
        ' The same ledger record is set as both the invoice and the GL record.
        Return New PaymentDetails(Uow) With {.Invoice = gl, .GLRecord = gl, .PayMethodName = payMethod}
    End Function
End Class
