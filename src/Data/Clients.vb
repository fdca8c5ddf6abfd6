Imports DevExpress.Xpo
Imports DevExpress.Data.Filtering

Namespace Global.myPractice.Data

    ''' <summary>A patient, or (ClientEntryTypeID 7) a claimant linked to a patient by PatientClientGUID.</summary>
    Public Class Client
        Inherits XPBaseObject

        ''' <summary>
        ''' XPO binds each persistent object to the Session it is constructed with; the object is
        ''' loaded, tracked and saved through that session, and XPO raises an error when a reference
        ''' links objects from different sessions.
        ''' </summary>
        Public Sub New(session As Session)
            MyBase.New(session)
        End Sub

        ''' <summary>
        ''' Key(True) makes XPO generate the key for new objects, so calling code does not assign
        ''' ClientGUID itself.
        ''' </summary>
        <Key(True)> Public Property ClientGUID As Guid
        Public Property FirstName As String
        Public Property LastName As String
        Public Property DateOfBirth As Date
        Public Property Gender As String
        Public Property MedicareNo As String
        Public Property MedicareReferenceNumber As Integer
        Public Property DVANumber As String
        ''' <summary>"G" gold, "W" white, empty when not recorded.</summary>
        Public Property DVACardType As String
        Public Property DVADisability As String
        Public Property ClientEntryTypeID As Integer
        ''' <summary>For a claimant: the patient it claims for.</summary>
        Public Property PatientClientGUID As Guid

        ''' <summary>
        ''' XPO pairs the two ends of a relation by this exact string, which also appears on
        ''' Address.Client, so setting an address's Client places it in this collection.
        ''' </summary>
        <Association("Client-Addresses")>
        Public ReadOnly Property Addresses As XPCollection(Of Address)
            Get
                Return GetCollection(Of Address)("Addresses")
            End Get
        End Property

        Public ReadOnly Property ClientFirstLastName As String
            Get
                ' VB treats Nothing as an empty string in concatenation and Trim drops the joining
                ' space, so a client with only FirstName "Ann" yields "Ann", and one with neither
                ' name yields an empty string.
                Return Trim(FirstName & " " & LastName)
            End Get
        End Property

        Public ReadOnly Property FullName As String
            Get
                Return ClientFirstLastName
            End Get
        End Property

        ''' <summary>Age in whole years today.</summary>
        Public ReadOnly Property ClientAge As Integer
            Get
                ' Starts from the difference in calendar years, then subtracts one if this year's
                ' birthday is still ahead: for someone born in June and checked in March 24
                ' calendar years later, age is 24, Today.AddYears(-24) lands in March of the birth
                ' year, the June birth date is later, and the result is 23.
                Dim age = Today.Year - DateOfBirth.Year
                ' Comparing whole dates means a client born on 29 February is counted a year older
                ' only from 1 March in non-leap years, because 28 February of the birth year is
                ' still before the birth date.
                If DateOfBirth.Date > Today.AddYears(-age) Then age -= 1
                Return age
            End Get
        End Property

        ''' <summary>
        ''' Criteria operands for building XPO filters. Each string must equal the property name,
        ''' and the compiler does not check this, so renaming a property needs the matching operand
        ''' changed too.
        ''' </summary>
        Public NotInheritable Class Fields
            Public Shared ReadOnly ClientGUID As New OperandProperty("ClientGUID")
            Public Shared ReadOnly PatientClientGUID As New OperandProperty("PatientClientGUID")
            Public Shared ReadOnly ClientEntryTypeID As New OperandProperty("ClientEntryTypeID")
            Public Shared ReadOnly ClientFirstLastName As New OperandProperty("ClientFirstLastName")
        End Class
    End Class

    Public Class Address
        Inherits XPBaseObject

        Public Sub New(session As Session)
            MyBase.New(session)
        End Sub

        <Key(True)> Public Property AddressGUID As Guid
        Public Property AddressLine1 As String
        Public Property AddressLine2 As String
        Public Property AddressType As AddressType
        Public Property Postcode As Postcode
        ''' <summary>
        ''' Other end of Client-Addresses; assigning this reference is what adds the address to
        ''' Client.Addresses.
        ''' </summary>
        <Association("Client-Addresses")> Public Property Client As Client
    End Class

    Public Class AddressType
        Inherits XPBaseObject

        Public Sub New(session As Session)
            MyBase.New(session)
        End Sub

        <Key(True)> Public Property AddressTypeGUID As Guid
        ''' <summary>The type's name, e.g. "Home".</summary>
        Public Property AddressType_ As String

        ''' <summary>
        ''' Operand for filtering address types by their name, for example AddressType_ equal to
        ''' "Home".
        ''' </summary>
        Public NotInheritable Class Fields
            Public Shared ReadOnly AddressType_ As New OperandProperty("AddressType_")
        End Class
    End Class

    ''' <summary>A suburb with its postcode and state.</summary>
    Public Class Postcode
        Inherits XPBaseObject

        Public Sub New(session As Session)
            MyBase.New(session)
        End Sub

        <Key(True)> Public Property PostcodeGUID As Guid
        Public Property Suburb As String
        Public Property Postcode_ As String
        Public Property StateText As String

        Public NotInheritable Class Fields
            Public Shared ReadOnly PostcodeGUID As New OperandProperty("PostcodeGUID")
            Public Shared ReadOnly Suburb As New OperandProperty("Suburb")
        End Class
    End Class
End Namespace
