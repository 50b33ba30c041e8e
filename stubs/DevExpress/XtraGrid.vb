' Stand-in for DevExpress controls: the XtraGrid GridControl and its GridView, shown through a WinForms DataGridView.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports DevExpress.Utils
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid

Namespace DevExpress.XtraGrid
    Public Class GridControl
        Inherits UserControl
        Implements ISupportInitialize

        Private ReadOnly _grid As New DataGridView With {.Dock = DockStyle.Fill, .AllowUserToAddRows = False, .AllowUserToDeleteRows = False,
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect, .MultiSelect = False, .RowHeadersVisible = False,
            .ClipboardCopyMode = DataGridViewClipboardCopyMode.Disable, .BackgroundColor = SystemColors.Window}
        Private _mainView As BaseView
        Private _dataSource As Object
        Private _lock As Integer

        Public ReadOnly Property ViewCollection As New List(Of BaseView)

        Public Sub New()
            Controls.Add(_grid)
            AddHandler _grid.CurrentCellChanged, Sub() View?.OnCurrentCellChanged(_grid)
            AddHandler _grid.KeyDown, Sub(sender, e) View?.OnKeyDown(e)
            AddHandler _grid.MouseUp, Sub(sender, e) View?.OnMouseUp(_grid, e)
        End Sub

        Public Property MainView As BaseView
            Get
                Return _mainView
            End Get
            Set(value As BaseView)
                _mainView = value
                If value IsNot Nothing Then value.GridControl = Me
                RefreshData()
            End Set
        End Property

        ''' <summary>The rows: a list (BindingList) whose items' properties the columns show by FieldName.</summary>
        Public Property DataSource As Object
            Get
                Return _dataSource
            End Get
            Set(value As Object)
                Dim old = TryCast(_dataSource, IBindingList)
                If old IsNot Nothing Then RemoveHandler old.ListChanged, AddressOf OnListChanged
                _dataSource = value
                Dim list = TryCast(value, IBindingList)
                If list IsNot Nothing Then AddHandler list.ListChanged, AddressOf OnListChanged
                View?.ResetFocus()
                RefreshData()
            End Set
        End Property

        Public Sub BeginUpdate()
            _lock += 1
        End Sub

        Public Sub EndUpdate()
            _lock -= 1
            RefreshData()
        End Sub

        Private Sub BeginInit() Implements ISupportInitialize.BeginInit
            BeginUpdate()
        End Sub

        Private Sub EndInit() Implements ISupportInitialize.EndInit
            EndUpdate()
        End Sub

        Friend ReadOnly Property Grid As DataGridView
            Get
                Return _grid
            End Get
        End Property

        Private ReadOnly Property View As GridView
            Get
                Return TryCast(_mainView, GridView)
            End Get
        End Property

        Private Sub OnListChanged(sender As Object, e As ListChangedEventArgs)
            RefreshData()
        End Sub

        Friend Sub RefreshData()
            If _lock > 0 Then Return
            _grid.Columns.Clear()
            View?.Fill(_grid)
        End Sub
    End Class

    Public Class GridFormatRule
        Public Property Column As GridColumn
        Public Property ColumnApplyTo As GridColumn
        Public Property Description As String
        Public Property Name As String
        Public Property Rule As Object
    End Class
End Namespace

Namespace DevExpress.XtraGrid.Columns
    Public Class GridColumn
        Private _fieldName As String = ""
        Private _caption As String = ""
        Private _visible As Boolean
        Private _visibleIndex As Integer = -1

        Friend View As GridView

        Public Property Name As String
        Public Property Width As Integer = 75
        Public Property FieldNameSortGroup As String = ""
        Public ReadOnly Property OptionsFilter As New GridColumnOptionsFilter

        Public Property FieldName As String
            Get
                Return _fieldName
            End Get
            Set(value As String)
                _fieldName = value
                View?.LayoutChanged()
            End Set
        End Property

        Public Property Caption As String
            Get
                Return _caption
            End Get
            Set(value As String)
                _caption = value
                View?.LayoutChanged()
            End Set
        End Property

        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(value As Boolean)
                _visible = value
                View?.LayoutChanged()
            End Set
        End Property

        ''' <summary>Position among the visible columns; a negative index hides the column.</summary>
        Public Property VisibleIndex As Integer
            Get
                Return If(_visible, _visibleIndex, -1)
            End Get
            Set(value As Integer)
                _visibleIndex = value
                _visible = value >= 0
                View?.LayoutChanged()
            End Set
        End Property

        ''' <summary>The column's index in its view's Columns collection.</summary>
        Public ReadOnly Property AbsoluteIndex As Integer
            Get
                Return If(View Is Nothing, -1, View.Columns.IndexOf(Me))
            End Get
        End Property
    End Class

    Public Class GridColumnOptionsFilter
        Public Property AllowFilter As Boolean = True
        Public Property FilterBySortField As DefaultBoolean = DefaultBoolean.False
    End Class

    Public Class GridColumnCollection
        Inherits Collection(Of GridColumn)

        Private ReadOnly _view As GridView

        Friend Sub New(view As GridView)
            _view = view
        End Sub

        Public Sub AddRange(columns As GridColumn())
            For Each column In columns
                Add(column)
            Next
        End Sub

        ''' <summary>The column with this Name, or Nothing when there is none.</summary>
        Public Function ColumnByName(columnName As String) As GridColumn
            Return Me.FirstOrDefault(Function(c) c.Name = columnName)
        End Function

        Protected Overrides Sub InsertItem(index As Integer, item As GridColumn)
            MyBase.InsertItem(index, item)
            item.View = _view
            _view.LayoutChanged()
        End Sub
    End Class
