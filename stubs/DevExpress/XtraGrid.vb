' Stand-in for DevExpress's WinForms controls (DevExpress.XtraGrid part: grid control, card layout
' view, columns, hit info), written from what the ClaimDetails dialog uses and built on
' System.Windows.Forms. The card view is shown as a DataGridView: one row per record, one column
' per view column, edited in place.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms
Imports DevExpress.XtraEditors

Namespace DevExpress.XtraGrid.Views.Base

    Public Enum ShowButtonModeEnum
        [Default]
        ShowOnlyInEditor
    End Enum

    ''' <summary>A view of a grid's data.</summary>
    Public Class BaseView
        Inherits Component
        Implements ISupportInitialize

        Private _grid As GridControl

        Public Property Name As String = ""

        Public Property GridControl As GridControl
            Get
                Return _grid
            End Get
            Set(value As GridControl)
                _grid = value
            End Set
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            _grid?.RefreshData()
        End Sub
    End Class

End Namespace

Namespace DevExpress.XtraGrid.Views.Layout.ViewInfo

    Public Enum LayoutViewHitTest
        None
        Card
        Field
        FieldCaption
    End Enum

    ''' <summary>What is under a point of the grid.</summary>
    Public Class LayoutViewHitInfo
        Friend Sub New(column As Global.DevExpress.XtraGrid.Columns.LayoutViewColumn, hitTest As LayoutViewHitTest, rowHandle As Integer)
            Me.Column = column
            Me.HitTest = hitTest
            Me.RowHandle = rowHandle
        End Sub

        Public ReadOnly Property Column As Global.DevExpress.XtraGrid.Columns.LayoutViewColumn
        Public ReadOnly Property HitTest As LayoutViewHitTest
        ''' <summary>The record's index, or Integer.MinValue when no record is under the point.</summary>
        Public ReadOnly Property RowHandle As Integer
    End Class

End Namespace

Namespace DevExpress.XtraGrid.Views.Layout

    Public Enum SortFilterButtonShowMode
        [Default]
        Nowhere
    End Enum

    Public Class LayoutViewOptionsFilter
        Public Property AllowColumnMRUFilterList As Boolean = True
        Public Property AllowFilterEditor As Boolean = True
        Public Property AllowFilterIncrementalSearch As Boolean = True
        Public Property AllowMRUFilterList As Boolean = True
    End Class

    Public Class LayoutViewOptionsItemText
        Public Property TextToControlDistance As Integer = 5
    End Class

    Public Class LayoutViewOptionsView
        Public Property ShowButtonMode As Global.DevExpress.XtraGrid.Views.Base.ShowButtonModeEnum
        Public Property ShowCardExpandButton As Boolean = True
        Public Property ShowHeaderPanel As Boolean = True
    End Class

    Public Class LayoutViewColumnCollection
        Inherits Collection(Of Global.DevExpress.XtraGrid.Columns.LayoutViewColumn)

        Private ReadOnly _view As LayoutView

        Friend Sub New(view As LayoutView)
            _view = view
        End Sub

        Public Sub AddRange(columns As Global.DevExpress.XtraGrid.Columns.LayoutViewColumn())
            For Each c In columns
                Add(c)
            Next
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As Global.DevExpress.XtraGrid.Columns.LayoutViewColumn)
            MyBase.InsertItem(index, item)
            item.View = _view
            _view.GridControl?.RefreshData()
        End Sub
    End Class

    ''' <summary>The card view; shown by its GridControl as rows (records) and columns (fields).</summary>
    Public Class LayoutView
        Inherits Global.DevExpress.XtraGrid.Views.Base.BaseView

        Public Sub New()
            Columns = New LayoutViewColumnCollection(Me)
        End Sub

        Public ReadOnly Property Columns As LayoutViewColumnCollection
        ''' <summary>
        ''' CardCaptionFormat, CardMinSize, OptionsFilter, OptionsItemText and OptionsView are only
        ''' stored here, and no code in this stub reads them, so they change nothing on screen. In
        ''' DevExpress these settings shape the card caption text, the card size, the header panel,
        ''' the card expand buttons and the filter UI.
        ''' </summary>
        Public Property CardCaptionFormat As String = ""
        Public Property CardMinSize As Size
        Public ReadOnly Property OptionsFilter As New LayoutViewOptionsFilter
        Public ReadOnly Property OptionsItemText As New LayoutViewOptionsItemText
        Public ReadOnly Property OptionsView As New LayoutViewOptionsView
        Public Property TemplateCard As LayoutViewCard

        ''' <summary>Number of records (any open cell edit is committed first).</summary>
        Public ReadOnly Property RowCount As Integer
            Get
                If GridControl Is Nothing Then Return 0
                GridControl.CommitEdit()
                Return GridControl.Records.Count
            End Get
        End Property

        ''' <summary>The record object at a row handle (its index), or Nothing.</summary>
        Public Function GetRow(rowHandle As Integer) As Object
            If GridControl Is Nothing Then Return Nothing
            GridControl.CommitEdit()
            Dim rows = GridControl.Records
            If rowHandle < 0 OrElse rowHandle >= rows.Count Then Return Nothing
            Return rows(rowHandle)
        End Function

        ''' <summary>What lies under a point given in the grid control's coordinates.</summary>
        Public Function CalcHitInfo(pt As Point) As ViewInfo.LayoutViewHitInfo
            If GridControl Is Nothing Then Return New ViewInfo.LayoutViewHitInfo(Nothing, ViewInfo.LayoutViewHitTest.None, Integer.MinValue)
            Return GridControl.HitInfo(pt)
        End Function
    End Class

    ''' <summary>The card template: a group of the view's fields.</summary>
    Public Class LayoutViewCard
        Inherits Global.DevExpress.XtraLayout.LayoutControlGroup
    End Class

    ''' <summary>A column's place on the card; disabling it makes the column read-only.</summary>
    Public Class LayoutViewField
        Inherits Global.DevExpress.XtraLayout.LayoutControlItem

        Public Property EditorPreferredWidth As Integer

        Friend Property Column As Global.DevExpress.XtraGrid.Columns.LayoutViewColumn

        Friend Overrides Sub ApplyEnabled(explicitSet As Boolean)
            MyBase.ApplyEnabled(explicitSet)
            Column?.View?.GridControl?.RefreshColumnStates()
        End Sub
    End Class

End Namespace

Namespace DevExpress.XtraGrid.Columns

    Public Class OptionsColumn
        Friend Owner As LayoutViewColumn
        Private _readOnly As Boolean

        Public Property AllowIncrementalSearch As Boolean = True

        Public Property [ReadOnly] As Boolean
            Get
                Return _readOnly
            End Get
            Set(value As Boolean)
                _readOnly = value
                Owner?.View?.GridControl?.RefreshColumnStates()
            End Set
        End Property
    End Class

    Public Class OptionsField
        Public Property SortFilterButtonShowMode As Global.DevExpress.XtraGrid.Views.Layout.SortFilterButtonShowMode
    End Class

    Public Class OptionsColumnFilter
        Public Property AllowAutoFilter As Boolean = True
        Public Property AllowFilter As Boolean = True
    End Class

    ''' <summary>A column of the card view: FieldName is a member (or dotted path) of each record.</summary>
    Public Class LayoutViewColumn
        Inherits Component

        Private _field As Global.DevExpress.XtraGrid.Views.Layout.LayoutViewField

        Public Sub New()
            OptionsColumn = New OptionsColumn With {.Owner = Me}
        End Sub

        Public Property Name As String = ""
        Public Property Caption As String = ""
        Public Property FieldName As String = ""
        Public Property ColumnEdit As Global.DevExpress.XtraEditors.Repository.RepositoryItem
        Public ReadOnly Property OptionsColumn As OptionsColumn
        ''' <summary>
        ''' OptionsField, OptionsFilter and OptionsColumn.AllowIncrementalSearch are stored but
        ''' never read, and MakeColumn makes every column NotSortable, so this stub offers no sort,
        ''' filter or incremental search. In DevExpress these options govern the column's
        ''' sort/filter button, auto-filter and incremental search.
        ''' </summary>
        Public ReadOnly Property OptionsField As New OptionsField
        Public ReadOnly Property OptionsFilter As New OptionsColumnFilter

        Public Property LayoutViewField As Global.DevExpress.XtraGrid.Views.Layout.LayoutViewField
            Get
                Return _field
            End Get
            Set(value As Global.DevExpress.XtraGrid.Views.Layout.LayoutViewField)
                _field = value
                If value IsNot Nothing Then value.Column = Me
            End Set
        End Property

        Friend Property View As Global.DevExpress.XtraGrid.Views.Layout.LayoutView

        ''' <summary>Read-only by its option, or because its card field (or a group above) is disabled.</summary>
        Friend ReadOnly Property IsLocked As Boolean
            Get
                Return OptionsColumn.ReadOnly OrElse (_field IsNot Nothing AndAlso Not _field.EffectiveEnabled)
            End Get
        End Property
    End Class

End Namespace

Namespace DevExpress.XtraGrid

    Public Class NavigatorButton
        Public Property Visible As Boolean = True
    End Class

    Public Class NavigatorButtons
        Public ReadOnly Property Append As New NavigatorButton
        Public ReadOnly Property Remove As New NavigatorButton
    End Class

    Public Class GridNavigator
        Public ReadOnly Property Buttons As New NavigatorButtons
    End Class

    ''' <summary>
    ''' Shows its MainView's records from DataSource (a list, list source or enumerable of objects)
    ''' in a DataGridView and writes edits straight back to the record objects.
    ''' </summary>
    Public Class GridControl
        Inherits UserControl
        Implements ISupportInitialize

        Private ReadOnly _grid As New DataGridView With {
            .Dock = DockStyle.Fill, .AllowUserToAddRows = False, .AllowUserToDeleteRows = False,
            .AllowUserToResizeRows = False, .RowHeadersWidth = 28, .SelectionMode = DataGridViewSelectionMode.CellSelect,
            .MultiSelect = False, .AutoGenerateColumns = False, .EditMode = DataGridViewEditMode.EditOnEnter}
        Private _dataSource As Object
        Private _mainView As Global.DevExpress.XtraGrid.Views.Base.BaseView
        Private _initializing As Boolean
        Private _filling As Integer
        Private _records As IList = New List(Of Object)

        Public Sub New()
            Controls.Add(_grid)
            AddHandler _grid.CellValueChanged, AddressOf CellValueChanged
            AddHandler _grid.CurrentCellDirtyStateChanged, AddressOf DirtyStateChanged
            AddHandler _grid.DataError, Sub(s, e) e.ThrowException = False
            AddHandler _grid.MouseMove, AddressOf GridMouseMove
            AddHandler _grid.MouseLeave, Sub() ToolTipController?.HideTip()
        End Sub

        Public ReadOnly Property ViewCollection As New List(Of Global.DevExpress.XtraGrid.Views.Base.BaseView)
        Public ReadOnly Property RepositoryItems As New List(Of Global.DevExpress.XtraEditors.Repository.RepositoryItem)
        Public ReadOnly Property EmbeddedNavigator As New GridNavigator
        ''' <summary>
        ''' UseEmbeddedNavigator and EmbeddedNavigator with its Append and Remove buttons are only
        ''' stored and nothing reads them, so this stub never shows a navigator bar for adding or
        ''' removing records. In DevExpress, setting UseEmbeddedNavigator to True shows a navigator
        ''' bar along the grid's bottom edge.
        ''' </summary>
        Public Property UseEmbeddedNavigator As Boolean
        Public Property ToolTipController As Global.DevExpress.Utils.ToolTipController

        Public Property DataSource As Object
            Get
                Return _dataSource
            End Get
            Set(value As Object)
                _dataSource = value
                RefreshData()
            End Set
        End Property

        Public Property MainView As Global.DevExpress.XtraGrid.Views.Base.BaseView
            Get
                Return _mainView
            End Get
            Set(value As Global.DevExpress.XtraGrid.Views.Base.BaseView)
                _mainView = value
                If value IsNot Nothing AndAlso value.GridControl IsNot Me Then value.GridControl = Me
                RefreshData()
            End Set
        End Property

        Private ReadOnly Property View As Global.DevExpress.XtraGrid.Views.Layout.LayoutView
            Get
                Return TryCast(_mainView, Global.DevExpress.XtraGrid.Views.Layout.LayoutView)
            End Get
        End Property

        ''' <summary>The records shown, in order.</summary>
        Friend ReadOnly Property Records As IList
            Get
                Return _records
            End Get
        End Property

        Friend Sub CommitEdit()
            If _grid.IsCurrentCellInEditMode Then _grid.EndEdit()
        End Sub

        ''' <summary>Rebuilds columns and rows from the view and DataSource.</summary>
        Friend Sub RefreshData()
            If _initializing Then Return
            Try
                _records = ListOf(_dataSource)
            Catch ex As Exception
                _records = New List(Of Object)
            End Try
            _filling += 1
            Try
                _grid.Rows.Clear()
                _grid.Columns.Clear()
                If View Is Nothing Then Return
                For Each col In View.Columns
                    _grid.Columns.Add(MakeColumn(col))
                Next
                For r = 0 To _records.Count - 1
                    _grid.Rows.Add()
                    FillRow(r)
                Next
            Finally
                _filling -= 1
            End Try
            RefreshColumnStates()
        End Sub

        Private Function MakeColumn(col As Global.DevExpress.XtraGrid.Columns.LayoutViewColumn) As DataGridViewColumn
            Dim gc As DataGridViewColumn
            If TypeOf col.ColumnEdit Is Global.DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit Then
                gc = New DataGridViewCheckBoxColumn()
            ElseIf TypeOf col.ColumnEdit Is Global.DevExpress.XtraEditors.Repository.RepositoryItemComboBox Then
                gc = New DataGridViewComboBoxColumn() With {.DisplayStyle = DataGridViewComboBoxDisplayStyle.DropDownButton}
            Else
                gc = New DataGridViewTextBoxColumn()
                Dim te = TryCast(col.ColumnEdit, Global.DevExpress.XtraEditors.Repository.RepositoryItemTextEdit)
                If te IsNot Nothing AndAlso te.MaxLength > 0 Then DirectCast(gc, DataGridViewTextBoxColumn).MaxInputLength = te.MaxLength
            End If
            gc.Name = col.Name
            gc.HeaderText = col.Caption
            gc.Tag = col
            gc.SortMode = DataGridViewColumnSortMode.NotSortable
            Dim w = TextRenderer.MeasureText(col.Caption, _grid.Font).Width + 24
            If col.LayoutViewField IsNot Nothing AndAlso col.LayoutViewField.EditorPreferredWidth > w Then w = Math.Min(260, col.LayoutViewField.EditorPreferredWidth)
            gc.Width = Math.Max(60, w)
            If col.LayoutViewField IsNot Nothing Then
                Dim tip = col.LayoutViewField.OptionsToolTip
                gc.ToolTipText = If(tip.ToolTipTitle <> "" AndAlso tip.ToolTip <> "", tip.ToolTipTitle & ": " & tip.ToolTip, tip.ToolTip)
            End If
            Return gc
        End Function

        Private Sub FillRow(r As Integer)
            Dim record = _records(r)
            Dim row = _grid.Rows(r)
            row.HeaderCell.Value = (r + 1).ToString()
            For c = 0 To _grid.Columns.Count - 1
                Dim col = DirectCast(_grid.Columns(c).Tag, Global.DevExpress.XtraGrid.Columns.LayoutViewColumn)
                Dim cell = row.Cells(c)
                Dim reachable = ParentReachable(record, col.FieldName)
                Dim value = If(reachable, MemberAccess.GetValue(record, col.FieldName), Nothing)
                If TypeOf cell Is DataGridViewCheckBoxCell Then
                    cell.Value = CBool(If(value, False))
                ElseIf TypeOf cell Is DataGridViewComboBoxCell Then
                    Dim combo = DirectCast(cell, DataGridViewComboBoxCell)
                    Dim repo = DirectCast(col.ColumnEdit, Global.DevExpress.XtraEditors.Repository.RepositoryItemComboBox)
                    Dim text = If(value Is Nothing, "", Convert.ToString(value))
                    combo.Items.Clear()
                    For Each o In repo.Items
                        combo.Items.Add(Convert.ToString(o))
                    Next
                    If Not combo.Items.Contains(text) Then combo.Items.Add(text)
                    cell.Value = text
                Else
                    cell.Value = If(value Is Nothing, "", Convert.ToString(value))
                End If
                cell.ReadOnly = Not reachable OrElse col.IsLocked
            Next
        End Sub

        ''' <summary>False when an object on a dotted path (e.g. "dental" of "dental.jaw") is missing.</summary>
        Private Shared Function ParentReachable(record As Object, path As String) As Boolean
            Dim dot = path.LastIndexOf("."c)
            If dot < 0 Then Return record IsNot Nothing
            Return MemberAccess.GetValue(record, path.Substring(0, dot)) IsNot Nothing
        End Function

        ''' <summary>Applies each column's read-only state (its option and its card field's Enabled).</summary>
        Friend Sub RefreshColumnStates()
            For Each gc As DataGridViewColumn In _grid.Columns
                Dim col = DirectCast(gc.Tag, Global.DevExpress.XtraGrid.Columns.LayoutViewColumn)
                Dim locked = col.IsLocked
                Dim disabled = col.LayoutViewField IsNot Nothing AndAlso Not col.LayoutViewField.EffectiveEnabled
                gc.DefaultCellStyle.BackColor = If(disabled, SystemColors.Control, If(locked, Color.FromArgb(245, 245, 245), SystemColors.Window))
                gc.DefaultCellStyle.ForeColor = If(disabled, SystemColors.GrayText, SystemColors.ControlText)
                For r = 0 To _grid.Rows.Count - 1
                    Dim reachable = r < _records.Count AndAlso ParentReachable(_records(r), col.FieldName)
                    _grid.Rows(r).Cells(gc.Index).ReadOnly = locked OrElse Not reachable
                Next
            Next
        End Sub

        Private Sub DirtyStateChanged(sender As Object, e As EventArgs)
            If _grid.IsCurrentCellDirty AndAlso (TypeOf _grid.CurrentCell Is DataGridViewCheckBoxCell OrElse TypeOf _grid.CurrentCell Is DataGridViewComboBoxCell) Then
                _grid.CommitEdit(DataGridViewDataErrorContexts.Commit)
            End If
        End Sub

        Private Sub CellValueChanged(sender As Object, e As DataGridViewCellEventArgs)
            If _filling > 0 OrElse e.RowIndex < 0 OrElse e.ColumnIndex < 0 OrElse e.RowIndex >= _records.Count Then Return
            Dim col = DirectCast(_grid.Columns(e.ColumnIndex).Tag, Global.DevExpress.XtraGrid.Columns.LayoutViewColumn)
            Dim cell = _grid.Rows(e.RowIndex).Cells(e.ColumnIndex)
            Try
                MemberAccess.SetValue(_records(e.RowIndex), col.FieldName, cell.Value)
                cell.ErrorText = ""
            Catch ex As Exception
                cell.ErrorText = "Not a valid value for " & col.Caption
            End Try
            ' Show the value as the record now holds it.
            _filling += 1
            Try
                FillRow(e.RowIndex)
            Finally
                _filling -= 1
            End Try
        End Sub

        ''' <summary>Hit information for a point in this control's coordinates.</summary>
        Friend Function HitInfo(pt As Point) As Global.DevExpress.XtraGrid.Views.Layout.ViewInfo.LayoutViewHitInfo
            Dim p = New Point(pt.X - _grid.Left, pt.Y - _grid.Top)
            Dim h = _grid.HitTest(p.X, p.Y)
            Dim column As Global.DevExpress.XtraGrid.Columns.LayoutViewColumn = Nothing
            If h.ColumnIndex >= 0 AndAlso h.ColumnIndex < _grid.Columns.Count Then column = TryCast(_grid.Columns(h.ColumnIndex).Tag, Global.DevExpress.XtraGrid.Columns.LayoutViewColumn)
            Dim kind = Global.DevExpress.XtraGrid.Views.Layout.ViewInfo.LayoutViewHitTest.None
            Select Case h.Type
                Case DataGridViewHitTestType.Cell : kind = Global.DevExpress.XtraGrid.Views.Layout.ViewInfo.LayoutViewHitTest.Field
                Case DataGridViewHitTestType.ColumnHeader : kind = Global.DevExpress.XtraGrid.Views.Layout.ViewInfo.LayoutViewHitTest.FieldCaption
                Case DataGridViewHitTestType.RowHeader : kind = Global.DevExpress.XtraGrid.Views.Layout.ViewInfo.LayoutViewHitTest.Card
            End Select
            Return New Global.DevExpress.XtraGrid.Views.Layout.ViewInfo.LayoutViewHitInfo(column, kind, If(h.RowIndex >= 0, h.RowIndex, Integer.MinValue))
        End Function

        Private Sub GridMouseMove(sender As Object, e As MouseEventArgs)
            ToolTipController?.OnMouseMove(Me, New Point(e.X + _grid.Left, e.Y + _grid.Top))
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            _initializing = True
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            _initializing = False
            RefreshData()
        End Sub
    End Class

End Namespace
