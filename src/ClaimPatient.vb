' Defines the patient and referral data classes. A patient holds nested name, Medicare card, DVA,
' alias and address objects, and its gender is stored as a code.
Imports Newtonsoft.Json
Imports MPLicense
Imports System.Security.Cryptography.X509Certificates

Public Class patient
    Public Property dateOfBirth As String
    ''' <summary>
    ''' Only name is created with each new patient; the other nested objects start as Nothing until
    ''' assigned.
    ''' </summary>
    Public Property name As New name
    Public Property medicare As medicareCard
    Public Property dva As dva
    Public Property [alias] As [alias]
    Public Property address As address
    Private _Gender As String

    ''' <summary>
    ''' The getter maps "1" to "M" and "2" to "F" and writes the letter back to the field. Any other
    ''' value, including Nothing, is returned unchanged.
    ''' </summary>
    Public Property gender As String
        Get
            Select Case _Gender
                Case "1"
                    _Gender = "M"
                Case "2"
                    _Gender = "F"
            End Select

            Return _Gender
        End Get
        Set(ByVal value As String)
            _Gender = value
        End Set
    End Property

End Class
Public Class [alias]
    Public Property family As String
    Public Property first As String
End Class
Public Class referral
    Public Property [date] As String
    Public Property provider As String
    Public Property periodType As String
    Public Property period As Int32
    Public Property providerType As String
    Public Property overrideCode As String
End Class
