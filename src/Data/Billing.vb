Imports DevExpress.Xpo

Namespace Global.myPractice.Data

    ''' <summary>How a payment is made. PayTypeDva and PayTypeMedicare are other names of DVA and Medicare.</summary>
    Public Enum PayMethod
        BulkBill = 1
        Medicare = 2
        DVA = 3
        VAA = 4
        Mixed = 5
        MixedDvaWorkcover = 6
        PayTypeDvaDeferred = 7
        PayTypeDva = DVA
        PayTypeMedicare = Medicare
    End Enum

    ''' <summary>A payment of an invoice: the invoice, the payment's ledger record and the pay method.</summary>
    Public Class PaymentDetails
        Inherits XPBaseObject

        Public Sub New(session As Session)
            MyBase.New(session)
        End Sub

        <Key(True)> Public Property PaymentDetailsGUID As Guid
        Public Property Invoice As GeneralLedger
        Public Property GLRecord As GeneralLedger
        Public Property PayMethodName As PayMethod
    End Class

    ''' <summary>A ledger record: an invoice (with its items) or a payment.</summary>
    Public Class GeneralLedger
        Inherits XPBaseObject

        Public Sub New(session As Session)
            MyBase.New(session)
        End Sub

        <Key(True)> Public Property GLGUID As Guid
        Public Property Client As Client
        ''' <summary>Key (LocationID) of the practice location.</summary>
        Public Property GLLocationID As Integer
        ''' <summary>Key (UserID) of the practitioner.</summary>
        Public Property GLPractitionerID As Integer

        <Association("GeneralLedger-InvoicesItems")>
        Public ReadOnly Property InvoicesItems As XPCollection(Of InvoicesItems)
            Get
                Return GetCollection(Of InvoicesItems)("InvoicesItems")
            End Get
        End Property
    End Class

    Public Class InvoicesItems
        Inherits XPBaseObject

        Public Sub New(session As Session)
            MyBase.New(session)
        End Sub

        <Key(True)> Public Property InvoiceItemGUID As Guid
        <Association("GeneralLedger-InvoicesItems")> Public Property Invoice As GeneralLedger
        ''' <summary>MBS or DVA item number (the key of MBS / DVAAlliedHealthItems), or "KM".</summary>
        Public Property InvoiceItemCode As String
        Public Property InvoiceItemDescription As String
        Public Property ItemNettPrice As Decimal
        Public Property ItemQuantity As Decimal
        Public Property Appointment As Appointments

        <Association("InvoicesItems-MedicareClaimHistory")>
        Public ReadOnly Property MedicareClaimHistory As XPCollection(Of MedicareClaimHistory)
            Get
                Return GetCollection(Of MedicareClaimHistory)("MedicareClaimHistory")
            End Get
        End Property
    End Class

    Public Class Appointments
        Inherits XPBaseObject

        Public Sub New(session As Session)
            MyBase.New(session)
        End Sub

        <Key(True)> Public Property AppointmentGUID As Guid
        Public Property AppointmentDate As Date
        Public Property AppointmentStartTime As DateTime
        ''' <summary>The appointment's referral (the object, despite the name).</summary>
        Public Property AppointmentReferralGUID As Referral
    End Class

    Public Class Referral
        Inherits XPBaseObject

        Public Sub New(session As Session)
            MyBase.New(session)
        End Sub

        <Key(True)> Public Property ReferralGUID As Guid
        Public Property ReferralDate As Date
        Public Property Referrers As Referrers
    End Class

    Public Class Referrers
        Inherits XPBaseObject

        Public Sub New(session As Session)
            MyBase.New(session)
        End Sub

        <Key(True)> Public Property ReferrerGUID As Guid
        Public Property ReferrerProviderID As String
    End Class
End Namespace
