' Stand-in for DevExpress's WinForms controls (DevExpress.XtraEditors part: editors, repository
' items, message box, validation), written from what the ClaimDetails dialog uses and built on
' System.Windows.Forms.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Globalization
Imports System.Reflection
Imports System.Windows.Forms

Namespace DevExpress.XtraEditors.Mask

    Public Enum MaskType
        None
        DateTime
        Numeric
    End Enum

    ''' <summary>Input mask settings; kept as given (no masking is done).</summary>
    Public Class MaskProperties
        Public Property EditMask As String = ""
        Public Property MaskType As MaskType = MaskType.None
        Public Property BeepOnError As Boolean
        Public Property UseMaskAsDisplayFormat As Boolean
    End Class

End Namespace

Namespace DevExpress.XtraEditors.Controls

    Public Enum ButtonPredefines
        Combo
        Ellipsis
    End Enum

    Public Enum TextEditStyles
        Standard
        DisableTextEditor
    End Enum

    ''' <summary>A button of a button editor; the stand-in editors draw their own drop-down.</summary>
    Public Class EditorButton
        Public Sub New()
        End Sub
        Public Sub New(kind As ButtonPredefines)
            Me.Kind = kind
        End Sub
        Public Property Kind As ButtonPredefines
    End Class

    Public Class EditorButtonCollection
        Inherits List(Of EditorButton)
    End Class

    ''' <summary>A column of a lookup's drop-down list.</summary>
    Public Class LookUpColumnInfo
        Public Sub New(fieldName As String, caption As String)
            Me.FieldName = fieldName
            Me.Caption = caption
        End Sub
        Public Sub New(fieldName As String, width As Integer, caption As String)
            Me.New(fieldName, caption)
            Me.Width = width
        End Sub
        Public Sub New(fieldName As String, caption As String, width As Integer, formatType As Global.DevExpress.Utils.FormatType,
                       formatString As String, visible As Boolean, alignment As Global.DevExpress.Utils.HorzAlignment)
            Me.New(fieldName, caption)
            Me.Width = width
            Me.FormatType = formatType
            Me.FormatString = formatString
            Me.Visible = visible
            Me.Alignment = alignment
        End Sub
        Public Property FieldName As String
        Public Property Caption As String
        Public Property Width As Integer = 20
        Public Property FormatType As Global.DevExpress.Utils.FormatType
        Public Property FormatString As String = ""
        Public Property Visible As Boolean = True
        Public Property Alignment As Global.DevExpress.Utils.HorzAlignment
    End Class

    Public Class LookUpColumnInfoCollection
        Inherits List(Of LookUpColumnInfo)
    End Class

    ''' <summary>The items of a combo box; tells its owner when it changes.</summary>
    Public Class ComboBoxItemCollection
        Implements IEnumerable

        Private ReadOnly _items As New List(Of Object)
        Friend Event Changed As EventHandler

        Public Function Add(item As Object) As Integer
            _items.Add(item)
            RaiseEvent Changed(Me, EventArgs.Empty)
            Return _items.Count - 1
        End Function

        Public Sub AddRange(items As Object())
            If items Is Nothing Then Return
            _items.AddRange(items)
            RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub

        Public Sub Clear()
            _items.Clear()
            RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return _items.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Integer) As Object
            Get
                Return _items(index)
            End Get
        End Property

        Public Function IndexOf(item As Object) As Integer
            If item Is Nothing Then Return -1
            For i = 0 To _items.Count - 1
                If Object.Equals(_items(i), item) Then Return i
            Next
            Return -1
        End Function

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _items.GetEnumerator()
        End Function
    End Class

End Namespace

