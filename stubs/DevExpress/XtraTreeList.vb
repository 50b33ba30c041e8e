' Stand-in for the DevExpress WinForms controls: DevExpress.XtraTreeList as a wrapped TreeView that shows each node's column values side by side.
Imports System.ComponentModel
Imports DevExpress.XtraTreeList.Columns
Imports DevExpress.XtraTreeList.Nodes

Namespace DevExpress.XtraTreeList

    Public Enum ShowFilterPanelMode
        Never
    End Enum

    Public Enum DrawFocusRectStyle
        None
    End Enum

    Public Class BeforeExpandEventArgs
        Inherits EventArgs

        Public ReadOnly Property Node As TreeListNode

        Friend Sub New(node As TreeListNode)
            Me.Node = node
        End Sub
    End Class

    Public Class TreeListOptionsBehavior
        Public Property Editable As Boolean = True
        Public Property [ReadOnly] As Boolean
        Public Property PopulateServiceColumns As Boolean
    End Class

    Public Class TreeListOptionsView
        Public Property ShowFilterPanelMode As ShowFilterPanelMode
        Public Property ShowIndentAsRowStyle As Boolean
        Public Property ShowIndicator As Boolean = True
        Public Property ShowVertLines As Boolean = True
        Public Property ShowHorzLines As Boolean = True
        Public Property FocusRectStyle As DrawFocusRectStyle
    End Class

    Public Class TreeListOptionsSelection
        Public Property EnableAppearanceFocusedCell As Boolean = True
    End Class

    ''' <summary>
    ''' A column header over a TreeView. Each row draws its visible column values side by side, and
    ''' BeforeExpand is raised before a node opens, whether the user or the code expands it.
    ''' </summary>
    Public Class TreeList
        Inherits UserControl
        Implements ISupportInitialize

        Private Const DefaultColumnWidth As Integer = 150
        Private Const CellFormat As TextFormatFlags = TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis Or TextFormatFlags.NoPrefix Or TextFormatFlags.SingleLine

        Private ReadOnly _view As New TreeView()
        Private ReadOnly _header As New Panel()
        Private _expandingFromCode As Boolean

        Public ReadOnly Property Columns As New List(Of TreeListColumn)
        Public ReadOnly Property Nodes As TreeListNodes
        Public ReadOnly Property OptionsBehavior As New TreeListOptionsBehavior()
        Public ReadOnly Property OptionsView As New TreeListOptionsView()
        Public ReadOnly Property OptionsSelection As New TreeListOptionsSelection()
        Public Property PreviewFieldName As String
        Public Property RowHeight As Integer
        Public Property ColumnPanelRowHeight As Integer
        Public Property StateImageList As Object
        Public Property MenuManager As Object

        Public Event BeforeExpand As EventHandler(Of BeforeExpandEventArgs)

        Public Sub New()
            _view.Dock = DockStyle.Fill
            _view.HideSelection = False
            _view.DrawMode = TreeViewDrawMode.OwnerDrawText
            _header.Dock = DockStyle.Top
            _header.Height = 22
            Controls.Add(_view)
            Controls.Add(_header)
            Nodes = New TreeListNodes(_view.Nodes)
            AddHandler _view.BeforeExpand, AddressOf OnViewBeforeExpand
            AddHandler _view.DrawNode, AddressOf OnViewDrawNode
            AddHandler _view.AfterSelect, Sub(sender As Object, e As TreeViewEventArgs) _view.Invalidate()
            AddHandler _header.Paint, AddressOf OnHeaderPaint
        End Sub

        Public Function AppendNode(nodeData As Object, parentNode As TreeListNode) As TreeListNode
            Dim node As New TreeListNode(Me)
            If parentNode Is Nothing Then
                _view.Nodes.Add(node.ViewNode)
            Else
                parentNode.ViewNode.Nodes.Add(node.ViewNode)
            End If
            Return node
        End Function

        Public ReadOnly Property FocusedNode As TreeListNode
            Get
                Return If(_view.SelectedNode Is Nothing, Nothing, CType(_view.SelectedNode.Tag, TreeListNode))
            End Get
        End Property

        Public Sub SetFocusedNode(node As TreeListNode)
            _view.SelectedNode = If(node Is Nothing, Nothing, node.ViewNode)
        End Sub

        Public Sub ExpandAll()
            _view.ExpandAll()
        End Sub

        Public Shadows Sub [Select]()
            _view.Select()
        End Sub

        Public Sub BeginUpdate()
            _view.BeginUpdate()
        End Sub

        Public Sub EndUpdate()
            _view.EndUpdate()
            _header.Invalidate()
            _view.Invalidate()
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        ''' <summary>Code expanding a node raises BeforeExpand itself, so the handler runs before the node opens in every case.</summary>
        Friend Sub ExpandFromCode(node As TreeListNode)
            If node.ViewNode.IsExpanded Then Return
            If node.ViewNode.Nodes.Count > 0 Then RaiseEvent BeforeExpand(Me, New BeforeExpandEventArgs(node))
            _expandingFromCode = True
            Try
                node.ViewNode.Expand()
            Finally
                _expandingFromCode = False
            End Try
        End Sub

        Friend Function VisibleColumns() As List(Of TreeListColumn)
            Return Columns.Where(Function(c) c.Visible).OrderBy(Function(c) c.VisibleIndex).ToList()
        End Function

        Private Sub OnViewBeforeExpand(sender As Object, e As TreeViewCancelEventArgs)
            If _expandingFromCode Then Return
            RaiseEvent BeforeExpand(Me, New BeforeExpandEventArgs(CType(e.Node.Tag, TreeListNode)))
        End Sub

        ''' <summary>Left edges of the visible columns; the last column runs to the right edge.</summary>
        Private Function ColumnStarts(columns As List(Of TreeListColumn)) As List(Of Integer)
            Dim starts As New List(Of Integer)
            Dim x As Integer = 0
            For Each column As TreeListColumn In columns
                starts.Add(x)
                x += If(column.Width > 0, Math.Max(column.Width, column.MinWidth), DefaultColumnWidth)
            Next
            Return starts
        End Function

        Private Sub OnHeaderPaint(sender As Object, e As PaintEventArgs)
            Dim columns As List(Of TreeListColumn) = VisibleColumns()
            Dim starts As List(Of Integer) = ColumnStarts(columns)
            For i As Integer = 0 To columns.Count - 1
                Dim right As Integer = If(i = columns.Count - 1, _header.Width, starts(i + 1))
                Dim cell As New Rectangle(starts(i), 0, right - starts(i), _header.Height - 1)
                TextRenderer.DrawText(e.Graphics, columns(i).Caption, Font, Rectangle.Inflate(cell, -4, 0), ForeColor, CellFormat)
                e.Graphics.DrawLine(SystemPens.ControlDark, cell.Right - 1, 2, cell.Right - 1, cell.Bottom - 2)
            Next
            e.Graphics.DrawLine(SystemPens.ControlDark, 0, _header.Height - 1, _header.Width, _header.Height - 1)
        End Sub

        Private Sub OnViewDrawNode(sender As Object, e As DrawTreeNodeEventArgs)
            Dim node As TreeListNode = TryCast(e.Node.Tag, TreeListNode)
            If node Is Nothing OrElse e.Bounds.IsEmpty Then
                e.DrawDefault = True
                Return
            End If
            Dim selected As Boolean = (e.State And TreeNodeStates.Selected) <> 0
            Dim row As New Rectangle(e.Bounds.X, e.Bounds.Y, Math.Max(_view.ClientSize.Width - e.Bounds.X, e.Bounds.Width), e.Bounds.Height)
            Using back As New SolidBrush(If(selected, SystemColors.Highlight, _view.BackColor))
                e.Graphics.FillRectangle(back, row)
            End Using
            Dim fore As Color = If(selected, SystemColors.HighlightText, _view.ForeColor)
            Dim columns As List(Of TreeListColumn) = VisibleColumns()
            Dim starts As List(Of Integer) = ColumnStarts(columns)
            For i As Integer = 0 To columns.Count - 1
                Dim left As Integer = If(i = 0, row.X, Math.Max(starts(i), row.X))
                Dim right As Integer = If(i = columns.Count - 1, row.Right, starts(i + 1))
                If right > left Then
                    TextRenderer.DrawText(e.Graphics, node.CellText(columns(i)), _view.Font, New Rectangle(left, row.Y, right - left, row.Height), fore, CellFormat)
                End If
            Next
        End Sub
    End Class

