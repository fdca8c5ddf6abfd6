' Stand-in for DevExpress's WinForms controls (DevExpress.Utils part: enums, appearance, formats,
' tooltips), written from what the ClaimDetails dialog uses and built on System.Windows.Forms.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms

Namespace DevExpress.Utils

    ''' <summary>
    ''' Imitates DevExpress.Utils enums, appearance, format and tooltip types on top of
    ''' System.Windows.Forms. ToolTipController raises GetActiveObjectInfo only when a control calls
    ''' OnMouseMove, and it shows the returned SuperToolTip as plain title and body text in a
    ''' WinForms ToolTip, whereas the library's controller watches its controls by itself and draws
    ''' rich tooltips.
    ''' </summary>
    Public Enum DefaultBoolean
        [Default]
        [True]
        [False]
    End Enum

    Public Enum FormatType
        None
        Numeric
        DateTime
        Custom
    End Enum

    Public Enum HorzAlignment
        [Default]
        Near
        Center
        Far
    End Enum

    Public Enum WordWrap
        [Default]
        Wrap
        NoWrap
    End Enum

    Public Enum Locations
        [Default]
        Left
        Top
        Right
        Bottom
    End Enum

    Public Enum GroupElementLocation
        [Default]
        BeforeText
        AfterText
    End Enum

    Public Enum ToolTipIconType
        None
        Application
        Asterisk
        [Error]
        Exclamation
        Hand
        Information
        Question
        Warning
    End Enum

    Public Enum ToolTipType
        [Default]
        Standard
        SuperTip
    End Enum

    ''' <summary>Display/edit format of an editor (kept as given).</summary>
    Public Class FormatInfo
        Public Property FormatString As String = ""
        Public Property FormatType As FormatType = FormatType.None

        ''' <summary>Formats a value with FormatString when one is set.</summary>
        Friend Function Format(value As Object) As String
            If value Is Nothing OrElse TypeOf value Is DBNull Then Return ""
            If String.IsNullOrEmpty(FormatString) Then Return Convert.ToString(value)
            Dim f = TryCast(value, IFormattable)
            If f Is Nothing Then Return Convert.ToString(value)
            Try
                Return f.ToString(FormatString, Nothing)
            Catch ex As FormatException
                Return Convert.ToString(value)
            End Try
        End Function
    End Class

    Public Class AppearanceOptions
        Public Property UseFont As Boolean
        Public Property UseTextOptions As Boolean
        Public Property UseImage As Boolean
    End Class

    Public Class TextOptions
        Public Property HAlignment As HorzAlignment = HorzAlignment.Default
        Public Property WordWrap As WordWrap = WordWrap.Default
    End Class

    ''' <summary>Looks of an element; only Font and HAlignment are applied (to text editors).</summary>
    Public Class AppearanceObject
        Public Property Font As Font
        Public Property Image As Image
        Public ReadOnly Property Options As New AppearanceOptions
        Public ReadOnly Property TextOptions As New TextOptions
    End Class

    ' ---------------------------------------------------------------- tooltips

    Public Class BaseToolTipItem
        Public Property Text As String = ""
        Public Property LeftIndent As Integer
    End Class

    Public Class ToolTipItem
        Inherits BaseToolTipItem
    End Class

    Public Class ToolTipTitleItem
        Inherits BaseToolTipItem
        Public Property Image As Image
        Public ReadOnly Property Appearance As New AppearanceObject
    End Class

    Public Class SuperToolTipSetupArgs
        Public ReadOnly Property Title As New ToolTipTitleItem
        Public ReadOnly Property Contents As New ToolTipItem
    End Class

    ''' <summary>A tooltip made of title and text items; shown as plain WinForms tooltip text.</summary>
    Public Class SuperToolTip
        Public ReadOnly Property Items As New List(Of BaseToolTipItem)

        Public Sub Setup(args As SuperToolTipSetupArgs)
            Items.Clear()
            If args Is Nothing Then Return
            If Not String.IsNullOrEmpty(args.Title.Text) Then Items.Add(args.Title)
            If Not String.IsNullOrEmpty(args.Contents.Text) Then Items.Add(args.Contents)
        End Sub

        ''' <summary>The first item when it is a title, otherwise "".</summary>
        Friend Function TitleText() As String
            If Items.Count > 0 AndAlso TypeOf Items(0) Is ToolTipTitleItem Then Return Items(0).Text
            Return ""
        End Function

        ''' <summary>Every item after the leading title, one per paragraph.</summary>
        Friend Function BodyText() As String
            Dim start = If(TitleText() <> "", 1, 0)
            Dim parts As New List(Of String)
            For i = start To Items.Count - 1
                If Not String.IsNullOrEmpty(Items(i).Text) Then parts.Add(Items(i).Text)
            Next
            Return String.Join(Environment.NewLine, parts)
        End Function

        ''' <summary>Shows this tooltip for a control through a WinForms ToolTip.</summary>
        Friend Sub ApplyTo(tip As ToolTip, target As Control)
            tip.ToolTipTitle = TitleText()
            Dim body = BodyText()
            If body = "" Then body = tip.ToolTipTitle
            tip.SetToolTip(target, body)
        End Sub
    End Class

    Public Class ToolTipControlInfo
        Public Property [Object] As Object
        Public Property ToolTipType As ToolTipType = ToolTipType.Default
        Public Property SuperTip As SuperToolTip
    End Class

    Public Class ToolTipControllerGetActiveObjectInfoEventArgs
        Inherits EventArgs

        Public Sub New(selectedControl As Control, controlMousePosition As Point)
            Me.SelectedControl = selectedControl
            Me.ControlMousePosition = controlMousePosition
        End Sub

        Public ReadOnly Property SelectedControl As Control
        Public ReadOnly Property ControlMousePosition As Point
        Public Property Info As ToolTipControlInfo
    End Class

    ''' <summary>
    ''' Asks its handler (GetActiveObjectInfo) what tooltip a control should show under the mouse,
    ''' and shows it. A control that uses a controller calls <see cref="OnMouseMove"/>.
    ''' </summary>
    Public Class ToolTipController
        Inherits Component

        Public Event GetActiveObjectInfo(sender As Object, e As ToolTipControllerGetActiveObjectInfoEventArgs)

        Private _tip As ToolTip
        Private _shownFor As Control
        Private _shownObject As Object

        Public Sub New()
        End Sub

        Public Sub New(container As IContainer)
            container?.Add(Me)
        End Sub

        ''' <summary>Called by a control using this controller when the mouse moves over it.</summary>
        Friend Sub OnMouseMove(control As Control, position As Point)
            Dim e As New ToolTipControllerGetActiveObjectInfoEventArgs(control, position)
            RaiseEvent GetActiveObjectInfo(Me, e)
            If e.Info Is Nothing Then
                HideTip()
                Return
            End If
            If _shownFor Is control AndAlso Equals(_shownObject, e.Info.Object) Then Return
            HideTip()
            If e.Info.SuperTip Is Nothing Then
                HideTip()
                Return
            End If
            Dim title = e.Info.SuperTip.TitleText()
            Dim text = e.Info.SuperTip.BodyText()
            If String.IsNullOrEmpty(text) AndAlso String.IsNullOrEmpty(title) Then Return
            If _tip Is Nothing Then _tip = New ToolTip()
            _tip.ToolTipTitle = title
            _tip.Show(If(String.IsNullOrEmpty(text), title, text), control, position.X + 12, position.Y + 18)
            _shownFor = control
            _shownObject = e.Info.Object
        End Sub

        Friend Sub HideTip()
            If _tip IsNot Nothing AndAlso _shownFor IsNot Nothing Then
                Try
                    _tip.Hide(_shownFor)
                Catch ex As Exception
                End Try
            End If
            _shownFor = Nothing
            _shownObject = Nothing
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing AndAlso _tip IsNot Nothing Then _tip.Dispose()
            MyBase.Dispose(disposing)
        End Sub
    End Class

End Namespace
