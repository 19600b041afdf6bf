' Stand-in for the C1 component library: the tile control (groups of tiles drawn from templates of elements) on a plain ScrollableControl. Written from the callers in ProjectNotify.
Imports System.Collections.ObjectModel

Namespace C1.Win.C1Tile
    Public Enum BackColorSelector
        Unbound
        Palette
    End Enum

    Public Enum ForeColorSelector
        Unbound
        Style
    End Enum

    Public Enum ImageSelector
        Image
        Symbol
        SymbolOrImage
    End Enum

    Public Enum LayoutOrientation
        Horizontal
        Vertical
    End Enum

    Public Enum SymbolSize
        Small
        Medium
        Large
        Wide
    End Enum

    Public Enum TextSelector
        Text
        Text1
        Text2
        Text3
        Text4
        Tag
    End Enum

    ''' <summary>
    ''' Only these five symbols exist in this stub, unlike the library's TileSymbol, which has many
    ''' more.
    ''' </summary>
    Public Enum TileSymbol
        None
        AwardFavorite02
        CheckedAll
        Globe
        MovieReel
        ShapesTriangle
    End Enum

    Public Enum ThreeStateBoolean
        [Default]
        [True]
        [False]
    End Enum

    ''' <summary>
    ''' A part of a tile's look. It is placed in the area left after its Margin (negative margins
    ''' widen the area) at its Alignment, with its own measured or fixed size.
    ''' </summary>
    Public MustInherit Class TileElement
        Public Property Alignment As ContentAlignment = ContentAlignment.MiddleCenter
        Public Property AlignmentOfContents As ContentAlignment = ContentAlignment.MiddleLeft
        Public Property Margin As Padding
        Public Property Padding As Padding
        Public Property BackColor As Color
        Public Property ForeColor As Color
        Public Property BackColorSelector As BackColorSelector
        Public Property ForeColorSelector As ForeColorSelector
        Public Property FixedWidth As Integer
        Public Property FixedHeight As Integer

        Friend MustOverride Function Measure(g As Graphics, tile As Tile, ctl As C1TileControl, area As Rectangle) As Size
        Friend MustOverride Sub DrawContent(g As Graphics, tile As Tile, ctl As C1TileControl, r As Rectangle)

        Friend Function Clone() As TileElement
            Dim c = DirectCast(MemberwiseClone(), TileElement)
            Dim p = TryCast(c, PanelElement)
            If p IsNot Nothing Then p.CopyChildren()
            Return c
        End Function

        Friend Sub Draw(g As Graphics, tile As Tile, ctl As C1TileControl, bounds As Rectangle)
            Dim area = New Rectangle(bounds.X + Margin.Left, bounds.Y + Margin.Top, bounds.Width - Margin.Horizontal, bounds.Height - Margin.Vertical)
            Dim s = Measure(g, tile, ctl, area)
            If FixedWidth > 0 Then s.Width = FixedWidth
            If FixedHeight > 0 Then s.Height = FixedHeight
            Dim r As New Rectangle(Place(area.X, area.Width, s.Width, Alignment, 0), Place(area.Y, area.Height, s.Height, Alignment, 1), s.Width, s.Height)
            If Not BackColor.IsEmpty AndAlso BackColor.A > 0 Then
                Using b As New SolidBrush(BackColor)
                    g.FillRectangle(b, r)
                End Using
            End If
            DrawContent(g, tile, ctl, New Rectangle(r.X + Padding.Left, r.Y + Padding.Top, r.Width - Padding.Horizontal, r.Height - Padding.Vertical))
        End Sub

        ''' <summary>The start of a span of size length in an area, for the horizontal (axis 0) or vertical (axis 1) part of an alignment.</summary>
        Friend Shared Function Place(start As Integer, length As Integer, size As Integer, a As ContentAlignment, axis As Integer) As Integer
            Dim n = CInt(Math.Log(CInt(a), 2))
            Dim part = If(axis = 0, n Mod 4, n \ 4)
            Return start + If(part = 0, 0, If(part = 1, (length - size) \ 2, length - size))
        End Function

        Friend Function Fore(tile As Tile, ctl As C1TileControl) As Color
            Return If(ForeColor.IsEmpty, If(ctl.TileForeColor.IsEmpty, ctl.ForeColor, ctl.TileForeColor), ForeColor)
        End Function
    End Class

    Public Class PanelElement
        Inherits TileElement
        Public Property Children As New List(Of TileElement)

        Friend Sub CopyChildren()
            Children = Children.Select(Function(c) c.Clone()).ToList()
        End Sub

        Friend Overrides Function Measure(g As Graphics, tile As Tile, ctl As C1TileControl, area As Rectangle) As Size
            Dim w = 0, h = 0
            For Each c In Children
                Dim s = c.Measure(g, tile, ctl, area)
                w = Math.Max(w, s.Width + c.Margin.Horizontal)
                h = Math.Max(h, s.Height + c.Margin.Vertical)
            Next
            Return New Size(w + Padding.Horizontal, h + Padding.Vertical)
        End Function

        Friend Overrides Sub DrawContent(g As Graphics, tile As Tile, ctl As C1TileControl, r As Rectangle)
            For Each c In Children
                c.Draw(g, tile, ctl, r)
            Next
        End Sub
    End Class

    ''' <summary>Shows the tile's image or a drawn symbol.</summary>
    Public Class ImageElement
        Inherits TileElement
        Public Property ImageSelector As ImageSelector = ImageSelector.SymbolOrImage
        Public Property Symbol As TileSymbol
        Public Property SymbolSize As SymbolSize = SymbolSize.Medium

        Friend Overrides Function Measure(g As Graphics, tile As Tile, ctl As C1TileControl, area As Rectangle) As Size
            Dim s = {16, 24, 64, 40}(SymbolSize)
            Return New Size(If(SymbolSize = SymbolSize.Wide, s * 2, s), s)
        End Function

        Friend Overrides Sub DrawContent(g As Graphics, tile As Tile, ctl As C1TileControl, r As Rectangle)
            If ImageSelector <> ImageSelector.Symbol AndAlso tile.Image IsNot Nothing Then
                Dim k = Math.Min(r.Width / tile.Image.Width, r.Height / tile.Image.Height)
                Dim w = CInt(tile.Image.Width * k), h = CInt(tile.Image.Height * k)
                g.DrawImage(tile.Image, r.X + (r.Width - w) \ 2, r.Y + (r.Height - h) \ 2, w, h)
                Return
            End If
            If ImageSelector = ImageSelector.Image Then Return
            Dim sym = If(Symbol = TileSymbol.None, tile.Symbol, Symbol)
            Dim d = Math.Min(r.Width, r.Height) - 2
            Dim b As New Rectangle(r.X + (r.Width - d) \ 2, r.Y + (r.Height - d) \ 2, d, d)
            Dim cx = b.X + d / 2.0F, cy = b.Y + d / 2.0F
            Using p As New Pen(Fore(tile, ctl), Math.Max(1, d \ 10))
                ' Each symbol is a plain outline drawn with the pen rather than the library's own
                ' glyph, so a symbol not handled below, None included, draws nothing.
                Select Case sym
                    Case TileSymbol.Globe
                        g.DrawEllipse(p, b)
                        g.DrawEllipse(p, b.X + d \ 4, b.Y, d \ 2, d)
                        g.DrawLine(p, b.X, cy, b.Right, cy)
                    Case TileSymbol.CheckedAll
                        g.DrawLines(p, {New PointF(b.X, cy), New PointF(cx - d / 6.0F, b.Bottom - d / 6.0F), New PointF(b.Right, b.Y + d / 6.0F)})
                    Case TileSymbol.MovieReel
                        g.DrawEllipse(p, b)
                        g.DrawEllipse(p, cx - d / 8.0F, cy - d / 8.0F, d / 4.0F, d / 4.0F)
                    Case TileSymbol.AwardFavorite02
                        Dim pts = Enumerable.Range(0, 10).Select(Function(i) New PointF(cx + CSng(Math.Sin(i * Math.PI / 5)) * If(i Mod 2 = 0, d / 2.0F, d / 5.0F), cy - CSng(Math.Cos(i * Math.PI / 5)) * If(i Mod 2 = 0, d / 2.0F, d / 5.0F))).ToArray()
                        g.DrawPolygon(p, pts)
                    Case TileSymbol.ShapesTriangle
                        g.DrawPolygon(p, {New PointF(cx, b.Y), New PointF(b.Right, b.Bottom), New PointF(b.X, b.Bottom)})
                End Select
            End Using
        End Sub
    End Class

    ''' <summary>Shows one of the tile's texts.</summary>
    Public Class TextElement
        Inherits TileElement
        Public Property TextSelector As TextSelector
        Public Property Font As Font
        Public Property FontBold As ThreeStateBoolean
        Public Property SingleLine As Boolean

        Private Function TextOf(tile As Tile) As String
            Return If(tile.TextOf(TextSelector), "")
        End Function

        Private Function FontOf(ctl As C1TileControl) As Font
            Dim f = If(Font, ctl.Font)
            Return If(FontBold = ThreeStateBoolean.True, New Font(f, FontStyle.Bold), f)
        End Function

        Friend Overrides Function Measure(g As Graphics, tile As Tile, ctl As C1TileControl, area As Rectangle) As Size
            Dim flags = If(SingleLine, TextFormatFlags.SingleLine, TextFormatFlags.WordBreak)
            Dim s = TextRenderer.MeasureText(g, TextOf(tile), FontOf(ctl), New Size(Math.Max(area.Width, 1), Integer.MaxValue), flags)
            Return New Size(Math.Min(s.Width, Math.Max(area.Width, 0)), s.Height)
        End Function

        Friend Overrides Sub DrawContent(g As Graphics, tile As Tile, ctl As C1TileControl, r As Rectangle)
            Dim flags = TextFormatFlags.EndEllipsis Or TextFormatFlags.NoPrefix Or If(SingleLine, TextFormatFlags.SingleLine, TextFormatFlags.WordBreak)
            Dim h = Place(0, 2, 0, AlignmentOfContents, 0), v = Place(0, 2, 0, AlignmentOfContents, 1)
            flags = flags Or {TextFormatFlags.Left, TextFormatFlags.HorizontalCenter, TextFormatFlags.Right}(h) Or {TextFormatFlags.Top, TextFormatFlags.VerticalCenter, TextFormatFlags.Bottom}(v)
            TextRenderer.DrawText(g, TextOf(tile), FontOf(ctl), r, Fore(tile, ctl), flags)
        End Sub
    End Class

    Public Class Template
        Inherits Component
        Public Property Name As String
        Public Property Description As String
        Public Property DefaultHorizontalSize As Integer = 1
        Public Property Elements As New List(Of TileElement)

        ''' <summary>A copy with copies of the elements.</summary>
        Public Function Clone() As Template
            Return New Template With {.Name = Name, .Description = Description, .DefaultHorizontalSize = DefaultHorizontalSize, .Elements = Elements.Select(Function(e) e.Clone()).ToList()}
        End Function
    End Class

    Public Class Tile
        Inherits Component
        Private ReadOnly _texts(TextSelector.Tag) As String
        Private _checked As Boolean
        Private _image As Image
        Friend Group As Group

        Public Event Paint As PaintEventHandler
        Public Property Name As String
        Public Property Template As Template
        Public Property Symbol As TileSymbol
        Public Property HorizontalSize As Integer
        Public Property VerticalSize As Integer = 1
        Public Property IntValue As Integer
        Public Property IntValue1 As Integer
        Public Property IntValue2 As Integer
        Public Property IntValue3 As Integer
        Public Property IntValue4 As Integer
        Public Property IntValue5 As Integer

        Friend Function TextOf(s As TextSelector) As String
            Return _texts(s)
        End Function

        Private Sub SetText(s As TextSelector, value As String)
            _texts(s) = value
            Repaint()
        End Sub

        Private Sub Repaint()
            If Group IsNot Nothing AndAlso Group.Control IsNot Nothing Then Group.Control.Invalidate()
        End Sub

        Friend Sub OnPaint(e As PaintEventArgs)
            RaiseEvent Paint(Me, e)
        End Sub

