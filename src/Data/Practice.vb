Imports DevExpress.Xpo
Imports DevExpress.Data.Filtering

Namespace Global.myPractice.Data

    ''' <summary>A user of the practice program; practitioners are users.</summary>
    Public Class Users
        Inherits XPBaseObject

        Public Sub New(session As Session)
            MyBase.New(session)
        End Sub

        <Key(True)> Public Property UserID As Integer
        Public Property UserFirstName As String
        Public Property UserLastName As String
        ''' <summary>When False and a thumbprint is set, claims go out with the user's own certificate.</summary>
        Public Property UseBusinessMedicareCertificate As Boolean
        Public Property UserMedicareCertificateThumbprint As String

        Public ReadOnly Property UserFirstLastName As String
            Get
                Return Trim(UserFirstName & " " & UserLastName)
            End Get
        End Property
    End Class

    Public Class Locations
        Inherits XPBaseObject

        Public Sub New(session As Session)
            MyBase.New(session)
        End Sub

        <Key(True)> Public Property LocationID As Integer
        Public Property Location As String
        ''' <summary>Claim location type, e.g. "R" rooms, "H" hospital.</summary>
        Public Property LocationTypeCode As String
        Public Property LocationAddressLine1 As String
        Public Property LocationAddressLine2 As String
        Public Property Postcode As Postcode
    End Class

    ''' <summary>A Medicare online auth group a provider claims under.</summary>
    Public Class MedicareAuthGroup
        Inherits XPBaseObject

        Public Sub New(session As Session)
            MyBase.New(session)
        End Sub

        <Key(True)> Public Property MedicareAuthGroupGUID As Guid
        Public Property AuthGroupId As Integer
    End Class

    ''' <summary>A practitioner's provider number at a location for a health fund.</summary>
    Public Class ProviderDetails
        Inherits XPBaseObject

        Public Sub New(session As Session)
            MyBase.New(session)
        End Sub

        <Key(True)> Public Property ProviderDetailsGUID As Guid
        Public Property User As Users
        Public Property Location As Locations
        Public Property Active As Boolean
        Public Property HealthFundGUID As Guid
        Public Property ProviderNumber As String
        Public Property MedicareAuthGroup As MedicareAuthGroup

        Public NotInheritable Class Fields
            Public Shared ReadOnly User As New OperandProperty("User")
            Public Shared ReadOnly Location As New OperandProperty("Location")
            Public Shared ReadOnly Active As New OperandProperty("Active")
            Public Shared ReadOnly HealthFundGUID As New OperandProperty("HealthFundGUID")
        End Class
    End Class
End Namespace
