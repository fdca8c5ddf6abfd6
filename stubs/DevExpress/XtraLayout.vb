' Stand-in for DevExpress's WinForms controls (DevExpress.XtraLayout part: layout control, groups,
' items, tabs), written from what the ClaimDetails dialog uses and built on System.Windows.Forms.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Drawing
Imports System.Text.RegularExpressions
Imports System.Windows.Forms

Namespace DevExpress.XtraLayout.Utils

    ''' <summary>Item padding (kept as given).</summary>
    Public Structure Padding
        Public Sub New(left As Integer, right As Integer, top As Integer, bottom As Integer)
            Me.Left = left
            Me.Right = right
            Me.Top = top
            Me.Bottom = bottom
        End Sub
        Public Property Left As Integer
        Public Property Right As Integer
        Public Property Top As Integer
        Public Property Bottom As Integer
    End Structure

End Namespace

Namespace DevExpress.XtraLayout

    Public Enum TextAlignModeItem
        UseParentOptions
        CustomSize
        AutoSize
    End Enum

    Public Enum TextAlignModeGroup
        UseParentOptions
        AlignLocal
    End Enum

    Public Enum SizeConstraintsType
        [Default]
        Custom
    End Enum

    Public Class LayoutItemToolTipOptions
        Public Property ToolTip As String = ""
        Public Property ToolTipTitle As String = ""
        Public Property ToolTipIconType As Global.DevExpress.Utils.ToolTipIconType = Global.DevExpress.Utils.ToolTipIconType.None
    End Class

    Public Class LayoutGroupItemTextOptions
        Public Property TextAlignMode As TextAlignModeGroup = TextAlignModeGroup.UseParentOptions
        Public Property TextToControlDistance As Integer = 5
    End Class

    Public Class TabPageAppearance
        Public ReadOnly Property Header As New Global.DevExpress.Utils.AppearanceObject
    End Class

    Public Class CustomizationFormOptions
        Public Property DesignTimeCustomizationFormPositionAndSize As Rectangle
    End Class

    ''' <summary>
    ''' Base of layout items and groups. Enabled is the item's own switch; the controls under an
    ''' item are enabled only while it and every group above it are enabled.
    ''' </summary>
    Public MustInherit Class BaseLayoutItem
        Inherits Component
        Implements ISupportInitialize

        Private _enabled As Boolean = True

        Public Property Name As String = ""
        Public Property Location As Point
        Public Property Size As Size
        Public Property Text As String = ""
        Public Property TextSize As Size
        Public Property TextToControlDistance As Integer = 5
        Public Property TextVisible As Boolean = True
        Public Property CustomizationFormText As String = ""
        Public Property AllowHotTrack As Boolean = True
        Public ReadOnly Property AppearanceItemCaption As New Global.DevExpress.Utils.AppearanceObject
        Public Property Padding As Utils.Padding
        Public Property Spacing As Utils.Padding
        Public ReadOnly Property OptionsToolTip As New LayoutItemToolTipOptions

        ''' <summary>The group (or tabbed group) holding this item.</summary>
        Friend Property Parent As BaseLayoutItem

        Public Property Enabled As Boolean
            Get
                Return _enabled
            End Get
            Set(value As Boolean)
                _enabled = value
                ApplyEnabled(True)
            End Set
        End Property

        Friend ReadOnly Property EffectiveEnabled As Boolean
            Get
                Return _enabled AndAlso (Parent Is Nothing OrElse Parent.EffectiveEnabled)
            End Get
        End Property

        ''' <summary>
        ''' Pushes the effective state to the controls. When not explicit (item just attached), only
        ''' a disabled state is pushed, so a control the designer disabled stays disabled.
        ''' </summary>
        Friend MustOverride Sub ApplyEnabled(explicitSet As Boolean)

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>An item that shows one control (its Control) with a text label.</summary>
    Public Class LayoutControlItem
        Inherits BaseLayoutItem

        Private _control As Control

        Public Property MaxSize As Size
        Public Property MinSize As Size
        Public Property SizeConstraintsType As SizeConstraintsType = SizeConstraintsType.Default
        Public Property TextAlignMode As TextAlignModeItem = TextAlignModeItem.UseParentOptions
        Public Property TextLocation As Global.DevExpress.Utils.Locations = Global.DevExpress.Utils.Locations.Default

        ''' <summary>The label made for the item's Text when the layout is built.</summary>
        Friend Property Label As Label

        Public Property Control As Control
            Get
                Return _control
            End Get
            Set(value As Control)
                _control = value
                ApplyEnabled(False)
            End Set
        End Property

        Friend Overrides Sub ApplyEnabled(explicitSet As Boolean)
            Dim eff = EffectiveEnabled
            If Not explicitSet AndAlso eff Then Return
            If _control IsNot Nothing Then _control.Enabled = eff
            If Label IsNot Nothing Then Label.Enabled = eff
        End Sub
    End Class

    ''' <summary>Blank space in a layout.</summary>
    Public Class EmptySpaceItem
        Inherits LayoutControlItem
    End Class

    ''' <summary>A text label in a layout (simple &lt;br&gt; line breaks are honoured).</summary>
    Public Class SimpleLabelItem
        Inherits LayoutControlItem

        Public Property AllowHtmlStringInCaption As Boolean
        Public Property StartNewLine As Boolean
    End Class

    ''' <summary>The items of a group or the pages of a tabbed group.</summary>
    Public Class LayoutItemCollection
        Inherits Collection(Of BaseLayoutItem)

        Private ReadOnly _owner As BaseLayoutItem

        Friend Sub New(owner As BaseLayoutItem)
            _owner = owner
        End Sub

        Public Sub AddRange(items As BaseLayoutItem())
            For Each i In items
                Add(i)
            Next
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As BaseLayoutItem)
            MyBase.InsertItem(index, item)
            item.Parent = _owner
            item.ApplyEnabled(False)
        End Sub
    End Class

    ''' <summary>A group of items, drawn as a captioned box (or a tab page inside a tabbed group).</summary>
    Public Class LayoutGroup
        Inherits BaseLayoutItem

        Public Sub New()
            Items = New LayoutItemCollection(Me)
        End Sub

        Public ReadOnly Property Items As LayoutItemCollection
        Public ReadOnly Property OptionsItemText As New LayoutGroupItemTextOptions
        Public Property HeaderButtonsLocation As Global.DevExpress.Utils.GroupElementLocation
        Public Property GroupBordersVisible As Boolean = True
        Public Property EnableIndentsWithoutBorders As Global.DevExpress.Utils.DefaultBoolean

        ''' <summary>The box drawn round the group's controls when the layout is built.</summary>
        Friend Property Box As GroupBox

        ''' <summary>For a tab page: True makes it the shown page.</summary>
        <Browsable(False)>
        Public Property Selected As Boolean
            Get
                Dim tabs = TryCast(Parent, TabbedControlGroup)
                Return tabs IsNot Nothing AndAlso tabs.SelectedTabPage Is Me
            End Get
            Set(value As Boolean)
                Dim tabs = TryCast(Parent, TabbedControlGroup)
                If value AndAlso tabs IsNot Nothing Then tabs.SelectedTabPage = Me
            End Set
        End Property

        Friend Overrides Sub ApplyEnabled(explicitSet As Boolean)
            For Each i In Items
                i.ApplyEnabled(explicitSet)
            Next
            Dim eff = EffectiveEnabled
            If Box IsNot Nothing AndAlso (explicitSet OrElse Not eff) Then Box.Enabled = eff
        End Sub
    End Class

    Public Class LayoutControlGroup
        Inherits LayoutGroup
    End Class

    ''' <summary>Tab pages, one per group; shown as a TabControl.</summary>
    Public Class TabbedControlGroup
        Inherits BaseLayoutItem

        Private _selected As LayoutGroup

        Public Sub New()
            TabPages = New LayoutItemCollection(Me)
        End Sub

        Public ReadOnly Property TabPages As LayoutItemCollection
        Public ReadOnly Property AppearanceTabPage As New TabPageAppearance
        Public Property HeaderAutoFill As Global.DevExpress.Utils.DefaultBoolean

        ''' <summary>The TabControl made when the layout is built.</summary>
        Friend Property Tabs As TabControl

        <Browsable(False)>
        Public Property SelectedTabPage As LayoutGroup
            Get
                Return _selected
            End Get
            Set(value As LayoutGroup)
                _selected = value
                ShowSelected()
            End Set
        End Property

        <Browsable(False)>
        Public Property SelectedTabPageIndex As Integer
            Get
                Return TabPages.IndexOf(_selected)
            End Get
            Set(value As Integer)
                If value >= 0 AndAlso value < TabPages.Count Then SelectedTabPage = TryCast(TabPages(value), LayoutGroup)
            End Set
        End Property

        Friend Sub ShowSelected()
            If Tabs Is Nothing OrElse _selected Is Nothing Then Return
            Dim i = TabPages.IndexOf(_selected)
            If i >= 0 AndAlso i < Tabs.TabPages.Count Then Tabs.SelectedIndex = i
        End Sub

        Friend Sub OnTabChanged()
            If Tabs Is Nothing Then Return
            Dim i = Tabs.SelectedIndex
            If i >= 0 AndAlso i < TabPages.Count Then _selected = TryCast(TabPages(i), LayoutGroup)
        End Sub

        Friend Overrides Sub ApplyEnabled(explicitSet As Boolean)
            For Each p In TabPages
                p.ApplyEnabled(explicitSet)
            Next
        End Sub
    End Class

    ''' <summary>
    ''' A panel holding the dialog's controls. When initialisation ends (or its handle is made) it
    ''' builds the layout from Root: controls stay at their designer positions, each tabbed group
    ''' becomes a TabControl whose pages hold the controls of their groups, every item with visible
    ''' text gets a label left of its control, and bordered groups get a captioned box.
    ''' </summary>
    Public Class LayoutControl
        Inherits Panel
        Implements ISupportInitialize

        Private _built As Boolean
        Private _initializing As Boolean
        Private ReadOnly _boxes As New List(Of GroupBox)
        Private ReadOnly _labels As New List(Of LayoutControlItem)

        Public Property Root As LayoutControlGroup
        Public ReadOnly Property OptionsCustomizationForm As New CustomizationFormOptions

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            _initializing = True
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            _initializing = False
            BuildLayout()
        End Sub

        Protected Overrides Sub OnHandleCreated(e As EventArgs)
            MyBase.OnHandleCreated(e)
            If Not _initializing Then BuildLayout()
        End Sub

        Private Sub BuildLayout()
            If _built OrElse Root Is Nothing Then Return
            _built = True
            SuspendLayout()
            Try
                ' Offset from the root's item coordinates to this panel's coordinates, taken from a
                ' root-level item whose control has a designer position.
                Dim offset As New Point(12, 12)
                For Each i In Root.Items
                    Dim ci = TryCast(i, LayoutControlItem)
                    If ci IsNot Nothing AndAlso ci.Control IsNot Nothing Then
                        offset = New Point(ci.Control.Left - ci.Location.X, ci.Control.Top - ci.Location.Y)
                        Exit For
                    End If
                Next
                For Each i In Root.Items
                    PlaceRootItem(i, offset)
                Next
                ' Boxes go behind the controls, inner boxes in front of outer ones.
                For k = _boxes.Count - 1 To 0 Step -1
                    _boxes(k).SendToBack()
                Next
                WidenLabels()
                Root.ApplyEnabled(False)
            Finally
                ResumeLayout(True)
            End Try
        End Sub

        Private Sub PlaceRootItem(item As BaseLayoutItem, offset As Point)
            If TypeOf item Is TabbedControlGroup Then
                BuildTabs(DirectCast(item, TabbedControlGroup), offset)
            ElseIf TypeOf item Is SimpleLabelItem Then
                Dim sl = DirectCast(item, SimpleLabelItem)
                Dim lbl As New Label With {.Text = PlainText(sl.Text), .AutoSize = False,
                                           .Location = New Point(item.Location.X + offset.X, item.Location.Y + offset.Y),
                                           .Size = item.Size}
                If sl.AppearanceItemCaption.TextOptions.HAlignment = Global.DevExpress.Utils.HorzAlignment.Center Then
                    lbl.TextAlign = ContentAlignment.MiddleCenter
                Else
                    lbl.TextAlign = ContentAlignment.MiddleLeft
                End If
                sl.Label = lbl
                Controls.Add(lbl)
            ElseIf TypeOf item Is LayoutGroup Then
                PlaceGroupItems(DirectCast(item, LayoutGroup), Me, Point.Empty)
            ElseIf TypeOf item Is LayoutControlItem Then
                PlaceControlItem(DirectCast(item, LayoutControlItem), Me, Point.Empty)
            End If
        End Sub

        Private Sub BuildTabs(tg As TabbedControlGroup, offset As Point)
            Dim tc As New TabControl With {.Name = tg.Name,
                                           .Location = New Point(tg.Location.X + offset.X - 2, tg.Location.Y + offset.Y - 2),
                                           .Size = tg.Size}
            For Each p In tg.TabPages
                tc.TabPages.Add(New TabPage(p.Text) With {.Name = p.Name, .UseVisualStyleBackColor = True})
            Next
            Controls.Add(tc)
            tg.Tabs = tc
            Dim dr = tc.DisplayRectangle
            If dr.Width <= 0 OrElse dr.Height <= 0 Then dr = New Rectangle(4, 24, tc.Width - 8, tc.Height - 28)
            ' Designer positions of controls are in this panel's coordinates.
            Dim origin As New Point(tc.Left + dr.X, tc.Top + dr.Y)
            For k = 0 To tg.TabPages.Count - 1
                Dim g = TryCast(tg.TabPages(k), LayoutGroup)
                If g IsNot Nothing Then PlaceGroupItems(g, tc.TabPages(k), origin)
            Next
            AddHandler tc.SelectedIndexChanged, Sub() tg.OnTabChanged()
            tg.ShowSelected()
        End Sub

        ''' <summary>Places a group's items on a container and returns the bounds they take.</summary>
        Private Function PlaceGroupItems(g As LayoutGroup, container As Control, origin As Point) As Rectangle
            Dim bounds = Rectangle.Empty
            For Each i In g.Items
                Dim r = Rectangle.Empty
                If TypeOf i Is LayoutGroup Then
                    Dim inner = DirectCast(i, LayoutGroup)
                    Dim boxIndex = _boxes.Count
                    r = PlaceGroupItems(inner, container, origin)
                    If Not r.IsEmpty AndAlso inner.GroupBordersVisible Then
                        Dim box As New GroupBox With {.Text = If(inner.TextVisible, inner.Text, ""), .Name = inner.Name}
                        box.Bounds = Rectangle.FromLTRB(Math.Max(0, r.Left - 6), Math.Max(0, r.Top - 18), r.Right + 6, r.Bottom + 6)
                        container.Controls.Add(box)
                        inner.Box = box
                        _boxes.Insert(boxIndex, box)
                        r = box.Bounds
                    End If
                ElseIf TypeOf i Is TabbedControlGroup Then
                    ' A tabbed group inside a group: its pages' controls are placed in the same container.
                    For Each p In DirectCast(i, TabbedControlGroup).TabPages
                        Dim pg = TryCast(p, LayoutGroup)
                        If pg IsNot Nothing Then r = Union(r, PlaceGroupItems(pg, container, origin))
                    Next
                ElseIf TypeOf i Is LayoutControlItem Then
                    r = PlaceControlItem(DirectCast(i, LayoutControlItem), container, origin)
                End If
                bounds = Union(bounds, r)
            Next
            Return bounds
        End Function

        Private Shared Function Union(a As Rectangle, b As Rectangle) As Rectangle
            If a.IsEmpty Then Return b
            If b.IsEmpty Then Return a
            Return Rectangle.Union(a, b)
        End Function

        ''' <summary>Moves an item's control into the container and adds its label.</summary>
        Private Function PlaceControlItem(item As LayoutControlItem, container As Control, origin As Point) As Rectangle
            Dim c = item.Control
            If c Is Nothing Then Return Rectangle.Empty
            Dim loc As New Point(Math.Max(0, c.Left - origin.X), Math.Max(0, c.Top - origin.Y))
            If c.Parent IsNot container Then container.Controls.Add(c)
            c.Location = loc
            Dim r = c.Bounds
            If item.TextVisible AndAlso Not String.IsNullOrEmpty(item.Text) Then
                Dim text = PlainText(item.Text)
                Dim width = item.TextSize.Width
                If width <= 0 Then width = TextRenderer.MeasureText(text, container.Font).Width + 2
                Dim left = c.Left - item.TextToControlDistance - width
                If left < 0 Then
                    width += left
                    left = 0
                End If
                If width > 0 Then
                    Dim lbl As New Label With {.Text = text, .AutoSize = False, .AutoEllipsis = True,
                                               .TextAlign = ContentAlignment.MiddleLeft,
                                               .Bounds = New Rectangle(left, c.Top, width, Math.Max(c.Height, 20))}
                    container.Controls.Add(lbl)
                    item.Label = lbl
                    _labels.Add(item)
                    r = Rectangle.Union(r, lbl.Bounds)
                End If
            End If
            Return r
        End Function

        ''' <summary>
        ''' Lets a label whose text is wider here than in the designer grow to the left, up to the
        ''' nearest control on its row.
        ''' </summary>
        Private Sub WidenLabels()
            For Each item In _labels
                Dim lbl = item.Label, c = item.Control
                Dim need = TextRenderer.MeasureText(lbl.Text, lbl.Font).Width + 2
                If need <= lbl.Width Then Continue For
                Dim limit = 0
                For Each other As Control In lbl.Parent.Controls
                    If other Is lbl OrElse other Is c OrElse TypeOf other Is Label OrElse TypeOf other Is GroupBox Then Continue For
                    If other.Bottom > lbl.Top AndAlso other.Top < lbl.Bottom AndAlso other.Right <= lbl.Right Then limit = Math.Max(limit, other.Right + 2)
                Next
                Dim newLeft = Math.Max(limit, lbl.Right - need)
                If newLeft < lbl.Left Then lbl.Bounds = Rectangle.FromLTRB(newLeft, lbl.Top, lbl.Right, lbl.Bottom)
            Next
        End Sub

        ''' <summary>Caption text with &lt;br&gt; as line breaks and other tags removed.</summary>
        Private Shared Function PlainText(s As String) As String
            If s Is Nothing Then Return ""
            s = Regex.Replace(s, "<br\s*/?>", Environment.NewLine, RegexOptions.IgnoreCase)
            Return Regex.Replace(s, "<[^>]+>", "")
        End Function
    End Class

End Namespace