#Region "Texts"
        Public Property Text As String
            Get
                Return _texts(TextSelector.Text)
            End Get
            Set(value As String)
                SetText(TextSelector.Text, value)
            End Set
        End Property

        Public Property Text1 As String
            Get
                Return _texts(TextSelector.Text1)
            End Get
            Set(value As String)
                SetText(TextSelector.Text1, value)
            End Set
        End Property

        Public Property Text2 As String
            Get
                Return _texts(TextSelector.Text2)
            End Get
            Set(value As String)
                SetText(TextSelector.Text2, value)
            End Set
        End Property

        Public Property Text3 As String
            Get
                Return _texts(TextSelector.Text3)
            End Get
            Set(value As String)
                SetText(TextSelector.Text3, value)
            End Set
        End Property

        Public Property Text4 As String
            Get
                Return _texts(TextSelector.Text4)
            End Get
            Set(value As String)
                SetText(TextSelector.Text4, value)
            End Set
        End Property

        Public Property Tag As String
            Get
                Return _texts(TextSelector.Tag)
            End Get
            Set(value As String)
                SetText(TextSelector.Tag, value)
            End Set
        End Property
#End Region

        Public Property Image As Image
            Get
                Return _image
            End Get
            Set(value As Image)
                _image = value
                Repaint()
            End Set
        End Property

        ''' <summary>Changing Checked on a tile that is in a tile control raises its TileChecked or TileUnchecked.</summary>
        Public Property Checked As Boolean
            Get
                Return _checked
            End Get
            Set(value As Boolean)
                If value = _checked Then Return
                _checked = value
                Repaint()
                If Group IsNot Nothing AndAlso Group.Control IsNot Nothing Then Group.Control.OnTileCheckChanged(Me)
            End Set
        End Property
    End Class

    Public Class TileCollection
        Inherits Collection(Of Tile)
        Private ReadOnly _group As Group

        Friend Sub New(group As Group)
            _group = group
        End Sub

        Default Public Overloads ReadOnly Property Item(name As String) As Tile
            Get
                Return Me.FirstOrDefault(Function(t) t.Name = name)
            End Get
        End Property

        Protected Overrides Sub InsertItem(index As Integer, item As Tile)
            item.Group = _group
            MyBase.InsertItem(index, item)
            If _group.Control IsNot Nothing Then _group.Control.Invalidate()
        End Sub
    End Class

    Public Class Group
        Inherits Component
        Private _text As String
        Friend Control As C1TileControl
        Public Property Name As String
        Public ReadOnly Property Tiles As TileCollection

        Public Sub New()
            Tiles = New TileCollection(Me)
        End Sub

        Public Property Text As String
            Get
                Return _text
            End Get
            Set(value As String)
                _text = value
                If Control IsNot Nothing Then Control.Invalidate()
            End Set
        End Property

        ''' <summary>The position in the tile control's groups; setting it moves the group.</summary>
        Public Property Index As Integer
            Get
                Return If(Control Is Nothing, -1, Control.Groups.IndexOf(Me))
            End Get
            Set(value As Integer)
                If Control Is Nothing Then Return
                Dim groups = Control.Groups
                groups.Remove(Me)
                groups.Insert(value, Me)
            End Set
        End Property
    End Class

    Public Class GroupCollection
        Inherits Collection(Of Group)
        Private ReadOnly _control As C1TileControl

        Friend Sub New(control As C1TileControl)
            _control = control
        End Sub

        Default Public Overloads ReadOnly Property Item(name As String) As Group
            Get
                Return Me.FirstOrDefault(Function(g) g.Name = name)
            End Get
        End Property

        Public Overloads Function Contains(name As String) As Boolean
            Return Item(name) IsNot Nothing
        End Function

        Protected Overrides Sub InsertItem(index As Integer, item As Group)
            item.Control = _control
            MyBase.InsertItem(index, item)
            _control.Invalidate()
        End Sub

        Protected Overrides Sub RemoveItem(index As Integer)
            Me(index).Control = Nothing
            MyBase.RemoveItem(index)
            _control.Invalidate()
        End Sub

        Protected Overrides Sub ClearItems()
            For Each g In Me
                g.Control = Nothing
            Next
            MyBase.ClearItems()
            _control.Invalidate()
        End Sub
    End Class

    Public Class TileEventArgs
        Inherits EventArgs
        Public ReadOnly Property Tile As Tile

        Public Sub New(tile As Tile)
            Me.Tile = tile
        End Sub
    End Class

    Public Delegate Sub TileEventHandler(sender As Object, e As TileEventArgs)

    ''' <summary>
    ''' Shows its groups one under the other, each a caption and its tiles flowing left to right.
    ''' A tile is HorizontalSize x VerticalSize cells; its look is its Template (after its Paint
    ''' event) or the DefaultTemplate. A click raises TileClicked; a checked tile gets a border.
    ''' </summary>
    Public Class C1TileControl
        Inherits ScrollableControl
        Private Const Gap As Integer = 8
        Private _updating As Integer
        Private _hot As Tile

        Public Event TileClicked As TileEventHandler
        Public Event TileChecked As TileEventHandler
        Public Event TileUnchecked As TileEventHandler
        Public ReadOnly Property Groups As GroupCollection
        Public ReadOnly Property Templates As New List(Of Template)
        Public ReadOnly Property DefaultTemplate As New Template
        ''' <summary>
        ''' AllowChecking is never read in this stub and no mouse action changes Checked, so tiles
        ''' are checked only by code, unlike the library, which lets the user check tiles when it is
        ''' True.
        ''' </summary>
        Public Property AllowChecking As Boolean
        Public Property UncheckTilesOnClick As Boolean
        Public Property CellWidth As Integer = 80
        Public Property CellHeight As Integer = 80
        ''' <summary>
        ''' Orientation is stored but never read, so groups always stack vertically and scroll down,
        ''' unlike the library, which lays groups out side by side and scrolls horizontally when it
        ''' is Horizontal.
        ''' </summary>
        Public Property Orientation As LayoutOrientation
        Public Property SurfacePadding As Padding = New Padding(10)
        Public Property GroupFont As Font
        Public Property GroupForeColor As Color
        Public Property TileBackColor As Color
        Public Property TileForeColor As Color
        Public Property TileBorderColor As Color
        Public Property CheckBorderColor As Color
        Public Property HotBorderColor As Color

        Public Sub New()
            Groups = New GroupCollection(Me)
            AutoScroll = True
            DoubleBuffered = True
            SetStyle(ControlStyles.ResizeRedraw, True)
        End Sub

        Public Sub BeginUpdate()
            _updating += 1
        End Sub

        Public Sub EndUpdate()
            _updating = Math.Max(0, _updating - 1)
            Invalidate()
        End Sub

        Public Sub UncheckAllTiles()
            For Each t In Groups.SelectMany(Function(g) g.Tiles).ToList()
                t.Checked = False
            Next
        End Sub

        ''' <summary>
        ''' The animate argument is ignored and the view jumps to the group at once, unlike the
        ''' library, which scrolls there smoothly when it is True.
        ''' </summary>
        Public Sub ScrollToGroup(group As Group, animate As Boolean)
            Dim top = Arrange(Nothing).Where(Function(kv) kv.Value Is group).Select(Function(kv) kv.Key.Y).FirstOrDefault()
            AutoScrollPosition = New Point(0, top)
            Invalidate()
        End Sub

        Friend Sub OnTileCheckChanged(t As Tile)
            If t.Checked Then
                RaiseEvent TileChecked(Me, New TileEventArgs(t))
            Else
                RaiseEvent TileUnchecked(Me, New TileEventArgs(t))
            End If
        End Sub

        ''' <summary>The bounds (unscrolled) of each group caption (value Group) and tile (value Tile); draws them when g is given.</summary>
        Private Function Arrange(g As Graphics) As List(Of KeyValuePair(Of Rectangle, Object))
            Dim result As New List(Of KeyValuePair(Of Rectangle, Object))
            Dim off = AutoScrollPosition
            Dim gf = If(GroupFont, Font)
            Dim y = SurfacePadding.Top
            Dim right = ClientSize.Width - SurfacePadding.Right
            For Each grp In Groups.Where(Function(gr) gr.Tiles.Count > 0)
                Dim cap As New Rectangle(SurfacePadding.Left, y, right - SurfacePadding.Left, gf.Height + 6)
                result.Add(New KeyValuePair(Of Rectangle, Object)(cap, grp))
                If g IsNot Nothing Then
                    cap.Offset(off)
                    TextRenderer.DrawText(g, grp.Text, gf, cap, If(GroupForeColor.IsEmpty, ForeColor, GroupForeColor), TextFormatFlags.Left Or TextFormatFlags.VerticalCenter)
                End If
                y += cap.Height + 2
                Dim x = SurfacePadding.Left, rowH = 0
                For Each t In grp.Tiles.ToList()
                    Dim w = CellWidth * If(t.HorizontalSize > 0, t.HorizontalSize, DefaultTemplate.DefaultHorizontalSize), h = CellHeight * Math.Max(1, t.VerticalSize)
                    If x > SurfacePadding.Left AndAlso x + w > right Then
                        x = SurfacePadding.Left
                        y += rowH + Gap
                        rowH = 0
                    End If
                    Dim r As New Rectangle(x, y, w, h)
                    result.Add(New KeyValuePair(Of Rectangle, Object)(r, t))
                    r.Offset(off)
                    If g IsNot Nothing AndAlso r.IntersectsWith(ClientRectangle) Then DrawTile(g, t, r)
                    x += w + Gap
                    rowH = Math.Max(rowH, h)
                Next
                y += rowH + Gap * 2
            Next
            Return result
        End Function

        Private Sub DrawTile(g As Graphics, t As Tile, r As Rectangle)
            t.OnPaint(New PaintEventArgs(g, r))
            Using b As New SolidBrush(If(TileBackColor.IsEmpty, Color.White, TileBackColor))
                g.FillRectangle(b, r)
            End Using
            Dim state = g.Save()
            g.SetClip(r)
            For Each el In If(t.Template, DefaultTemplate).Elements.ToList()
                el.Draw(g, t, Me, r)
            Next
            g.Restore(state)
            Dim border = If(t.Checked, CheckBorderColor, If(t Is _hot, HotBorderColor, TileBorderColor))
            Using p As New Pen(If(border.IsEmpty, Color.Gray, border), If(t.Checked, 3, 1))
                g.DrawRectangle(p, r.X, r.Y, r.Width - 1, r.Height - 1)
            End Using
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            If _updating > 0 Then Return
            Dim items = Arrange(e.Graphics)
            Dim size As New Size(0, If(items.Count = 0, 0, items.Max(Function(kv) kv.Key.Bottom) + SurfacePadding.Bottom))
            If size <> AutoScrollMinSize Then AutoScrollMinSize = size
        End Sub

        Private Function TileAt(p As Point) As Tile
            Dim off = AutoScrollPosition
            p.Offset(-off.X, -off.Y)
            Return Arrange(Nothing).Where(Function(kv) TypeOf kv.Value Is Tile AndAlso kv.Key.Contains(p)).Select(Function(kv) DirectCast(kv.Value, Tile)).FirstOrDefault()
        End Function

        Protected Overrides Sub OnMouseClick(e As MouseEventArgs)
            MyBase.OnMouseClick(e)
            Dim t = TileAt(e.Location)
            If t Is Nothing OrElse e.Button <> MouseButtons.Left Then Return
            If UncheckTilesOnClick Then
                For Each other In Groups.SelectMany(Function(g) g.Tiles).Where(Function(x) x IsNot t).ToList()
                    other.Checked = False
                Next
            End If
            RaiseEvent TileClicked(Me, New TileEventArgs(t))
        End Sub

        Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            Dim t = TileAt(e.Location)
            If t IsNot _hot Then
                _hot = t
                Invalidate()
            End If
        End Sub

        Protected Overrides Sub OnScroll(se As ScrollEventArgs)
            MyBase.OnScroll(se)
            Invalidate()
        End Sub

        Protected Overrides Sub OnMouseWheel(e As MouseEventArgs)
            MyBase.OnMouseWheel(e)
            Invalidate()
        End Sub
    End Class
End Namespace
