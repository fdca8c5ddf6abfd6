'general
Public Class pathology

    Public Property accessionDateTime As String
    Public Property collectionDateTime As String

End Class

Public Class address

    Public Property locality As String
    ''' <summary>
    ''' With the claim serializers' DefaultValueHandling.Ignore setting, a postcode left at 0
    ''' matches this default and is left out of the JSON.
    ''' </summary>
    <System.ComponentModel.DefaultValueAttribute(0)>
    Public Property postcode As Integer
    Public Property line1 As String
    Public Property line2 As String

End Class

Public Class name

    Public Property first As String
    Public Property family As String
    Public Property second As String

End Class

'medicare
Public Class medicareCard

    Public Property number As String
    Public Property ref As String

End Class

'medicare & dva
Public Class dva

    ''' <summary>
    ''' Only a "VAA" claim type creates the adl block; for any other value adl stays Nothing, as it
    ''' does for OPV, which passes an empty string.
    ''' </summary>
    Public Sub New(ClaimType As String)
        If ClaimType = "VAA" Then
            Me.adl = New adl
        End If
    End Sub

    Public Property number As String
    Public Property disability As String
    Public Property disabilityInd As String
    Public Property adl As adl
    Public Property entitlement As String
End Class

Public Class adl

    ''' <summary>
    ''' Each false flag and a zero tool equal their declared defaults, so the claim serializers
    ''' leave them out and only set indicators and a non-zero tool reach the request.
    ''' </summary>
    <System.ComponentModel.DefaultValueAttribute(False)>
    Public Property cognitiveBehavioralInd As Boolean
    <System.ComponentModel.DefaultValueAttribute(False)>
    Public Property eatingInd As Boolean
    <System.ComponentModel.DefaultValueAttribute(False)>
    Public Property personalHygieneInd As Boolean
    <System.ComponentModel.DefaultValueAttribute(False)>
    Public Property toiletingContinenceInd As Boolean
    <System.ComponentModel.DefaultValueAttribute(0)>
    Public Property tool As Integer
    <System.ComponentModel.DefaultValueAttribute(False)>
    Public Property transferMobilityInd As Boolean

End Class

Public Class concession

    Public Property entitlementId As String

End Class
