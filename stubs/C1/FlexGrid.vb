' Stand-in for the C1 component library: the flex grid (bound to a DataTable, outline nodes, check boxes, owner draw), drawn on a plain ScrollableControl. Written from the callers in ProjectNotify.

Namespace C1.Win.C1FlexGrid.Util.BaseControls
    Public Enum BorderStyleEnum
        None
        FixedSingle
    End Enum
End Namespace

Namespace C1.Win.C1FlexGrid
    Public Enum AggregateEnum
        None
        Clear
    End Enum

    Public Enum AllowDraggingEnum
        None
        Columns
        Rows
        Both
    End Enum

    <Flags> Public Enum AllowMergingEnum
        None = 0
        Spill = 1
        Nodes = 2
    End Enum

    Public Enum AllowSortingEnum
        None
        SingleColumn
    End Enum

    Public Enum CellStyleEnum
        Normal
        Fixed
        Highlight
        Subtotal0
        Subtotal1
        Subtotal2
        Subtotal3
    End Enum

    Public Enum CheckEnum
        None
        Checked
        Unchecked
        TSChecked
        TSUnchecked
        Grayed
    End Enum

    <Flags> Public Enum DrawCellFlags
        Background = 1
        Border = 2
        Content = 4
        All = 7
    End Enum

    Public Enum DrawModeEnum
        Normal
        OwnerDraw
    End Enum

    <Flags> Public Enum EditFlags
        None = 0
        AutoSearch = 1
        CycleOnDoubleClick = 2
        MultiCheck = 4
        UseMouseWheel = 8
        DelayedCommit = 16
        UseNumericEditor = 32
    End Enum

    Public Enum SelectionModeEnum
        [Default]
        Row
        ListBox
    End Enum

    Public Enum ShowThemedHeadersEnum
        None
        Columns
        Rows
        Both
    End Enum

    <Flags> Public Enum SortFlags
        None = 0
        Ascending = 1
        Descending = 2
    End Enum

    Public Structure CellRange
        Public r1, c1, r2, c2 As Integer

        Public ReadOnly Property TopRow As Integer
            Get
                Return Math.Min(r1, r2)
            End Get
        End Property

        Public ReadOnly Property BottomRow As Integer
            Get
                Return Math.Max(r1, r2)
            End Get
        End Property
    End Structure

    ''' <summary>Colours and font of a cell; an empty colour or no font falls back to the parent style, then to the grid.</summary>
    Public Class CellStyle
        Private ReadOnly _grid As C1FlexGrid
        Private ReadOnly _parent As CellStyle
        Private _font As Font
        Private _fore, _back As Color
        Public ReadOnly Property Name As String

        Friend Sub New(grid As C1FlexGrid, name As String, parent As CellStyle)
            _grid = grid
            Me.Name = name
            _parent = parent
        End Sub

        Public Property Font As Font
            Get
                Return If(_font, If(_parent Is Nothing, _grid.Font, _parent.Font))
            End Get
            Set(value As Font)
                _font = value
                _grid.StyleEdited()
            End Set
        End Property

        Public Property ForeColor As Color
            Get
                Return If(_fore.IsEmpty AndAlso _parent IsNot Nothing, _parent.ForeColor, _fore)
            End Get
            Set(value As Color)
                _fore = value
                _grid.StyleEdited()
            End Set
        End Property

        Public Property BackColor As Color
            Get
                Return If(_back.IsEmpty AndAlso _parent IsNot Nothing, _parent.BackColor, _back)
            End Get
            Set(value As Color)
                _back = value
                _grid.StyleEdited()
            End Set
        End Property
    End Class

    Public Class CellStyleCollection
        Private ReadOnly _grid As C1FlexGrid
        Private ReadOnly _styles As New Dictionary(Of String, CellStyle)

        Friend Sub New(grid As C1FlexGrid)
            _grid = grid
            Add("Normal")
            Add("Fixed").BackColor = Color.FromArgb(240, 240, 240)
            Add("Highlight").BackColor = SystemColors.Highlight
            Item(CellStyleEnum.Highlight).ForeColor = SystemColors.HighlightText
            Add("Subtotal0").BackColor = Color.FromArgb(228, 224, 240)
            Add("Subtotal1").BackColor = Color.FromArgb(242, 240, 248)
        End Sub

        ''' <summary>Returns the style of that name, creating it (based on Normal) the first time.</summary>
        Public Function Add(name As String) As CellStyle
            Dim s As CellStyle = Nothing
            If Not _styles.TryGetValue(name, s) Then
                s = New CellStyle(_grid, name, If(name = "Normal", Nothing, _styles("Normal")))
                _styles(name) = s
            End If
            Return s
        End Function

        Default Public ReadOnly Property Item(style As CellStyleEnum) As CellStyle
            Get
                Return Add(style.ToString())
            End Get
        End Property
    End Class

    Public Class GridTree
        Private ReadOnly _grid As C1FlexGrid
        Private _column As Integer = -1

        Friend Sub New(grid As C1FlexGrid)
            _grid = grid
        End Sub

        Public Property Indent As Integer = 16
        Public Property LineColor As Color
        ''' <summary>
        ''' LineStyle is ignored and no connecting lines are drawn between nodes; LineColor only
        ''' colours the outline box. C1FlexGrid draws the outline lines in this style.
        ''' </summary>
        Public Property LineStyle As DashStyle

        Public Property Column As Integer
            Get
                Return _column
            End Get
            Set(value As Integer)
                _column = value
                _grid.StyleEdited()
            End Set
        End Property
    End Class

    Public Class Column
        Private ReadOnly _grid As C1FlexGrid
        Private _caption As String
        Private _visible As Boolean = True
        Private _width As Integer = -1
        Friend ReadOnly Bound As Boolean
        Public ReadOnly Property Name As String
        Public Property AllowEditing As Boolean = True

        Friend Sub New(grid As C1FlexGrid, name As String, bound As Boolean)
            _grid = grid
            Me.Name = name
            _caption = name
            Me.Bound = bound
        End Sub

        Public ReadOnly Property Index As Integer
            Get
                Return _grid.Cols.IndexOf(Me)
            End Get
        End Property

        Public Property Caption As String
            Get
                Return _caption
            End Get
            Set(value As String)
                _caption = value
                _grid.Changed()
            End Set
        End Property

        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(value As Boolean)
                _visible = value
                _grid.Changed()
            End Set
        End Property

        ''' <summary>Width in pixels; a negative value means the default width.</summary>
        Public Property Width As Integer
            Get
                Return _width
            End Get
            Set(value As Integer)
                _width = value
                _grid.Changed()
            End Set
        End Property

        ''' <summary>"*" makes the column take the width the other columns leave.</summary>
        Public Property StarWidth As String

        ''' <summary>The width the column is shown with (0 while hidden).</summary>
        Public Property WidthDisplay As Integer
            Get
                Return If(_visible, If(_width < 0, _grid.DefaultColWidth, _width), 0)
            End Get
            Set(value As Integer)
                Width = value
            End Set
        End Property

        Default Public Property Item(row As Integer) As Object
            Get
                Return _grid.GetData(row, Index)
            End Get
            Set(value As Object)
                _grid.SetData(row, Index, value)
            End Set
        End Property

        Public Sub Move(newIndex As Integer)
            _grid.Cols.Remove(Me)
            _grid.Cols.Insert(newIndex, Me)
            _grid.Changed()
        End Sub
    End Class

    Public Class ColumnCollection
        Inherits List(Of Column)

        Default Public Overloads ReadOnly Property Item(name As String) As Column
            Get
                Return Find(Function(c) String.Equals(c.Name, name, StringComparison.OrdinalIgnoreCase))
            End Get
        End Property
    End Class

    ''' <summary>A grid row: the header, a data row (bound to a DataRowView) or an outline node row.</summary>
    Public Class Row
        Friend ReadOnly Grid As C1FlexGrid
        Friend ReadOnly View As DataRowView
        Friend ReadOnly NodeLevel As Integer
        Friend ReadOnly NodeData As Object
        Friend ReadOnly Values As New Dictionary(Of Column, Object)
        Friend ReadOnly Checks As New Dictionary(Of Column, CheckEnum)
        Friend RowIndex As Integer
        Friend IsCollapsed As Boolean
        Private _node As Node
        Public Property AllowEditing As Boolean = True

        Friend Sub New(grid As C1FlexGrid, view As DataRowView, nodeLevel As Integer, nodeData As Object)
            Me.Grid = grid
            Me.View = view
            Me.NodeLevel = nodeLevel
            Me.NodeData = nodeData
        End Sub

        Public ReadOnly Property Index As Integer
            Get
                Return RowIndex
            End Get
        End Property

        Public ReadOnly Property IsNode As Boolean
            Get
                Return NodeLevel >= 0
            End Get
        End Property

        ''' <summary>The DataRowView behind a data row, Nothing for header and node rows.</summary>
        Public ReadOnly Property DataSource As Object
            Get
                Return View
            End Get
        End Property

        Public ReadOnly Property Selected As Boolean
            Get
                Return Grid.IsSelected(Me)
            End Get
        End Property

        ''' <summary>The outline node of a node row; for a data row, the node that holds it (Nothing above the first node).</summary>
        Public ReadOnly Property Node As Node
            Get
                If IsNode Then Return OwnNode
                Return OwnNode.Parent
            End Get
        End Property

        ''' <summary>The row's own place in the outline (a leaf for a data row).</summary>
        Friend ReadOnly Property OwnNode As Node
            Get
                If _node Is Nothing Then _node = New Node(Me)
                Return _node
            End Get
        End Property

        Default Public ReadOnly Property Item(colName As String) As Object
            Get
                Dim c = Grid.Cols(colName)
                If c IsNot Nothing Then Return Grid.GetData(RowIndex, c.Index)
                Return If(View IsNot Nothing AndAlso View.Row.Table.Columns.Contains(colName), View(colName), Nothing)
            End Get
        End Property
    End Class

    Public Class RowCollection
        Implements IEnumerable(Of Row)
        Private ReadOnly _grid As C1FlexGrid
        Friend ReadOnly List As New List(Of Row)
        Public Property DefaultSize As Integer = 20

        Friend Sub New(grid As C1FlexGrid)
            _grid = grid
        End Sub

        ''' <summary>
        ''' Always 1 and read-only in this stub, so row 0 is the only header row; in C1FlexGrid,
        ''' Rows.Fixed can be set.
        ''' </summary>
        Public ReadOnly Property Fixed As Integer
            Get
                Return 1
            End Get
        End Property

        ''' <summary>The number of rows, header included; setting it adds or removes unbound rows at the end.</summary>
        Public Property Count As Integer
            Get
                _grid.EnsureRows()
                Return List.Count
            End Get
            Set(value As Integer)
                While List.Count < value
                    List.Add(New Row(_grid, Nothing, -1, Nothing))
                End While
                If List.Count > value Then List.RemoveRange(value, List.Count - value)
                _grid.Changed()
            End Set
        End Property

        Default Public ReadOnly Property Item(index As Integer) As Row
            Get
                _grid.EnsureRows()
                Return List(index)
            End Get
        End Property

        ''' <summary>The selected rows in row order.</summary>
        Public ReadOnly Property Selected As List(Of Row)
            Get
                _grid.EnsureRows()
                Return List.Where(Function(r) _grid.IsSelected(r)).ToList()
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator(Of Row) Implements IEnumerable(Of Row).GetEnumerator
            _grid.EnsureRows()
            Return List.ToList().GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class

    ''' <summary>
    ''' A place in the outline. A node row's children are the rows up to the next node of its level
    ''' or above; a data row is a leaf (in Nodes) whose parent is the nearest node row above it.
    ''' </summary>
    Public Class Node
        Private ReadOnly _row As Row

        Friend Sub New(row As Row)
            _row = row
        End Sub

        Public ReadOnly Property Row As Row
            Get
                Return _row
            End Get
        End Property

        Private ReadOnly Property Rows As List(Of Row)
            Get
                Return _row.Grid.Rows.List
            End Get
        End Property

        Public ReadOnly Property Data As Object
            Get
                Return If(_row.IsNode, _row.NodeData, _row.Grid.GetData(_row.Index, _row.Grid.Tree.Column))
            End Get
        End Property

        Public ReadOnly Property Level As Integer
            Get
                If _row.IsNode Then Return _row.NodeLevel
                Dim p = Parent
                Return If(p Is Nothing, 0, p.Level + 1)
            End Get
        End Property

        Public ReadOnly Property Parent As Node
            Get
                For i = _row.Index - 1 To _row.Grid.Rows.Fixed Step -1
                    Dim r = Rows(i)
                    If r.IsNode AndAlso (Not _row.IsNode OrElse r.NodeLevel < _row.NodeLevel) Then Return r.OwnNode
                Next
                Return Nothing
            End Get
        End Property

        ''' <summary>The node row and all rows under it.</summary>
        Public Function GetCellRange() As CellRange
            Dim last = _row.Index
            If _row.IsNode Then
                While last + 1 < Rows.Count AndAlso Not (Rows(last + 1).IsNode AndAlso Rows(last + 1).NodeLevel <= _row.NodeLevel)
                    last += 1
                End While
            End If
            Return New CellRange With {.r1 = _row.Index, .r2 = last, .c1 = 0, .c2 = _row.Grid.Cols.Count - 1}
        End Function

        ''' <summary>The direct children: sub-node rows and the data rows not inside a sub-node.</summary>
        Public ReadOnly Property Nodes As List(Of Node)
            Get
                Dim result As New List(Of Node)
                Dim cr = GetCellRange()
                Dim i = cr.r1 + 1
                While i <= cr.r2
                    result.Add(Rows(i).OwnNode)
                    i = If(Rows(i).IsNode, Rows(i).OwnNode.GetCellRange().r2, i) + 1
                End While
                Return result
            End Get
        End Property

        Public ReadOnly Property LastChild As Node
            Get
                Return Nodes.LastOrDefault()
            End Get
        End Property

        Public Property Checked As CheckEnum
            Get
                Return _row.Grid.GetCellCheck(_row.Index, _row.Grid.Tree.Column)
            End Get
            Set(value As CheckEnum)
                _row.Grid.SetCellCheck(_row.Index, _row.Grid.Tree.Column, value)
            End Set
        End Property

        Public Property Collapsed As Boolean
            Get
                Return _row.IsCollapsed
            End Get
            Set(value As Boolean)
                _row.IsCollapsed = value
                _row.Grid.Changed()
            End Set
        End Property

        Public Sub [Select]()
            _row.Grid.Select(_row.Index, Math.Max(_row.Grid.Tree.Column, 0))
        End Sub

        ''' <summary>Expands the nodes above this one and scrolls its row into view.</summary>
        Public Sub EnsureVisible()
            Dim p = Parent
            While p IsNot Nothing
                p.Collapsed = False
                p = p.Parent
            End While
            _row.Grid.ShowRow(_row)
        End Sub
    End Class

    Public Class OwnerDrawCellEventArgs
        Inherits EventArgs
        Private ReadOnly _grid As C1FlexGrid
        Public ReadOnly Property Row As Integer
        Public ReadOnly Property Col As Integer
        Public ReadOnly Property Bounds As Rectangle
        Public ReadOnly Property Graphics As Graphics
        Public Property Style As CellStyle
        Public Property Text As String
        Public Property Handled As Boolean

        Friend Sub New(grid As C1FlexGrid, g As Graphics, row As Integer, col As Integer, bounds As Rectangle, style As CellStyle, text As String)
            _grid = grid
            Graphics = g
            Me.Row = row
            Me.Col = col
            Me.Bounds = bounds
            Me.Style = style
            Me.Text = text
        End Sub

        Public Sub DrawCell()
            DrawCell(DrawCellFlags.All)
        End Sub

        Public Sub DrawCell(flags As DrawCellFlags)
            _grid.PaintCell(Graphics, Row, Col, Bounds, Style, Text, flags)
        End Sub
    End Class

    Public Class RowColEventArgs
        Inherits EventArgs
        Public ReadOnly Property Row As Integer
        Public ReadOnly Property Col As Integer

        Public Sub New(row As Integer, col As Integer)
            Me.Row = row
            Me.Col = col
        End Sub
    End Class

    Public Delegate Sub OwnerDrawCellEventHandler(sender As Object, e As OwnerDrawCellEventArgs)
    Public Delegate Sub RowColEventHandler(sender As Object, e As RowColEventArgs)

    ''' <summary>
    ''' The grid. Row 0 is the column header. Bound to a DataTable (or DataView) it shows one column
    ''' per data column and one row per DataRowView; Subtotal inserts outline node rows.
    ''' </summary>
    Public Class C1FlexGrid
        Inherits ScrollableControl
        Implements ISupportInitialize
        Friend Const DefaultColWidth As Integer = 80
        Private _source As Object
        Private _view As DataView
        Private _dirty As Boolean
        Private _updating As Integer
        Private _redraw As Boolean = True
        Private _row As Integer = -1
        Private _col As Integer = -1
        Private _pendingEdit As Point?
        Private ReadOnly _selected As New HashSet(Of Row)
        Private _shown As List(Of Row)
        Private _painting As Boolean

        Public Event OwnerDrawCell As OwnerDrawCellEventHandler
        Public Event AfterEdit As RowColEventHandler
        Public Event AfterDataRefresh As ListChangedEventHandler

        Public ReadOnly Property Rows As RowCollection
        ''' <summary>
        ''' This collection has no fixed column, so column 0 is the first data column; C1FlexGrid
        ''' has one fixed column by default.
        ''' </summary>
        Public ReadOnly Property Cols As New ColumnCollection
        Public ReadOnly Property Styles As CellStyleCollection
        Public ReadOnly Property Tree As GridTree
        ''' <summary>
        ''' AllowDragging, AllowFiltering, AutoClipboard, EditOptions and ShowThemedHeaders are
        ''' stored here without effect. C1FlexGrid uses them for dragging columns or rows,
        ''' filtering, clipboard keys, editor behaviour and themed headers.
        ''' </summary>
        Public Property AllowDragging As AllowDraggingEnum
        Public Property AllowEditing As Boolean = True
        Public Property AllowFiltering As Boolean
        ''' <summary>
        ''' Any value other than None only makes node rows span from the tree column to the last
        ''' column. Spill does not let long text run into empty neighbouring cells as it does in
        ''' C1FlexGrid.
        ''' </summary>
        Public Property AllowMerging As AllowMergingEnum
        Public Property AllowSorting As AllowSortingEnum = AllowSortingEnum.SingleColumn
        Public Property AutoClipboard As Boolean
        ''' <summary>
        ''' ColumnInfo and StyleInfo are stored but never parsed, unlike C1FlexGrid, which applies
        ''' these strings to its columns and styles.
        ''' </summary>
        Public Property ColumnInfo As String
        Public Property DrawMode As DrawModeEnum
        Public Property EditOptions As EditFlags
        Public Property ExtendLastCol As Boolean
        Public Property SelectionMode As SelectionModeEnum
        Public Property ShowThemedHeaders As ShowThemedHeadersEnum
        Public Property StyleInfo As String
        Public Property BorderStyle As Util.BaseControls.BorderStyleEnum

        Public Sub New()
            Rows = New RowCollection(Me)
            Styles = New CellStyleCollection(Me)
            Tree = New GridTree(Me)
            Rows.Count = Rows.Fixed
            AutoScroll = True
            DoubleBuffered = True
            SetStyle(ControlStyles.ResizeRedraw Or ControlStyles.Selectable, True)
        End Sub