Namespace DevExpress.XtraEditors.Repository

    ''' <summary>Settings of an editor, or of a grid column's editor.</summary>
    Public Class RepositoryItem
        Inherits Component
        Implements ISupportInitialize

        Public Property Name As String = ""
        ''' <summary>
        ''' AutoHeight is only stored; no editor in this stub reads it. In DevExpress, an editor
        ''' with AutoHeight set sizes its own height to fit its font.
        ''' </summary>
        Public Property AutoHeight As Boolean = True

        ''' <summary>The editor these settings belong to (Nothing for grid repository items).</summary>
        Friend Property OwnerEdit As BaseEdit

        Protected Sub NotifyOwner()
            OwnerEdit?.OnPropertiesChanged()
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            NotifyOwner()
        End Sub
    End Class

    Public Class RepositoryItemTextEdit
        Inherits RepositoryItem

        Private _maxLength As Integer

        Public ReadOnly Property Appearance As New Global.DevExpress.Utils.AppearanceObject
        Public ReadOnly Property DisplayFormat As New Global.DevExpress.Utils.FormatInfo
        Public ReadOnly Property EditFormat As New Global.DevExpress.Utils.FormatInfo
        Public ReadOnly Property Mask As New Global.DevExpress.XtraEditors.Mask.MaskProperties

        Public Property MaxLength As Integer
            Get
                Return _maxLength
            End Get
            Set(value As Integer)
                _maxLength = value
                NotifyOwner()
            End Set
        End Property
    End Class

    Public Class RepositoryItemButtonEdit
        Inherits RepositoryItemTextEdit

        Private _style As Global.DevExpress.XtraEditors.Controls.TextEditStyles

        Public ReadOnly Property Buttons As New Global.DevExpress.XtraEditors.Controls.EditorButtonCollection

        Public Property TextEditStyle As Global.DevExpress.XtraEditors.Controls.TextEditStyles
            Get
                Return _style
            End Get
            Set(value As Global.DevExpress.XtraEditors.Controls.TextEditStyles)
                _style = value
                NotifyOwner()
            End Set
        End Property
    End Class

    Public Class RepositoryItemComboBox
        Inherits RepositoryItemButtonEdit

        Public ReadOnly Property Items As New Global.DevExpress.XtraEditors.Controls.ComboBoxItemCollection
    End Class

    Public Class RepositoryItemTimeEdit
        Inherits RepositoryItemButtonEdit
    End Class

    Public Class RepositoryItemDateEdit
        Inherits RepositoryItemButtonEdit

        Public ReadOnly Property CalendarTimeProperties As New RepositoryItemTimeEdit
    End Class

    Public Class RepositoryItemLookUpEdit
        Inherits RepositoryItemButtonEdit

        Private _dataSource As Object
        Private _valueMember As String = ""
        Private _displayMember As String = ""

        Public ReadOnly Property Columns As New Global.DevExpress.XtraEditors.Controls.LookUpColumnInfoCollection
        Public Property NullText As String = ""
        Public Property AllowNullInput As Global.DevExpress.Utils.DefaultBoolean = Global.DevExpress.Utils.DefaultBoolean.Default

        ''' <summary>Any list or enumerable of objects; members are read by reflection.</summary>
        Public Property DataSource As Object
            Get
                Return _dataSource
            End Get
            Set(value As Object)
                _dataSource = value
                NotifyOwner()
            End Set
        End Property

        Public Property ValueMember As String
            Get
                Return _valueMember
            End Get
            Set(value As String)
                _valueMember = value
                NotifyOwner()
            End Set
        End Property

        Public Property DisplayMember As String
            Get
                Return _displayMember
            End Get
            Set(value As String)
                _displayMember = value
                NotifyOwner()
            End Set
        End Property
    End Class

    Public Class RepositoryItemCheckEdit
        Inherits RepositoryItem

        Private _caption As String = ""
        Private _valueChecked As Object = True
        Private _valueUnchecked As Object = False

        Public Property Caption As String
            Get
                Return _caption
            End Get
            Set(value As String)
                _caption = value
                NotifyOwner()
            End Set
        End Property

        Public Property ValueChecked As Object
            Get
                Return _valueChecked
            End Get
            Set(value As Object)
                _valueChecked = value
                NotifyOwner()
            End Set
        End Property

        ''' <summary>Also the value of a check editor whose value was never set.</summary>
        Public Property ValueUnchecked As Object
            Get
                Return _valueUnchecked
            End Get
            Set(value As Object)
                Dim old = _valueUnchecked
                _valueUnchecked = value
                TryCast(OwnerEdit, Global.DevExpress.XtraEditors.CheckEdit)?.OnValueUncheckedChanged(old, value)
                NotifyOwner()
            End Set
        End Property
    End Class

End Namespace