End Namespace

Namespace DevExpress.XtraGrid.Views.Base
    Public MustInherit Class BaseView
        Inherits Component

        Public Property GridControl As GridControl
    End Class

    Public Class FilterControlEventArgs
        Inherits EventArgs

        Friend Sub New(filterBuilder As Control)
            Me.FilterBuilder = filterBuilder
        End Sub

        ''' <summary>The filter editor's control; FindForm gives its form.</summary>
        Public ReadOnly Property FilterBuilder As Control
    End Class
End Namespace

Namespace DevExpress.XtraGrid.Views.Grid
    Public Enum DrawFocusRectStyle
        CellFocus
        None
    End Enum

    Public Enum GridBestFitMode
        Full
    End Enum

    Public Class GridOptionsView
        Public Property ShowGroupPanel As Boolean = True
        Public Property BestFitMode As GridBestFitMode
        Public Property FilterCriteriaDisplayStyle As XtraEditors.FilterCriteriaDisplayStyle
    End Class

    Public Class GridOptionsFilter
        Public Property DefaultFilterEditorView As XtraEditors.FilterEditorViewMode
    End Class

    Public Class GridOptionsPrint
        Public Property PrintDetails As Boolean
        Public Property ExpandAllDetails As Boolean
    End Class

    Public Class GridOptionsBehavior
        Public Property Editable As Boolean = True
    End Class

    Public Class GridOptionsClipboard
        Public Property CopyColumnHeaders As DefaultBoolean = DefaultBoolean.True
    End Class

    Public Class ViewFilter
        Private ReadOnly _view As GridView

        Friend Sub New(view As GridView)
            _view = view
        End Sub

        Public Sub Clear()
            _view.ActiveFilterString = String.Empty
        End Sub
    End Class

    Public Class GridHitInfo
        Public Property InRow As Boolean
        Public Property RowHandle As Integer
    End Class

    Public Class PopupMenuShowingEventArgs
        Inherits EventArgs

        Public Property HitInfo As GridHitInfo
        ''' <summary>The mouse position relative to the grid control.</summary>
        Public Property Point As Point
    End Class

    Partial Public Class GridView
        Inherits BaseView
        Implements ISupportInitialize

        Friend Const InvalidRowHandle As Integer = Integer.MinValue

        Private _initializing As Boolean
        Private _filling As Boolean
        Private _focusedRow As Integer
        Private _focusedColumn As GridColumn
        Private ReadOnly _selected As New HashSet(Of Integer)

        Public Sub New()
            Columns = New GridColumnCollection(Me)
            ActiveFilter = New ViewFilter(Me)
        End Sub

        Public ReadOnly Property Columns As GridColumnCollection
        Public ReadOnly Property ActiveFilter As ViewFilter
        Public ReadOnly Property FormatRules As New List(Of GridFormatRule)
        Public ReadOnly Property OptionsView As New GridOptionsView
        Public ReadOnly Property OptionsFilter As New GridOptionsFilter
        Public ReadOnly Property OptionsPrint As New GridOptionsPrint
        Public ReadOnly Property OptionsBehavior As New GridOptionsBehavior
        Public ReadOnly Property OptionsClipboard As New GridOptionsClipboard
        Public Property Name As String
        Public Property DetailHeight As Integer
        Public Property RowHeight As Integer
        Public Property ColumnPanelRowHeight As Integer
        Public Property FocusRectStyle As DrawFocusRectStyle
        ''' <summary>The filter criteria text; kept as given, the rows are not filtered.</summary>
        Public Property ActiveFilterString As String = String.Empty

        Public Event Layout As EventHandler
        Public Event KeyDown As KeyEventHandler
        Public Event PopupMenuShowing(sender As Object, e As PopupMenuShowingEventArgs)
        Public Event FilterEditorCreated(sender As Object, e As FilterControlEventArgs)

        Private ReadOnly Property DataRows As IList
            Get
                Return If(GridControl Is Nothing, Nothing, TryCast(ListBindingHelper.GetList(GridControl.DataSource), IList))
            End Get
        End Property

        Public ReadOnly Property RowCount As Integer
            Get
                Dim rows = DataRows
                Return If(rows Is Nothing, 0, rows.Count)
            End Get
        End Property

        Public Property FocusedRowHandle As Integer
            Get
                If RowCount = 0 Then Return InvalidRowHandle
                Return Math.Max(0, Math.Min(_focusedRow, RowCount - 1))
            End Get
            Set(value As Integer)
                _focusedRow = value
                _selected.Clear()
                ShowFocus()
            End Set
        End Property

        Public Property FocusedColumn As GridColumn
            Get
                Return If(_focusedColumn, VisibleColumns().FirstOrDefault())
            End Get
            Set(value As GridColumn)
                _focusedColumn = value
                ShowFocus()
            End Set
        End Property

        Public Function GetFocusedValue() As Object
            Return GetRowCellValue(FocusedRowHandle, FocusedColumn)
        End Function

        ''' <summary>The value of the column's FieldName property in the row; Nothing when the row or property is missing.</summary>
        Public Function GetRowCellValue(rowHandle As Integer, column As GridColumn) As Object
            Dim rows = DataRows
            If column Is Nothing OrElse rows Is Nothing OrElse rowHandle < 0 OrElse rowHandle >= rows.Count Then Return Nothing
            Dim row = rows(rowHandle)
            Dim prop = If(ListBindingHelper.GetListItemProperties(rows).Find(column.FieldName, False), TypeDescriptor.GetProperties(row).Find(column.FieldName, False))
            Return If(prop Is Nothing OrElse row Is Nothing, Nothing, prop.GetValue(row))
        End Function

        ''' <summary>Adds the row to the selection; rows outside the grid are ignored.</summary>
        Public Sub SelectRow(rowHandle As Integer)
            If rowHandle < 0 OrElse rowHandle >= RowCount Then Return
            _selected.Add(rowHandle)
            ShowFocus()
        End Sub

        ''' <summary>Copies the selected rows' visible cells, tab-separated, with a header line unless CopyColumnHeaders is False.</summary>
        Public Sub CopyToClipboard()
            Dim rows = SelectedRows()
            If rows.Count = 0 Then Return
            Dim text = String.Join(vbCrLf, TextLines(rows, OptionsClipboard.CopyColumnHeaders <> DefaultBoolean.False))
            If text <> String.Empty Then Clipboard.SetText(text)
        End Sub

        Private Sub BeginInit() Implements ISupportInitialize.BeginInit
            _initializing = True
        End Sub

        Private Sub EndInit() Implements ISupportInitialize.EndInit
            _initializing = False
            LayoutChanged()
        End Sub

        Friend Sub LayoutChanged()
            If Not _initializing Then GridControl?.RefreshData()
        End Sub

        Friend Sub ResetFocus()
            _focusedRow = 0
            _selected.Clear()
        End Sub

        Friend Function VisibleColumns() As List(Of GridColumn)
            Return Columns.Where(Function(c) c.Visible).OrderBy(Function(c) c.VisibleIndex).ThenBy(Function(c) c.AbsoluteIndex).ToList()
        End Function

        Private Function SelectedRows() As List(Of Integer)
            Dim rows As New HashSet(Of Integer)(_selected)
            If RowCount > 0 Then rows.Add(FocusedRowHandle)
            Return rows.Where(Function(r) r < RowCount).OrderBy(Function(r) r).ToList()
        End Function

        Private Function CellText(rowHandle As Integer, column As GridColumn) As String
            Return If(GetRowCellValue(rowHandle, column)?.ToString(), String.Empty)
        End Function

        ''' <summary>Tab-separated lines of the given rows' visible cells, after an optional caption line.</summary>
        Friend Function TextLines(rows As IEnumerable(Of Integer), headers As Boolean) As List(Of String)
            Dim columns = VisibleColumns()
            Dim lines As New List(Of String)
            If headers Then lines.Add(String.Join(vbTab, columns.Select(Function(c) c.Caption)))
            For Each r In rows
                lines.Add(String.Join(vbTab, columns.Select(Function(c) CellText(r, c))))
            Next
            Return lines
        End Function

        ''' <summary>Shows the visible columns and all rows in the grid control's DataGridView.</summary>
        Friend Sub Fill(grid As DataGridView)
            _filling = True
            Dim columns = VisibleColumns()
            For Each column In columns
                grid.Columns.Add(New DataGridViewTextBoxColumn With {.HeaderText = column.Caption, .Width = column.Width, .Tag = column,
                    .SortMode = DataGridViewColumnSortMode.NotSortable})
            Next
            grid.ReadOnly = Not OptionsBehavior.Editable
            If columns.Count > 0 Then
                For r = 0 To RowCount - 1
                    Dim row = r
                    grid.Rows.Add(columns.Select(Function(c) GetRowCellValue(row, c)).ToArray())
                Next
            End If
            _filling = False
            ShowFocus()
            RaiseEvent Layout(Me, EventArgs.Empty)
        End Sub

        Private Sub ShowFocus()
            Dim grid = GridControl?.Grid
            If grid Is Nothing OrElse RowCount = 0 OrElse grid.Rows.Count <> RowCount OrElse grid.Columns.Count = 0 Then Return
            _filling = True
            Dim column = grid.Columns.Cast(Of DataGridViewColumn)().FirstOrDefault(Function(c) c.Tag Is FocusedColumn)
            grid.CurrentCell = grid.Rows(FocusedRowHandle).Cells(If(column Is Nothing, 0, column.Index))
            For Each r In SelectedRows()
                grid.Rows(r).Selected = True
            Next
            _filling = False
        End Sub

        ''' <summary>A cell the user picks becomes the focus; a move the DataGridView makes by itself (on creation) is undone.</summary>
        Friend Sub OnCurrentCellChanged(grid As DataGridView)
            If _filling OrElse grid.CurrentCell Is Nothing Then Return
            If Not grid.Focused AndAlso Control.MouseButtons = MouseButtons.None Then
                If grid.IsHandleCreated Then grid.BeginInvoke(New MethodInvoker(AddressOf ShowFocus))
                Return
            End If
            _focusedRow = grid.CurrentCell.RowIndex
            _focusedColumn = CType(grid.Columns(grid.CurrentCell.ColumnIndex).Tag, GridColumn)
            _selected.Clear()
        End Sub

        Friend Sub OnKeyDown(e As KeyEventArgs)
            RaiseEvent KeyDown(Me, e)
            If Not e.Handled AndAlso e.KeyData = (Keys.Control Or Keys.C) Then
                CopyToClipboard()
                e.Handled = True
            End If
        End Sub

        ''' <summary>A right click raises PopupMenuShowing; on a column header it also offers the filter editor.</summary>
        Friend Sub OnMouseUp(grid As DataGridView, e As MouseEventArgs)
            If e.Button <> MouseButtons.Right Then Return
            Dim hit = grid.HitTest(e.X, e.Y)
            Dim inRow = hit.Type = DataGridViewHitTestType.Cell OrElse hit.Type = DataGridViewHitTestType.RowHeader
            RaiseEvent PopupMenuShowing(Me, New PopupMenuShowingEventArgs With {
                .HitInfo = New GridHitInfo With {.InRow = inRow, .RowHandle = If(inRow, hit.RowIndex, InvalidRowHandle)}, .Point = e.Location})
            If hit.Type = DataGridViewHitTestType.ColumnHeader Then
                Dim menu As New ContextMenuStrip()
                menu.Items.Add("Filter Editor...", Nothing, Sub() ShowFilterEditor())
                menu.Show(grid, e.Location)
            End If
        End Sub

        ''' <summary>A small form to edit ActiveFilterString as text; FilterEditorCreated is raised before it opens.</summary>
        Private Sub ShowFilterEditor()
            Using form As New XtraEditors.XtraForm With {.Text = "Filter Editor", .StartPosition = FormStartPosition.CenterParent}
                Dim editor As New TextBox With {.Multiline = True, .Dock = DockStyle.Fill, .Text = ActiveFilterString}
                Dim ok As New Button With {.Text = "OK", .DialogResult = DialogResult.OK, .Dock = DockStyle.Bottom}
                form.Controls.Add(editor)
                form.Controls.Add(ok)
                form.AcceptButton = ok
                RaiseEvent FilterEditorCreated(Me, New FilterControlEventArgs(editor))
                If form.ShowDialog(GridControl?.FindForm()) = DialogResult.OK Then ActiveFilterString = editor.Text
            End Using
        End Sub
    End Class
End Namespace