#Region "Data"
        Public Property DataSource As Object
            Get
                Return _source
            End Get
            Set(value As Object)
                If _view IsNot Nothing Then RemoveHandler _view.ListChanged, AddressOf OnListChanged
                _source = value
                _view = If(TypeOf value Is DataTable, DirectCast(value, DataTable).DefaultView, TryCast(value, DataView))
                Cols.Clear()
                If _view IsNot Nothing Then
                    AddHandler _view.ListChanged, AddressOf OnListChanged
                    For Each dc As DataColumn In _view.Table.Columns
                        Cols.Add(New Column(Me, dc.ColumnName, True))
                    Next
                End If
                _selected.Clear()
                _row = -1
                Rows.List.RemoveRange(Rows.Fixed, Rows.List.Count - Rows.Fixed)
                _dirty = True
                EnsureRows()
            End Set
        End Property

        ''' <summary>Row changes of the bound list rebuild the rows (dropping node rows); value changes only repaint.</summary>
        Private Sub OnListChanged(sender As Object, e As ListChangedEventArgs)
            If e.ListChangedType = ListChangedType.ItemChanged Then
                Invalidate()
                Return
            End If
            _dirty = True
            If _updating = 0 Then EnsureRows()
        End Sub

        Friend Sub EnsureRows()
            If Not _dirty Then Return
            _dirty = False
            If _view IsNot Nothing Then
                ' A data row keeps its checks, editability and selection when the rows are rebuilt.
                Dim old = Rows.List.Where(Function(r) r.View IsNot Nothing).GroupBy(Function(r) r.View.Row).ToDictionary(Function(gr) gr.Key, Function(gr) gr.First())
                Dim wasSelected = _selected.ToList()
                _selected.Clear()
                Rows.List.RemoveRange(Rows.Fixed, Rows.List.Count - Rows.Fixed)
                For Each drv As DataRowView In _view
                    Dim r As New Row(Me, drv, -1, Nothing)
                    Dim was As Row = Nothing
                    If old.TryGetValue(drv.Row, was) Then
                        r.AllowEditing = was.AllowEditing
                        For Each kv In was.Checks
                            r.Checks(kv.Key) = kv.Value
                        Next
                        If wasSelected.Contains(was) Then _selected.Add(r)
                    End If
                    Rows.List.Add(r)
                Next
            End If
            Changed()
            RaiseEvent AfterDataRefresh(Me, New ListChangedEventArgs(ListChangedType.Reset, -1))
        End Sub

        Friend Function GetData(row As Integer, col As Integer) As Object
            If col < 0 OrElse col >= Cols.Count Then Return Nothing
            Dim c = Cols(col)
            If row = 0 Then Return c.Caption
            Dim r = Rows(row)
            If r.View IsNot Nothing AndAlso c.Bound Then Return r.View.Row(c.Name)
            Dim v As Object = Nothing
            r.Values.TryGetValue(c, v)
            Return v
        End Function

        Friend Sub SetData(row As Integer, col As Integer, value As Object)
            Dim c = Cols(col)
            If row = 0 Then
                c.Caption = CStr(value)
                Return
            End If
            Dim r = Rows(row)
            If r.View IsNot Nothing AndAlso c.Bound Then
                r.View.Row(c.Name) = If(value, DBNull.Value)
            Else
                r.Values(c) = value
                Invalidate()
            End If
        End Sub

        Private Function GetText(row As Integer, col As Integer) As String
            Dim v = GetData(row, col)
            If v Is Nothing OrElse TypeOf v Is DBNull OrElse TypeOf v Is Boolean Then Return ""
            Return v.ToString()
        End Function

        ''' <summary>Sorts the bound list by the columns col1 to col2 (SortFlags.None removes the sort).</summary>
        Public Sub Sort(flags As SortFlags, col1 As Integer, col2 As Integer)
            If _view Is Nothing Then Return
            Dim dir = If(flags.HasFlag(SortFlags.Descending), " DESC", " ASC")
            _view.Sort = If(flags = SortFlags.None, "", String.Join(",", Enumerable.Range(Math.Min(col1, col2), Math.Abs(col2 - col1) + 1).Where(Function(i) Cols(i).Bound).Select(Function(i) "[" & Cols(i).Name & "]" & dir)))
            _dirty = True
            EnsureRows()
        End Sub

        Public Sub Sort(flags As SortFlags, col As Integer)
            Sort(flags, col, col)
        End Sub

        ''' <summary>
        ''' AggregateEnum.Clear removes all node rows. Otherwise inserts a node row of the given level
        ''' before each run of data rows with equal values in groupFrom..groupTo; a node row of a
        ''' higher level also starts a new run. The node holds the group value as Data and the
        ''' caption (formatted with the value) in the tree column.
        ''' </summary>
        Public Sub Subtotal(aggregate As AggregateEnum)
            Subtotal(aggregate, 0, Nothing, Nothing, Nothing, Nothing)
        End Sub

        ''' <summary>
        ''' totalOn is ignored and no aggregate is computed, because AggregateEnum here has only
        ''' None and Clear. In C1FlexGrid, an aggregate function such as a sum is worked out over
        ''' the totalOn column and written into the node rows.
        ''' </summary>
        Public Sub Subtotal(aggregate As AggregateEnum, level As Integer, groupFrom As String, groupTo As String, totalOn As String, caption As String)
            EnsureRows()
            Dim list = Rows.List
            If aggregate = AggregateEnum.Clear Then
                list.RemoveAll(Function(r) r.IsNode)
                _selected.RemoveWhere(Function(r) r.IsNode)
                Changed()
                Return
            End If
            If Cols(groupFrom) Is Nothing OrElse Cols(groupTo) Is Nothing Then Return
            Dim c1 = Math.Min(Cols(groupFrom).Index, Cols(groupTo).Index), c2 = Math.Max(Cols(groupFrom).Index, Cols(groupTo).Index)
            Dim captionCol = If(Tree.Column >= 0 AndAlso Tree.Column < Cols.Count, Cols(Tree.Column), Cols(c1))
            Dim prev As String = Nothing
            Dim i = Rows.Fixed
            While i < list.Count
                Dim r = list(i)
                If r.IsNode Then
                    If r.NodeLevel < level Then prev = Nothing
                Else
                    Dim key = String.Join(ChrW(0), Enumerable.Range(c1, c2 - c1 + 1).Select(Function(c) r.View?.Row(Cols(c).Name)?.ToString()))
                    If prev Is Nothing OrElse key <> prev Then
                        Dim value = r.View?.Row(Cols(c1).Name)
                        Dim node As New Row(Me, Nothing, level, value)
                        node.Values(captionCol) = String.Format(If(caption, "{0}"), value)
                        list.Insert(i, node)
                        i += 1
                    End If
                    prev = key
                End If
                i += 1
            End While
            Changed()
        End Sub

        ''' <summary>A bound Boolean cell shows its value as a check box.</summary>
        Private Shared Function IsBoolean(r As Row, c As Column) As Boolean
            Return r.View IsNot Nothing AndAlso c.Bound AndAlso r.View.Row.Table.Columns(c.Name).DataType Is GetType(Boolean)
        End Function

        Public Function GetCellCheck(row As Integer, col As Integer) As CheckEnum
            If row < 0 OrElse col < 0 OrElse col >= Cols.Count Then Return CheckEnum.None
            Dim r = Rows(row), c = Cols(col)
            If IsBoolean(r, c) Then
                Dim v = r.View.Row(c.Name)
                Return If(TypeOf v Is Boolean AndAlso CBool(v), CheckEnum.Checked, CheckEnum.Unchecked)
            End If
            Dim ck As CheckEnum = CheckEnum.None
            r.Checks.TryGetValue(c, ck)
            Return ck
        End Function

        Public Sub SetCellCheck(row As Integer, col As Integer, check As CheckEnum)
            If row < 0 OrElse col < 0 OrElse col >= Cols.Count Then Return
            Dim r = Rows(row), c = Cols(col)
            If IsBoolean(r, c) Then
                r.View.Row(c.Name) = (check = CheckEnum.Checked OrElse check = CheckEnum.TSChecked)
            Else
                r.Checks(c) = check
            End If
            Invalidate()
        End Sub

        ''' <summary>The outline nodes of the top level, in row order.</summary>
        Public ReadOnly Property Nodes As List(Of Node)
            Get
                EnsureRows()
                Return Rows.List.Where(Function(r) r.IsNode AndAlso r.Node.Parent Is Nothing).Select(Function(r) r.Node).ToList()
            End Get
        End Property
#End Region

#Region "Editing and selection"
        Private Function CanEdit(row As Integer, col As Integer) As Boolean
            Return AllowEditing AndAlso row >= Rows.Fixed AndAlso col >= 0 AndAlso Cols(col).AllowEditing AndAlso Rows(row).AllowEditing
        End Function

        ''' <summary>On a check box cell that may be edited, toggles the check; FinishEditing then raises AfterEdit.</summary>
        Public Function StartEditing(row As Integer, col As Integer) As Boolean
            If Not CanEdit(row, col) OrElse GetCellCheck(row, col) = CheckEnum.None Then Return False
            Dim ck = GetCellCheck(row, col)
            SetCellCheck(row, col, If(ck = CheckEnum.Checked OrElse ck = CheckEnum.TSChecked, CheckEnum.Unchecked, CheckEnum.Checked))
            _pendingEdit = New Point(col, row)
            Return True
        End Function

        Public Function FinishEditing() As Boolean
            If Not _pendingEdit.HasValue Then Return False
            Dim p = _pendingEdit.Value
            _pendingEdit = Nothing
            RaiseEvent AfterEdit(Me, New RowColEventArgs(p.Y, p.X))
            Return True
        End Function

        Public ReadOnly Property Col As Integer
            Get
                Return _col
            End Get
        End Property

        Public ReadOnly Property RowSel As Integer
            Get
                Return _row
            End Get
        End Property

        Friend Function IsSelected(r As Row) As Boolean
            Return _selected.Contains(r)
        End Function

        ''' <summary>Makes (row, col) the current cell and its row the selection; -1 clears it.</summary>
        Public Overloads Sub [Select](row As Integer, col As Integer)
            _selected.Clear()
            _row = row
            _col = col
            If row >= Rows.Fixed AndAlso row < Rows.Count Then
                _selected.Add(Rows(row))
                ShowRow(Rows(row))
            End If
            Invalidate()
        End Sub
#End Region

#Region "Layout and painting"
        Public Property Redraw As Boolean
            Get
                Return _redraw
            End Get
            Set(value As Boolean)
                _redraw = value
                If value Then Changed()
            End Set
        End Property

        Public Sub BeginUpdate()
            _updating += 1
            _redraw = False
        End Sub

        Public Sub EndUpdate()
            _updating = Math.Max(0, _updating - 1)
            If _updating = 0 Then
                EnsureRows()
                Redraw = True
            End If
        End Sub

        ''' <summary>Renumbers the rows, works out which are shown (not under a collapsed node) and sizes the scroll area.</summary>
        Friend Sub Changed()
            Dim list = Rows.List
            _shown = New List(Of Row)
            Dim hideFrom = Integer.MaxValue
            For i = 0 To list.Count - 1
                Dim r = list(i)
                r.RowIndex = i
                If i < Rows.Fixed Then Continue For
                If r.IsNode AndAlso r.NodeLevel <= hideFrom Then hideFrom = Integer.MaxValue
                If hideFrom <> Integer.MaxValue Then Continue For
                _shown.Add(r)
                If r.IsNode AndAlso r.IsCollapsed Then hideFrom = r.NodeLevel
            Next
            If Not _redraw Then Return
            AutoScrollMinSize = New Size(ColumnLayout().Sum(Function(c) c.Value.Width), Rows.DefaultSize * (_shown.Count + 1))
            Invalidate()
        End Sub

        ''' <summary>The visible columns with their x position and width (unscrolled).</summary>
        Private Function ColumnLayout() As List(Of KeyValuePair(Of Column, Rectangle))
            Dim vis = Cols.Where(Function(c) c.Visible).ToList()
            Dim widths = vis.Select(Function(c) c.WidthDisplay).ToList()
            Dim free = ClientSize.Width - widths.Sum()
            Dim stars = vis.Where(Function(c) c.StarWidth = "*").Count()
            Dim result As New List(Of KeyValuePair(Of Column, Rectangle))
            Dim x = 0
            For i = 0 To vis.Count - 1
                If stars > 0 AndAlso vis(i).StarWidth = "*" AndAlso free > 0 Then widths(i) += free \ stars
                If stars = 0 AndAlso ExtendLastCol AndAlso i = vis.Count - 1 AndAlso free > 0 Then widths(i) += free
                result.Add(New KeyValuePair(Of Column, Rectangle)(vis(i), New Rectangle(x, 0, widths(i), Rows.DefaultSize)))
                x += widths(i)
            Next
            Return result
        End Function

        Private ReadOnly Property HasTree As Boolean
            Get
                Return Rows.List.Any(Function(r) r.IsNode)
            End Get
        End Property

        ''' <summary>Sizes each visible column to its caption and its longest texts.</summary>
        Public Sub AutoSizeCols()
            EnsureRows()
            Using g = CreateGraphics()
                For Each c In Cols.Where(Function(cc) cc.Visible)
                    Dim ci = c.Index
                    Dim texts = Rows.List.Skip(Rows.Fixed).Where(Function(r) Not r.IsNode).Select(Function(r) GetText(r.Index, ci)).OrderByDescending(Function(s) s.Length).Take(3).ToList()
                    texts.Add(c.Caption)
                    Dim w = texts.Max(Function(s) TextRenderer.MeasureText(g, s, Font).Width) + 8
                    If ci = Tree.Column AndAlso HasTree Then w += Tree.Indent * 3
                    If Rows.List.Any(Function(r) GetCellCheck(r.Index, ci) <> CheckEnum.None) Then w += 18
                    c.Width = w
                Next
            End Using
        End Sub

        ''' <summary>Repaints after a style change, unless the change comes from an OwnerDrawCell handler while painting.</summary>
        Friend Sub StyleEdited()
            If Not _painting Then Invalidate()
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            If Not _redraw OrElse _shown Is Nothing Then Return
            _painting = True
            Try
                PaintRows(e.Graphics)
            Finally
                _painting = False
            End Try
        End Sub

        Private Sub PaintRows(g As Graphics)
            Dim h = Rows.DefaultSize
            Dim off = AutoScrollPosition
            Dim layout = ColumnLayout()
            Dim first = Math.Max(0, -off.Y \ h)
            For k = first To Math.Min(_shown.Count - 1, first + ClientSize.Height \ h + 1)
                PaintRow(g, _shown(k), layout, h * (k + 1) + off.Y, off.X)
            Next
            PaintRow(g, Rows.List(0), layout, 0, off.X)
            If BorderStyle = Util.BaseControls.BorderStyleEnum.FixedSingle Then ControlPaint.DrawBorder(g, ClientRectangle, Color.Gray, ButtonBorderStyle.Solid)
        End Sub

        Private Sub PaintRow(g As Graphics, r As Row, layout As List(Of KeyValuePair(Of Column, Rectangle)), y As Integer, dx As Integer)
            Dim merge = r.IsNode AndAlso AllowMerging <> AllowMergingEnum.None
            For Each kv In layout
                Dim ci = kv.Key.Index
                Dim b = New Rectangle(kv.Value.X + dx, y, kv.Value.Width, kv.Value.Height)
                If merge AndAlso ci = Tree.Column Then
                    b.Width = layout.Last().Value.Right + dx - b.X
                ElseIf merge AndAlso Tree.Column >= 0 AndAlso layout.Any(Function(l) l.Key.Index = Tree.Column AndAlso l.Value.X < kv.Value.X) Then
                    Continue For
                End If
                If b.Right < 0 OrElse b.X > ClientSize.Width Then Continue For
                Dim style = BaseStyle(r)
                Dim args As New OwnerDrawCellEventArgs(Me, g, r.Index, ci, b, style, GetText(r.Index, ci))
                If DrawMode = DrawModeEnum.OwnerDraw Then RaiseEvent OwnerDrawCell(Me, args)
                If Not args.Handled Then PaintCell(g, r.Index, ci, b, args.Style, args.Text, DrawCellFlags.All)
            Next
        End Sub

        Private Function BaseStyle(r As Row) As CellStyle
            If r.Index < Rows.Fixed Then Return Styles(CellStyleEnum.Fixed)
            If _selected.Contains(r) Then Return Styles(CellStyleEnum.Highlight)
            If r.IsNode Then Return Styles.Add("Subtotal" & Math.Min(r.NodeLevel, 3))
            Return Styles(CellStyleEnum.Normal)
        End Function

        ''' <summary>Draws the parts of one cell: background, grid lines, tree outline, check box and text.</summary>
        Friend Sub PaintCell(g As Graphics, row As Integer, col As Integer, b As Rectangle, style As CellStyle, text As String, flags As DrawCellFlags)
            Dim r = Rows.List(row)
            Dim baseSt = BaseStyle(r)
            If style Is Nothing Then style = baseSt
            Dim back = If(style.BackColor.IsEmpty, If(baseSt.BackColor.IsEmpty, BackColor, baseSt.BackColor), style.BackColor)
            Dim fore = If(style.ForeColor.IsEmpty, If(baseSt.ForeColor.IsEmpty, ForeColor, baseSt.ForeColor), style.ForeColor)
            If flags.HasFlag(DrawCellFlags.Background) Then
                Using br As New SolidBrush(back)
                    g.FillRectangle(br, b)
                End Using
            End If
            If flags.HasFlag(DrawCellFlags.Border) Then
                g.DrawLine(Pens.Gainsboro, b.Left, b.Bottom - 1, b.Right - 1, b.Bottom - 1)
                g.DrawLine(Pens.Gainsboro, b.Right - 1, b.Top, b.Right - 1, b.Bottom - 1)
            End If
            If Not flags.HasFlag(DrawCellFlags.Content) Then Return
            Dim x = b.X + 2
            If col = Tree.Column AndAlso row >= Rows.Fixed AndAlso HasTree Then
                x += r.OwnNode.Level * Tree.Indent
                If r.IsNode Then
                    Dim box As New Rectangle(x, b.Y + (b.Height - 9) \ 2, 8, 8)
                    Using p As New Pen(If(Tree.LineColor.IsEmpty, Color.Gray, Tree.LineColor))
                        g.DrawRectangle(p, box)
                        g.DrawLine(p, box.X + 2, box.Y + 4, box.Right - 2, box.Y + 4)
                        If r.IsCollapsed Then g.DrawLine(p, box.X + 4, box.Y + 2, box.X + 4, box.Bottom - 2)
                    End Using
                End If
                x += Tree.Indent
            End If
            Dim ck = If(row >= Rows.Fixed, GetCellCheck(row, col), CheckEnum.None)
            If ck <> CheckEnum.None Then
                Dim state = If(ck = CheckEnum.Checked OrElse ck = CheckEnum.TSChecked, ButtonState.Checked, If(ck = CheckEnum.Grayed, ButtonState.Checked Or ButtonState.Inactive, ButtonState.Normal))
                ControlPaint.DrawCheckBox(g, New Rectangle(x, b.Y + (b.Height - 13) \ 2, 13, 13), state Or ButtonState.Flat)
                x += 16
            End If
            TextRenderer.DrawText(g, text, style.Font, New Rectangle(x, b.Y, b.Right - x - 2, b.Height), fore, TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis Or TextFormatFlags.NoPrefix)
        End Sub

        ''' <summary>Scrolls so that the row is in view.</summary>
        Friend Sub ShowRow(r As Row)
            Dim k = _shown.IndexOf(r)
            If k < 0 Then Return
            Dim h = Rows.DefaultSize, top = -AutoScrollPosition.Y
            If h * k < top OrElse h * (k + 2) > top + ClientSize.Height Then AutoScrollPosition = New Point(-AutoScrollPosition.X, h * k)
            Invalidate()
        End Sub

        Protected Overrides Sub OnScroll(se As ScrollEventArgs)
            MyBase.OnScroll(se)
            Invalidate()
        End Sub

        Protected Overrides Sub OnMouseWheel(e As MouseEventArgs)
            MyBase.OnMouseWheel(e)
            Invalidate()
        End Sub

        ''' <summary>
        ''' A click on a header sorts (if allowed); on a node's outline box it collapses or expands the
        ''' node; on a check box it toggles the check and raises AfterEdit; otherwise it selects the row
        ''' (Ctrl adds to the selection in ListBox mode).
        ''' </summary>
        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            ' The stub handles only the mouse: no key handling is overridden, so the arrow keys do
            ' not move the current cell as they do in C1FlexGrid.
            MyBase.OnMouseDown(e)
            Focus()
            Dim layout = ColumnLayout()
            Dim off = AutoScrollPosition
            Dim hit = layout.FirstOrDefault(Function(l) l.Value.X + off.X <= e.X AndAlso e.X < l.Value.Right + off.X)
            Dim ci = If(hit.Key Is Nothing, -1, hit.Key.Index)
            Dim k = (e.Y - off.Y) \ Rows.DefaultSize - 1
            If e.Y < Rows.DefaultSize Then
                If ci >= 0 AndAlso AllowSorting <> AllowSortingEnum.None AndAlso e.Button = MouseButtons.Left Then
                    Sort(If(_view IsNot Nothing AndAlso _view.Sort = "[" & Cols(ci).Name & "] ASC", SortFlags.Descending, SortFlags.Ascending), ci)
                End If
                Return
            End If
            If k < 0 OrElse k >= _shown.Count Then Return
            Dim r = _shown(k)
            Dim x = e.X - (hit.Value.X + off.X)
            If e.Button = MouseButtons.Left AndAlso ci >= 0 Then
                Dim content = 2
                If ci = Tree.Column AndAlso HasTree Then
                    content += r.OwnNode.Level * Tree.Indent
                    If r.IsNode AndAlso x >= content AndAlso x < content + Tree.Indent Then
                        r.Node.Collapsed = Not r.IsCollapsed
                        Return
                    End If
                    content += Tree.Indent
                End If
                If x >= content AndAlso x < content + 16 AndAlso StartEditing(r.Index, ci) Then FinishEditing()
            End If
            If SelectionMode = SelectionModeEnum.ListBox AndAlso ModifierKeys.HasFlag(Keys.Control) Then
                If Not _selected.Remove(r) Then _selected.Add(r)
                _row = r.Index
                _col = ci
                Invalidate()
            Else
                [Select](r.Index, ci)
            End If
        End Sub
#End Region

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class
End Namespace