Namespace DevExpress.XtraEditors

    ''' <summary>Reads and writes members (properties or fields, dotted paths) by reflection.</summary>
    Friend Module MemberAccess

        Private Function FindMember(t As Type, name As String) As MemberInfo
            Const flags = BindingFlags.Public Or BindingFlags.Instance
            Dim p = t.GetProperty(name, flags)
            If p IsNot Nothing AndAlso p.GetIndexParameters().Length = 0 Then Return p
            Dim f = t.GetField(name, flags)
            If f IsNot Nothing Then Return f
            p = t.GetProperty(name, flags Or BindingFlags.IgnoreCase)
            If p IsNot Nothing AndAlso p.GetIndexParameters().Length = 0 Then Return p
            Return t.GetField(name, flags Or BindingFlags.IgnoreCase)
        End Function

        Friend Function MemberType(t As Type, path As String) As Type
            For Each part In path.Split("."c)
                If t Is Nothing Then Return Nothing
                Dim m = FindMember(t, part)
                If TypeOf m Is PropertyInfo Then
                    t = DirectCast(m, PropertyInfo).PropertyType
                ElseIf TypeOf m Is FieldInfo Then
                    t = DirectCast(m, FieldInfo).FieldType
                Else
                    Return Nothing
                End If
            Next
            Return t
        End Function

        ''' <summary>The member's value, or Nothing when the object or a member on the path is missing.</summary>
        Friend Function GetValue(obj As Object, path As String) As Object
            If String.IsNullOrEmpty(path) Then Return obj
            For Each part In path.Split("."c)
                If obj Is Nothing Then Return Nothing
                Dim m = FindMember(obj.GetType(), part)
                If TypeOf m Is PropertyInfo Then
                    obj = DirectCast(m, PropertyInfo).GetValue(obj, Nothing)
                ElseIf TypeOf m Is FieldInfo Then
                    obj = DirectCast(m, FieldInfo).GetValue(obj)
                Else
                    Return Nothing
                End If
            Next
            Return obj
        End Function

        ''' <summary>Sets the member at the end of the path; False when the path cannot be reached.</summary>
        Friend Function SetValue(obj As Object, path As String, value As Object) As Boolean
            Dim parts = path.Split("."c)
            For i = 0 To parts.Length - 2
                obj = GetValue(obj, parts(i))
                If obj Is Nothing Then Return False
            Next
            Dim m = FindMember(obj.GetType(), parts(parts.Length - 1))
            If TypeOf m Is PropertyInfo Then
                Dim p = DirectCast(m, PropertyInfo)
                If Not p.CanWrite Then Return False
                p.SetValue(obj, ConvertTo(value, p.PropertyType), Nothing)
                Return True
            ElseIf TypeOf m Is FieldInfo Then
                Dim f = DirectCast(m, FieldInfo)
                f.SetValue(obj, ConvertTo(value, f.FieldType))
                Return True
            End If
            Return False
        End Function

        ''' <summary>Converts user input to a member's type (throws when it cannot).</summary>
        Friend Function ConvertTo(value As Object, target As Type) As Object
            Dim under = If(Nullable.GetUnderlyingType(target), target)
            If value Is Nothing OrElse TypeOf value Is DBNull OrElse (TypeOf value Is String AndAlso CStr(value) = "" AndAlso under IsNot GetType(String)) Then
                If target.IsValueType AndAlso Nullable.GetUnderlyingType(target) Is Nothing Then Return Activator.CreateInstance(target)
                Return Nothing
            End If
            If under.IsInstanceOfType(value) Then Return value
            If under.IsEnum Then Return [Enum].Parse(under, value.ToString(), True)
            If under Is GetType(Guid) Then Return New Guid(value.ToString())
            Return Convert.ChangeType(value, under, CultureInfo.CurrentCulture)
        End Function

        ''' <summary>The items of a list, list source or enumerable.</summary>
        Friend Function ListOf(source As Object) As IList
            If source Is Nothing Then Return New List(Of Object)
            Dim ls = TryCast(source, IListSource)
            If ls IsNot Nothing Then source = ls.GetList()
            Dim l = TryCast(source, IList)
            If l IsNot Nothing Then Return l
            Dim result As New List(Of Object)
            Dim en = TryCast(source, IEnumerable)
            If en IsNot Nothing AndAlso Not TypeOf source Is String Then
                For Each o In en
                    result.Add(o)
                Next
            End If
            Return result
        End Function

        Friend Function SameValue(a As Object, b As Object) As Boolean
            If a Is Nothing OrElse TypeOf a Is DBNull Then Return b Is Nothing OrElse TypeOf b Is DBNull
            If b Is Nothing OrElse TypeOf b Is DBNull Then Return False
            Return a.Equals(b)
        End Function

    End Module

    ' ---------------------------------------------------------------- editors

    ''' <summary>
    ''' Base of the editors: a small container around one WinForms control. EditValue keeps exactly
    ''' what code set until the user edits, and EditValueChanged fires only on a real change.
    ''' </summary>
    Public MustInherit Class BaseEdit
        Inherits UserControl

        Private _editValue As Object
        Private _readOnly As Boolean
        Private _superTip As Global.DevExpress.Utils.SuperToolTip
        Private _toolTip As ToolTip
        ''' <summary>Above zero while the editor itself updates its inner control.</summary>
        Protected Updating As Integer

        Public Event EditValueChanged As EventHandler

        Protected Sub New()
            Me.Size = New Size(100, 20)
        End Sub

        ''' <summary>The WinForms control doing the editing.</summary>
        Protected MustOverride ReadOnly Property Inner As Control

        ''' <summary>Shows EditValue in the inner control.</summary>
        Protected MustOverride Sub UpdateDisplay()

        ''' <summary>Applies ReadOnly to the inner control.</summary>
        Protected MustOverride Sub ApplyReadOnly()

        ''' <summary>Re-reads the editor's Properties.</summary>
        Protected Friend Overridable Sub OnPropertiesChanged()
        End Sub

        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property EditValue As Object
            Get
                Return _editValue
            End Get
            Set(value As Object)
                SetEditValue(value, False)
            End Set
        End Property

        ''' <summary>Stores a value; fromUser means the inner control already shows it.</summary>
        Protected Sub SetEditValue(value As Object, fromUser As Boolean)
            If SameValue(_editValue, value) Then
                If Not fromUser Then RefreshDisplay()
                Return
            End If
            Dim old = _editValue
            _editValue = value
            If Not fromUser Then RefreshDisplay()
            OnEditValueChanged(old)
        End Sub

        ''' <summary>Replaces the value without any event.</summary>
        Protected Sub SetEditValueSilently(value As Object)
            _editValue = value
            RefreshDisplay()
        End Sub

        Protected Sub RefreshDisplay()
            Updating += 1
            Try
                UpdateDisplay()
            Finally
                Updating -= 1
            End Try
        End Sub

        Protected Overridable Sub OnEditValueChanged(oldValue As Object)
            RaiseEvent EditValueChanged(Me, EventArgs.Empty)
        End Sub

        Public Property [ReadOnly] As Boolean
            Get
                Return _readOnly
            End Get
            Set(value As Boolean)
                _readOnly = value
                ApplyReadOnly()
            End Set
        End Property

        ''' <summary>The text shown; setting it sets EditValue to the string.</summary>
        <Browsable(True)>
        Public Overrides Property Text As String
            Get
                Return Inner.Text
            End Get
            Set(value As String)
                SetText(value)
            End Set
        End Property

        Protected Overridable Sub SetText(value As String)
            EditValue = value
        End Sub

        ''' <summary>Kept as given.</summary>
        Public Property StyleController As Object

        Public Property SuperTip As Global.DevExpress.Utils.SuperToolTip
            Get
                Return _superTip
            End Get
            Set(value As Global.DevExpress.Utils.SuperToolTip)
                _superTip = value
                If value Is Nothing Then
                    _toolTip?.RemoveAll()
                    Return
                End If
                If _toolTip Is Nothing Then _toolTip = New ToolTip() With {.AutoPopDelay = 20000}
                value.ApplyTo(_toolTip, Inner)
            End Set
        End Property

        ''' <summary>Raises TextChanged for the editor when its inner control's text changes.</summary>
        Protected Sub RaiseTextChanged()
            OnTextChanged(EventArgs.Empty)
        End Sub

        Protected Overrides Sub OnGotFocus(e As EventArgs)
            MyBase.OnGotFocus(e)
            If Not Inner.Focused Then Inner.Focus()
        End Sub

        Protected Overrides Sub OnEnter(e As EventArgs)
            MyBase.OnEnter(e)
            If Not Inner.Focused Then Inner.Focus()
        End Sub

        Protected Overrides Sub OnHandleCreated(e As EventArgs)
            MyBase.OnHandleCreated(e)
            OnPropertiesChanged()
            RefreshDisplay()
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing AndAlso _toolTip IsNot Nothing Then _toolTip.Dispose()
            MyBase.Dispose(disposing)
        End Sub
    End Class

    ''' <summary>A one-line text editor.</summary>
    Public Class TextEdit
        Inherits BaseEdit

        Private ReadOnly _box As New TextBox With {.Dock = DockStyle.Fill}

        Public Sub New()
            Properties = New Repository.RepositoryItemTextEdit() With {.OwnerEdit = Me}
            Controls.Add(_box)
            AddHandler _box.TextChanged, AddressOf BoxTextChanged
        End Sub

        Public ReadOnly Property Properties As Repository.RepositoryItemTextEdit

        Protected Overrides ReadOnly Property Inner As Control
            Get
                Return _box
            End Get
        End Property

        Private Sub BoxTextChanged(sender As Object, e As EventArgs)
            If Updating = 0 Then SetEditValue(_box.Text, True)
            RaiseTextChanged()
        End Sub

        Protected Overrides Sub UpdateDisplay()
            ' The display format is applied even while the user is editing, and
            ' Properties.EditFormat and Properties.Mask are never used. DevExpress text editors
            ' switch to the edit format while the editor has focus.
            _box.Text = Properties.DisplayFormat.Format(EditValue)
        End Sub

        Protected Overrides Sub ApplyReadOnly()
            _box.ReadOnly = [ReadOnly]
        End Sub

        Protected Friend Overrides Sub OnPropertiesChanged()
            ' A MaxLength of 0 becomes the TextBox limit of 32767 characters. In DevExpress, 0
            ' means no limit.
            _box.MaxLength = If(Properties.MaxLength > 0, Properties.MaxLength, 32767)
            Dim ap = Properties.Appearance
            If ap.Options.UseFont AndAlso ap.Font IsNot Nothing Then _box.Font = ap.Font
            If ap.Options.UseTextOptions Then
                Select Case ap.TextOptions.HAlignment
                    Case Global.DevExpress.Utils.HorzAlignment.Center : _box.TextAlign = HorizontalAlignment.Center
                    Case Global.DevExpress.Utils.HorzAlignment.Far : _box.TextAlign = HorizontalAlignment.Right
                    Case Else : _box.TextAlign = HorizontalAlignment.Left
                End Select
            End If
        End Sub
    End Class

    ''' <summary>
    ''' A combo box. EditValue is the chosen item (or whatever code set, shown as text);
    ''' SelectedIndex is that value's place in Properties.Items.
    ''' </summary>
    Public Class ComboBoxEdit
        Inherits BaseEdit

        Private ReadOnly _combo As New ComboBox With {.Dock = DockStyle.Fill, .DropDownStyle = ComboBoxStyle.DropDown}
        ''' <summary>The item last selected: SelectedIndexChanged fires when the selection moves off it, not when the list changes.</summary>
        Private _selectedItem As Object

        Public Event SelectedIndexChanged As EventHandler

        Public Sub New()
            Properties = New Repository.RepositoryItemComboBox() With {.OwnerEdit = Me}
            AddHandler Properties.Items.Changed, AddressOf ItemsChanged
            Controls.Add(_combo)
            AddHandler _combo.SelectedIndexChanged, AddressOf ComboIndexChanged
            AddHandler _combo.TextChanged, AddressOf ComboTextChanged
            AddHandler _combo.KeyPress, AddressOf ComboKeyPress
            AddHandler _combo.KeyDown, AddressOf ComboKeyDown
        End Sub

        Public ReadOnly Property Properties As Repository.RepositoryItemComboBox

        Protected Overrides ReadOnly Property Inner As Control
            Get
                Return _combo
            End Get
        End Property

        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property SelectedIndex As Integer
            Get
                Return Properties.Items.IndexOf(EditValue)
            End Get
            Set(value As Integer)
                If value < 0 OrElse value >= Properties.Items.Count Then
                    EditValue = Nothing
                Else
                    EditValue = Properties.Items(value)
                End If
            End Set
        End Property

        Private Sub ItemsChanged(sender As Object, e As EventArgs)
            Updating += 1
            Try
                _combo.BeginUpdate()
                _combo.Items.Clear()
                For Each o In Properties.Items
                    _combo.Items.Add(If(o, ""))
                Next
                _combo.EndUpdate()
                UpdateDisplay()
            Finally
                Updating -= 1
            End Try
            ' A change of the list alone raises no SelectedIndexChanged.
        End Sub

        Protected Overrides Sub OnEditValueChanged(oldValue As Object)
            MyBase.OnEditValueChanged(oldValue)
            Dim item = If(SelectedIndex >= 0, EditValue, Nothing)
            If Not Object.Equals(item, _selectedItem) Then
                _selectedItem = item
                RaiseEvent SelectedIndexChanged(Me, EventArgs.Empty)
            End If
        End Sub

        Protected Overrides Sub UpdateDisplay()
            Dim i = SelectedIndex
            If i >= 0 AndAlso i < _combo.Items.Count Then
                _combo.SelectedIndex = i
            Else
                _combo.SelectedIndex = -1
                _combo.Text = If(EditValue Is Nothing, "", Convert.ToString(EditValue))
            End If
        End Sub

        Private Sub ComboIndexChanged(sender As Object, e As EventArgs)
            If Updating > 0 OrElse [ReadOnly] Then Return
            Dim i = _combo.SelectedIndex
            If i >= 0 AndAlso i < Properties.Items.Count Then SetEditValue(Properties.Items(i), True)
        End Sub

        Private Sub ComboTextChanged(sender As Object, e As EventArgs)
            If Updating = 0 AndAlso Not [ReadOnly] Then
                Dim i = _combo.SelectedIndex
                Dim chosen = i >= 0 AndAlso i < Properties.Items.Count AndAlso _combo.Text = Convert.ToString(Properties.Items(i))
                If Not chosen AndAlso Properties.TextEditStyle <> Global.DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor Then
                    SetEditValue(_combo.Text, True)
                End If
            End If
            RaiseTextChanged()
        End Sub

        Private Sub ComboKeyPress(sender As Object, e As KeyPressEventArgs)
            If [ReadOnly] OrElse Properties.TextEditStyle = Global.DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor Then e.Handled = True
        End Sub

        Private Sub ComboKeyDown(sender As Object, e As KeyEventArgs)
            If [ReadOnly] AndAlso e.KeyCode <> Keys.Tab Then e.Handled = True : e.SuppressKeyPress = True
            If Properties.TextEditStyle = Global.DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor AndAlso (e.KeyCode = Keys.Delete OrElse e.KeyCode = Keys.Back) Then e.Handled = True
        End Sub

        Protected Overrides Sub ApplyReadOnly()
            ' ReadOnly disables the whole combo box, so it cannot take focus or let its text be
            ' selected. In DevExpress, a read-only editor stays enabled and focusable and only
            ' refuses changes.
            _combo.Enabled = Not [ReadOnly]
        End Sub
    End Class

    ''' <summary>
    ''' Date or time text editor. EditValue keeps what code set (Date, String or Nothing); what the
    ''' user types is read as a Date when they leave the editor or press Enter.
    ''' </summary>
    Public MustInherit Class DateTimeTextEdit
        Inherits BaseEdit

        Protected ReadOnly Box As New TextBox With {.Dock = DockStyle.Fill}
        Private _typed As Boolean

        Protected Sub New()
            Controls.Add(Box)
            AddHandler Box.TextChanged, AddressOf BoxTextChanged
            AddHandler Box.Leave, Sub() CommitTyped()
            AddHandler Box.KeyDown, Sub(s, e) If e.KeyCode = Keys.Enter Then CommitTyped()
        End Sub

        Protected Overrides ReadOnly Property Inner As Control
            Get
                Return Box
            End Get
        End Property

        ''' <summary>Formats tried first when reading typed text, then the display format.</summary>
        Protected MustOverride Function InputFormats() As String()
        Protected MustOverride Function DisplayFormatString() As String
        ''' <summary>The Date a parsed entry becomes (TimeEdit keeps its date part).</summary>
        Protected Overridable Function Combine(parsed As Date) As Date
            Return parsed
        End Function

        ''' <summary>EditValue as a Date, or Nothing when it is not one and cannot be read as one.</summary>
        Protected Function AsDate(value As Object) As Date?
            If value Is Nothing OrElse TypeOf value Is DBNull Then Return Nothing
            If TypeOf value Is Date Then Return CDate(value)
            Dim s = Convert.ToString(value).Trim()
            If s = "" Then Return Nothing
            Dim d As Date
            If Date.TryParseExact(s, InputFormats(), CultureInfo.CurrentCulture, DateTimeStyles.AllowWhiteSpaces, d) Then Return d
            If Date.TryParse(s, CultureInfo.CurrentCulture, DateTimeStyles.AllowWhiteSpaces, d) Then Return d
            If Date.TryParse(s, CultureInfo.InvariantCulture, DateTimeStyles.AllowWhiteSpaces, d) Then Return d
            Return Nothing
        End Function

        Protected Overrides Sub UpdateDisplay()
            Dim d = AsDate(EditValue)
            If d.HasValue Then
                Box.Text = d.Value.ToString(DisplayFormatString(), CultureInfo.CurrentCulture)
            Else
                Box.Text = If(EditValue Is Nothing, "", Convert.ToString(EditValue))
            End If
            _typed = False
        End Sub

        Private Sub BoxTextChanged(sender As Object, e As EventArgs)
            If Updating = 0 Then _typed = True
            RaiseTextChanged()
        End Sub

        ''' <summary>Reads what the user typed; text that is not a date is replaced by the old value.</summary>
        Protected Sub CommitTyped()
            If Not _typed OrElse [ReadOnly] Then Return
            _typed = False
            Dim s = Box.Text.Trim()
            If s = "" Then
                SetEditValue(Nothing, True)
                Return
            End If
            Dim d As Date
            If Date.TryParseExact(s, InputFormats(), CultureInfo.CurrentCulture, DateTimeStyles.AllowWhiteSpaces, d) OrElse
               Date.TryParse(s, CultureInfo.CurrentCulture, DateTimeStyles.AllowWhiteSpaces, d) Then
                SetEditValue(Combine(d), False)
            Else
                RefreshDisplay()
            End If
        End Sub

        Protected Overrides Sub ApplyReadOnly()
            Box.ReadOnly = [ReadOnly]
        End Sub
    End Class

    ''' <summary>A date editor with a calendar drop-down.</summary>
    Public Class DateEdit
        Inherits DateTimeTextEdit

        Private ReadOnly _button As New Button With {.Dock = DockStyle.Right, .Width = 20, .Text = "▾", .TabStop = False, .FlatStyle = FlatStyle.Flat}

        Public Sub New()
            Properties = New Repository.RepositoryItemDateEdit() With {.OwnerEdit = Me}
            Controls.Add(_button)
            _button.BringToFront()
            Box.BringToFront()
            AddHandler _button.Click, AddressOf ShowCalendar
        End Sub

        Public ReadOnly Property Properties As Repository.RepositoryItemDateEdit

        ''' <summary>EditValue as a Date; DateTime.MinValue when it holds no date.</summary>
        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property DateTime As Date
            Get
                Dim d = AsDate(EditValue)
                Return If(d.HasValue, d.Value, Date.MinValue)
            End Get
            Set(value As Date)
                EditValue = value
            End Set
        End Property

        Protected Overrides Function InputFormats() As String()
            Dim list As New List(Of String)
            For Each f In {Properties.EditFormat.FormatString, Properties.Mask.EditMask, Properties.DisplayFormat.FormatString}
                If Not String.IsNullOrEmpty(f) AndAlso f.Length > 1 AndAlso Not list.Contains(f) Then list.Add(f)
            Next
            list.Add("d")
            Return list.ToArray()
        End Function

        Protected Overrides Function DisplayFormatString() As String
            Dim f = Properties.DisplayFormat.FormatString
            Return If(String.IsNullOrEmpty(f), "d", f)
        End Function

        Private Sub ShowCalendar(sender As Object, e As EventArgs)
            If [ReadOnly] Then Return
            CommitTyped()
            Dim cal As New MonthCalendar With {.MaxSelectionCount = 1}
            Dim d = AsDate(EditValue)
            If d.HasValue AndAlso d.Value >= cal.MinDate AndAlso d.Value <= cal.MaxDate Then cal.SetDate(d.Value)
            Dim host As New ToolStripControlHost(cal) With {.Margin = Padding.Empty, .Padding = Padding.Empty}
            Dim drop As New ToolStripDropDown With {.Padding = Padding.Empty}
            drop.Items.Add(host)
            AddHandler cal.DateSelected, Sub(s, a)
                                             SetEditValue(a.Start.Date, False)
                                             drop.Close()
                                         End Sub
            AddHandler drop.Closed, Sub(s, a) drop.Dispose()
            drop.Show(Me, New Point(0, Height))
        End Sub

        Protected Overrides Sub ApplyReadOnly()
            MyBase.ApplyReadOnly()
            _button.Enabled = Not [ReadOnly]
        End Sub
    End Class

    ''' <summary>A time editor (hours and minutes).</summary>
    Public Class TimeEdit
        Inherits DateTimeTextEdit

        Public Sub New()
            Properties = New Repository.RepositoryItemTimeEdit() With {.OwnerEdit = Me}
        End Sub

        Public ReadOnly Property Properties As Repository.RepositoryItemTimeEdit

        Protected Overrides Function InputFormats() As String()
            ' The accepted formats are fixed, and Properties.Mask and Properties.EditFormat are
            ' ignored for parsing. DevExpress's TimeEdit reads and shows the time through its edit
            ' mask.
            Return {"HH:mm", "H:mm", "HH:mm:ss", "H:mm:ss", "h:mm tt", "h:mmtt"}
        End Function

        Protected Overrides Function DisplayFormatString() As String
            Dim f = Properties.DisplayFormat.FormatString
            Return If(String.IsNullOrEmpty(f), "HH:mm", f)
        End Function

        Protected Overrides Function Combine(parsed As Date) As Date
            Dim old = AsDate(EditValue)
            Dim day = If(old.HasValue, old.Value.Date, Date.Today)
            Return day.Add(parsed.TimeOfDay)
        End Function
    End Class

    ''' <summary>
    ''' A lookup: the list shows rows of Properties.DataSource, EditValue is the chosen row's
    ''' ValueMember, and the box shows its DisplayMember. Setting Text only changes what is shown.
    ''' </summary>
    Public Class LookUpEdit
        Inherits BaseEdit

        Private ReadOnly _combo As New ComboBox With {.Dock = DockStyle.Fill, .DropDownStyle = ComboBoxStyle.DropDown}
        Private _rows As IList
        Private _itemsBuilt As Boolean
        Private _shownText As String

        ''' <summary>One row of the drop-down list.</summary>
        Private Class RowItem
            Public Row As Object
            Public Caption As String
            Public Overrides Function ToString() As String
                Return Caption
            End Function
        End Class

        Public Sub New()
            Properties = New Repository.RepositoryItemLookUpEdit() With {.OwnerEdit = Me}
            Controls.Add(_combo)
            AddHandler _combo.DropDown, Sub() BuildItems()
            AddHandler _combo.Enter, Sub() BuildItems()
            AddHandler _combo.SelectedIndexChanged, AddressOf ComboIndexChanged
            AddHandler _combo.TextChanged, AddressOf ComboTextChanged
            AddHandler _combo.KeyPress, Sub(s, e) e.Handled = [ReadOnly]
        End Sub

        Public ReadOnly Property Properties As Repository.RepositoryItemLookUpEdit

        Protected Overrides ReadOnly Property Inner As Control
            Get
                Return _combo
            End Get
        End Property

        Protected Friend Overrides Sub OnPropertiesChanged()
            If Updating > 0 Then Return
            _rows = Nothing
            _itemsBuilt = False
            RefreshDisplay()
        End Sub

        Private Function Rows() As IList
            If _rows Is Nothing Then _rows = ListOf(Properties.DataSource)
            Return _rows
        End Function

        Private Function RowValue(row As Object) As Object
            Return MemberAccess.GetValue(row, Properties.ValueMember)
        End Function

        Private Function FindRow(value As Object) As Object
            If value Is Nothing Then Return Nothing
            For Each r In Rows()
                Dim v = RowValue(r)
                If SameValue(v, value) OrElse (v IsNot Nothing AndAlso v.ToString() = value.ToString()) Then Return r
            Next
            Return Nothing
        End Function

        ''' <summary>The display member followed by the other visible columns.</summary>
        Private Function Caption(row As Object) As String
            Dim parts As New List(Of String)
            parts.Add(Convert.ToString(MemberAccess.GetValue(row, Properties.DisplayMember)))
            For Each c In Properties.Columns
                If c.Visible AndAlso c.FieldName <> Properties.DisplayMember AndAlso c.FieldName <> Properties.ValueMember Then
                    Dim v = Convert.ToString(MemberAccess.GetValue(row, c.FieldName))
                    If v <> "" Then parts.Add(v)
                End If
            Next
            Return String.Join("  ", parts)
        End Function

        Private Sub BuildItems()
            ' The drop-down is built once per change of DataSource, ValueMember or DisplayMember.
            ' Rows later added to or removed from the same list do not reach it. DevExpress's
            ' LookUpEdit follows the change notifications of a binding list.
            If _itemsBuilt Then Return
            _itemsBuilt = True
            Updating += 1
            Try
                _combo.BeginUpdate()
                _combo.Items.Clear()
                For Each r In Rows()
                    _combo.Items.Add(New RowItem With {.Row = r, .Caption = Caption(r)})
                Next
                _combo.EndUpdate()
                UpdateDisplay()
            Finally
                Updating -= 1
            End Try
        End Sub

        ''' <summary>A member of the row whose ValueMember equals EditValue (Nothing when none).</summary>
        Public Function GetColumnValue(fieldName As String) As Object
            Dim r = FindRow(EditValue)
            If r Is Nothing Then Return Nothing
            Return MemberAccess.GetValue(r, fieldName)
        End Function

        Protected Overrides Sub SetText(value As String)
            _shownText = value
            RefreshDisplay()
        End Sub

        Protected Overrides Sub OnEditValueChanged(oldValue As Object)
            _shownText = Nothing
            MyBase.OnEditValueChanged(oldValue)
        End Sub

        Protected Overrides Sub UpdateDisplay()
            Dim row = FindRow(EditValue)
            If row IsNot Nothing Then
                If _itemsBuilt Then
                    For i = 0 To _combo.Items.Count - 1
                        If DirectCast(_combo.Items(i), RowItem).Row Is row Then
                            _combo.SelectedIndex = i
                            Return
                        End If
                    Next
                End If
                _combo.SelectedIndex = -1
                ' The edit box shows the whole joined caption, including the extra columns.
                ' DevExpress's LookUpEdit shows only the DisplayMember text in its box and lists
                ' the columns in a grid in its popup.
                _combo.Text = Caption(row)
            Else
                _combo.SelectedIndex = -1
                If _shownText IsNot Nothing Then
                    _combo.Text = _shownText
                Else
                    _combo.Text = If(EditValue Is Nothing, "", Convert.ToString(EditValue))
                End If
            End If
        End Sub

        Private Sub ComboIndexChanged(sender As Object, e As EventArgs)
            If Updating > 0 OrElse [ReadOnly] Then Return
            Dim item = TryCast(_combo.SelectedItem, RowItem)
            If item IsNot Nothing Then
                _shownText = Nothing
                SetEditValue(RowValue(item.Row), True)
            End If
        End Sub

        Private Sub ComboTextChanged(sender As Object, e As EventArgs)
            If Updating = 0 AndAlso Not [ReadOnly] AndAlso _combo.Text = "" AndAlso
               Properties.AllowNullInput <> Global.DevExpress.Utils.DefaultBoolean.False Then
                SetEditValue(Nothing, True)
            End If
            RaiseTextChanged()
        End Sub

        Protected Overrides Sub ApplyReadOnly()
            ' ReadOnly disables the combo box here, unlike DevExpress, where a read-only lookup
            ' stays enabled and focusable.
            _combo.Enabled = Not [ReadOnly]
        End Sub
    End Class

    ''' <summary>A check box. EditValue is Properties.ValueChecked or ValueUnchecked once toggled.</summary>
    Public Class CheckEdit
        Inherits BaseEdit

        Private ReadOnly _check As New CheckBox With {.Dock = DockStyle.Fill, .AutoCheck = False}
        Private _valueSet As Boolean
        Private _lastChecked As Boolean

        Public Event CheckedChanged As EventHandler

        Public Sub New()
            Properties = New Repository.RepositoryItemCheckEdit() With {.OwnerEdit = Me}
            Controls.Add(_check)
            SetEditValueSilently(Properties.ValueUnchecked)
            AddHandler _check.Click, AddressOf CheckClicked
        End Sub

        Public ReadOnly Property Properties As Repository.RepositoryItemCheckEdit

        Protected Overrides ReadOnly Property Inner As Control
            Get
                Return _check
            End Get
        End Property

        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property Checked As Boolean
            Get
                Return IsCheckedValue(EditValue)
            End Get
            Set(value As Boolean)
                EditValue = If(value, Properties.ValueChecked, Properties.ValueUnchecked)
            End Set
        End Property

        Private Function IsCheckedValue(v As Object) As Boolean
            Dim c = Properties.ValueChecked
            If v Is Nothing OrElse c Is Nothing Then Return v Is Nothing AndAlso c Is Nothing
            If v.Equals(c) Then Return True
            Return String.Equals(v.ToString(), c.ToString(), StringComparison.OrdinalIgnoreCase)
        End Function

        ''' <summary>A value never set follows a new ValueUnchecked.</summary>
        Friend Sub OnValueUncheckedChanged(oldValue As Object, newValue As Object)
            If Not _valueSet AndAlso SameValue(EditValue, oldValue) Then
                SetEditValueSilently(newValue)
                _lastChecked = Checked
            End If
        End Sub

        Private Sub CheckClicked(sender As Object, e As EventArgs)
            If [ReadOnly] Then Return
            Checked = Not Checked
        End Sub

        Protected Overrides Sub OnEditValueChanged(oldValue As Object)
            _valueSet = True
            MyBase.OnEditValueChanged(oldValue)
            Dim now = Checked
            If now <> _lastChecked Then
                _lastChecked = now
                RaiseEvent CheckedChanged(Me, EventArgs.Empty)
            End If
        End Sub

        Protected Overrides Sub SetText(value As String)
            Properties.Caption = value
        End Sub

        Protected Overrides Sub UpdateDisplay()
            _check.Checked = Checked
        End Sub

        Protected Friend Overrides Sub OnPropertiesChanged()
            _check.Text = Properties.Caption
            RefreshDisplay()
            ' A change of settings alone raises no CheckedChanged.
            _lastChecked = Checked
        End Sub

        Protected Overrides Sub ApplyReadOnly()
            _check.AutoCheck = False
        End Sub
    End Class

    ''' <summary>A push button.</summary>
    Public Class SimpleButton
        Inherits Button

        ''' <summary>Kept as given.</summary>
        Public Property StyleController As Object

        ''' <summary>
        ''' The Click handlers have the last word on the form's DialogResult, as on .NET. Mono closes a
        ''' modal form as soon as the button's DialogResult is given to it, even when a handler then sets
        ''' None, so the button's own is held back while they run; they set the form's themselves.
        ''' </summary>
        Protected Overrides Sub OnClick(e As EventArgs)
            Dim result = DialogResult
            DialogResult = DialogResult.None
            Try
                MyBase.OnClick(e)
            Finally
                DialogResult = result
            End Try
        End Sub
    End Class

    ''' <summary>Message box; shows a System.Windows.Forms.MessageBox and returns the answer.</summary>
    Public NotInheritable Class XtraMessageBox
        Private Sub New()
        End Sub

        Public Shared Function Show(text As String, caption As String, buttons As MessageBoxButtons) As DialogResult
            Return MessageBox.Show(text, caption, buttons)
        End Function

        Public Shared Function Show(text As String, caption As String, buttons As MessageBoxButtons, icon As MessageBoxIcon) As DialogResult
            Return MessageBox.Show(text, caption, buttons, icon)
        End Function
    End Class

End Namespace

Namespace DevExpress.XtraEditors.DXErrorProvider

    Public Enum ErrorType
        [Default]
        None
        Information
        Warning
        Critical
    End Enum

    Public Enum ValidationMode
        [Default]
        Auto
        Manual
    End Enum

    ''' <summary>A rule for one editor's value; a subclass says whether a value is valid.</summary>
    Public MustInherit Class ValidationRule
        Public Property ErrorText As String = ""
        Public Property ErrorType As ErrorType = ErrorType.Default

        Public MustOverride Function Validate(control As Control, value As Object) As Boolean
    End Class

    ''' <summary>
    ''' Holds a rule per editor. Validate() runs every rule on its editor's EditValue, marks each
    ''' failing editor with the rule's ErrorText and clears the mark on passing ones. In Auto mode an
    ''' editor is also checked when the user leaves it.
    ''' </summary>
    Public Class DXValidationProvider
        Inherits Component
        Implements ISupportInitialize

        Private ReadOnly _rules As New Dictionary(Of Control, ValidationRule)
        Private _errors As ErrorProvider

        Public Sub New()
        End Sub

        Public Sub New(container As IContainer)
            container?.Add(Me)
        End Sub

        Public Property ValidationMode As ValidationMode = ValidationMode.Default

        Public Sub SetValidationRule(control As Control, rule As ValidationRule)
            If control Is Nothing Then Return
            If rule Is Nothing Then
                If _rules.Remove(control) Then RemoveHandler control.Validated, AddressOf ControlValidated
                Errors.SetError(control, "")
                Return
            End If
            If Not _rules.ContainsKey(control) Then AddHandler control.Validated, AddressOf ControlValidated
            _rules(control) = rule
        End Sub

        ''' <summary>True when every editor passes its rule.</summary>
        Public Function Validate() As Boolean
            Dim ok = True
            For Each control In _rules.Keys.ToList()
                If Not Check(control) Then ok = False
            Next
            Return ok
        End Function

        Private ReadOnly Property Errors As ErrorProvider
            Get
                If _errors Is Nothing Then _errors = New ErrorProvider() With {.BlinkStyle = ErrorBlinkStyle.NeverBlink}
                Return _errors
            End Get
        End Property

        Private Function Check(control As Control) As Boolean
            Dim rule = _rules(control)
            Dim edit = TryCast(control, BaseEdit)
            Dim value As Object = If(edit IsNot Nothing, edit.EditValue, control.Text)
            Dim valid = rule.Validate(control, value)
            ' Only ErrorText is used; the rule's ErrorType has no effect, so every failure shows
            ' the same WinForms error icon. DXValidationProvider in DevExpress picks the icon from
            ' the ErrorType.
            Errors.SetError(control, If(valid, "", rule.ErrorText))
            Return valid
        End Function

        Private Sub ControlValidated(sender As Object, e As EventArgs)
            If ValidationMode = ValidationMode.Auto Then Check(DirectCast(sender, Control))
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing AndAlso _errors IsNot Nothing Then _errors.Dispose()
            MyBase.Dispose(disposing)
        End Sub
    End Class

End Namespace