End Namespace

Namespace DevExpress.XtraTreeList.Columns

    Public Class TreeListOptionsColumn
        Public Property AllowEdit As Boolean = True
        Public Property AllowMove As Boolean = True
        Public Property AllowSort As Boolean = True
        Public Property AllowSize As Boolean = True
        Public Property FixedWidth As Boolean
    End Class

    Public Class TreeListOptionsColumnFilter
        Public Property AllowFilter As Boolean = True
    End Class

    Public Class TreeListColumn
        Public Property Caption As String
        Public Property FieldName As String
        Public Property Visible As Boolean
        Public Property VisibleIndex As Integer = -1
        Public Property Name As String
        Public Property Width As Integer
        Public Property MinWidth As Integer
        Public ReadOnly Property OptionsColumn As New TreeListOptionsColumn()
        Public ReadOnly Property OptionsFilter As New TreeListOptionsColumnFilter()
    End Class

End Namespace

Namespace DevExpress.XtraTreeList.Nodes

    ''' <summary>The nodes of a tree level, read from the TreeView nodes they wrap.</summary>
    Public Class TreeListNodes
        Implements IEnumerable(Of TreeListNode)

        Private ReadOnly _viewNodes As TreeNodeCollection

        Friend Sub New(viewNodes As TreeNodeCollection)
            _viewNodes = viewNodes
        End Sub

        Public Sub Clear()
            _viewNodes.Clear()
        End Sub

        Public Function GetEnumerator() As IEnumerator(Of TreeListNode) Implements IEnumerable(Of TreeListNode).GetEnumerator
            Return _viewNodes.Cast(Of TreeNode)().Select(Function(n) CType(n.Tag, TreeListNode)).ToList().GetEnumerator()
        End Function

        Private Function GetEnumeratorUntyped() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class

    ''' <summary>One row: its cell values by column, shown through the TreeView node it wraps.</summary>
    Public Class TreeListNode
        Private ReadOnly _tree As TreeList
        Private ReadOnly _values As New Dictionary(Of TreeListColumn, Object)

        Friend ReadOnly ViewNode As New TreeNode()

        Public Property Tag As Object
        Public Property StateImageIndex As Integer = -1

        Friend Sub New(tree As TreeList)
            _tree = tree
            ViewNode.Tag = Me
        End Sub

        Public Sub SetValue(column As TreeListColumn, value As Object)
            _values(column) = value
            ViewNode.Text = String.Join("  ", _tree.VisibleColumns().Select(Function(c) CellText(c)))
        End Sub

        Public Function GetValue(column As TreeListColumn) As Object
            Dim value As Object = Nothing
            _values.TryGetValue(column, value)
            Return value
        End Function

        Friend Function CellText(column As TreeListColumn) As String
            Dim value As Object = GetValue(column)
            Return If(value Is Nothing, String.Empty, value.ToString())
        End Function

        Public ReadOnly Property Nodes As TreeListNodes
            Get
                Return New TreeListNodes(ViewNode.Nodes)
            End Get
        End Property

        Public ReadOnly Property Level As Integer
            Get
                Return ViewNode.Level
            End Get
        End Property

        Public ReadOnly Property ParentNode As TreeListNode
            Get
                Return If(ViewNode.Parent Is Nothing, Nothing, CType(ViewNode.Parent.Tag, TreeListNode))
            End Get
        End Property

        Public Property Expanded As Boolean
            Get
                Return ViewNode.IsExpanded
            End Get
            Set(value As Boolean)
                If value Then
                    _tree.ExpandFromCode(Me)
                Else
                    ViewNode.Collapse()
                End If
            End Set
        End Property
    End Class

End Namespace
