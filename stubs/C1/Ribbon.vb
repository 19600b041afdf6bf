' Stand-in for the C1 component library: the ribbon, its items and bitmap icons, drawn on a plain Control. Written from the callers in ProjectNotify.
Imports System.Collections.ObjectModel

Namespace C1.Framework
    Public Enum AutoSizeElement
        None
        Width
        Height
        Both
    End Enum

    ''' <summary>An image and the size it is drawn at.</summary>
    Public Class C1BitmapIcon
        Public Property Key As String
        Public Property Size As Size
        Public Property Color As Color
        Public Property Image As Image

        Public Sub New(key As String, size As Size, color As Color, image As Image)
            Me.Key = key
            Me.Size = size
            Me.Color = color
            Me.Image = image
        End Sub

        ''' <summary>Takes the image at imageIndex when imageList is an ImageList; named preset lists hold no images here.</summary>
        Public Sub New(key As String, size As Size, color As Color, imageList As Object, imageIndex As Integer)
            Me.New(key, size, color, CType(Nothing, Image))
            Dim il = TryCast(imageList, ImageList)
            If il IsNot Nothing AndAlso imageIndex >= 0 AndAlso imageIndex < il.Images.Count Then Image = il.Images(imageIndex)
        End Sub
    End Class
End Namespace

Namespace C1.Win.Ribbon
    Public Enum ToolTipGradient
        None
        Linear
    End Enum

    Public Enum TextImageRelation
        ImageBeforeText
        ImageAboveText
    End Enum

    ''' <summary>
    ''' A plain Form in this stub, without the ribbon-styled window frame that the library's ribbon
    ''' form draws.
    ''' </summary>
    Public Class C1RibbonForm
        Inherits Form
    End Class

    ''' <summary>A list of ribbon items (or icons) that repaints the ribbon it belongs to when it changes.</summary>
    Public Class RibbonCollection(Of T)
        Inherits Collection(Of T)
        Private ReadOnly _owner As Object

        Friend Sub New(owner As Object)
            _owner = owner
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As T)
            Dim ri = TryCast(item, RibbonItem)
            If ri IsNot Nothing Then ri.Owner = _owner
            MyBase.InsertItem(index, item)
            RibbonItem.Repaint(_owner)
        End Sub

        Protected Overrides Sub RemoveItem(index As Integer)
            MyBase.RemoveItem(index)
            RibbonItem.Repaint(_owner)
        End Sub

        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            RibbonItem.Repaint(_owner)
        End Sub

        Public Sub ClearAndDisposeItems()
            Dim old = Me.ToList()
            Clear()
            For Each i In old
                Dim d = TryCast(i, IDisposable)
                If d IsNot Nothing Then d.Dispose()
            Next
        End Sub
    End Class

    Public Class RibbonItem
        Inherits Component
        Private _text As String = ""
        Private _visible As Boolean = True
        Friend Owner As Object

        Public Event Click As EventHandler
        Public Property Name As String
        Public Property KeyTip As String
        ''' <summary>
        ''' KeyTip and ToolTip are only stored: this stub shows no tooltips and no Alt key tips,
        ''' which the library's ribbon displays.
        ''' </summary>
        Public Property ToolTip As String

        Public Property Text As String
            Get
                Return _text
            End Get
            Set(value As String)
                _text = value
                Repaint(Me)
            End Set
        End Property

        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(value As Boolean)
                _visible = value
                Repaint(Me)
            End Set
        End Property

        Friend Overridable Sub PerformClick()
            RaiseEvent Click(Me, EventArgs.Empty)
        End Sub

        ''' <summary>Walks up the owners to the ribbon and repaints it.</summary>
        Friend Shared Sub Repaint(o As Object)
            While TypeOf o Is RibbonItem
                o = DirectCast(o, RibbonItem).Owner
            End While
            If TypeOf o Is C1Ribbon Then DirectCast(o, C1Ribbon).Invalidate()
        End Sub
    End Class

    Public Class RibbonIconItem
        Inherits RibbonItem
        Friend SmallImage, LargeImage As Image
        Public ReadOnly Property IconSet As New RibbonCollection(Of C1.Framework.C1BitmapIcon)(Me)

        ''' <summary>The icon of the given size, else any icon or image the item has.</summary>
        Friend Function GetImage(size As Integer) As Image
            Dim best = IconSet.FirstOrDefault(Function(i) i.Image IsNot Nothing AndAlso i.Size.Width = size)
            If best Is Nothing Then best = IconSet.FirstOrDefault(Function(i) i.Image IsNot Nothing)
            If best IsNot Nothing Then Return best.Image
            Return If(size > 16, If(LargeImage, SmallImage), If(SmallImage, LargeImage))
        End Function
    End Class

    Public Class RibbonButton
        Inherits RibbonIconItem
        ''' <summary>
        ''' The drawing code here ignores this value: items in groups always put the image above the
        ''' text, and items in the strip always put it before the text, whereas the library lays the
        ''' item out by it.
        ''' </summary>
        Public Property TextImageRelation As TextImageRelation

        Public Sub New()
        End Sub

        Public Sub New(text As String, smallImage As Image, largeImage As Image)
            Me.Text = text
            Me.SmallImage = smallImage
            Me.LargeImage = largeImage
        End Sub
    End Class

    Public Class RibbonToggleButton
        Inherits RibbonButton
        Private _pressed As Boolean

        Public Property Pressed As Boolean
            Get
                Return _pressed
            End Get
            Set(value As Boolean)
                _pressed = value
                Repaint(Me)
            End Set
        End Property

        ''' <summary>A click flips Pressed first, so Click handlers read the new state.</summary>
        Friend Overrides Sub PerformClick()
            Pressed = Not Pressed
            MyBase.PerformClick()
        End Sub
    End Class

    Public Class RibbonLabel
        Inherits RibbonItem

        Public Sub New()
        End Sub

        Public Sub New(text As String)
            Me.Text = text
        End Sub
    End Class

    Public Class RibbonSeparator
        Inherits RibbonItem
    End Class

    ''' <summary>An entry of the application menu's right pane made of labels and buttons.</summary>
    Public Class RibbonListItem
        Inherits RibbonItem
        Public ReadOnly Property Items As New RibbonCollection(Of RibbonItem)(Me)
    End Class

    Public Class RibbonApplicationMenu
        Inherits RibbonIconItem
        Public Property AllowExtendedSubmenuHeight As Boolean
        Public Property DropDownWidth As Integer
        Public ReadOnly Property LeftPaneItems As New RibbonCollection(Of RibbonItem)(Me)
        Public ReadOnly Property RightPaneItems As New RibbonCollection(Of RibbonItem)(Me)
        Public ReadOnly Property BottomPaneItems As New RibbonCollection(Of RibbonItem)(Me)
    End Class

    Public Class RibbonConfigToolBar
        Inherits RibbonItem
        Public ReadOnly Property Items As New RibbonCollection(Of RibbonItem)(Me)
    End Class

    Public Class RibbonTopToolBar
        Inherits RibbonItem
    End Class

    Public Class RibbonBottomToolBar
        Inherits RibbonItem
    End Class

    Public Class RibbonQat
        Inherits RibbonItem
        Public Property MenuVisible As Boolean
    End Class

    Public Class RibbonGroup
        Inherits RibbonItem
        Public ReadOnly Property Items As New RibbonCollection(Of RibbonItem)(Me)
    End Class

    Public Class RibbonTab
        Inherits RibbonItem
        Public ReadOnly Property Groups As New RibbonCollection(Of RibbonGroup)(Me)
    End Class

    Public Class RibbonToolTipSettings
        Public Property BackgroundGradient As ToolTipGradient
        Public Property Border As Boolean
        Public Property Shadow As Boolean
    End Class

    ''' <summary>
    ''' The ribbon: a strip with the application menu, the visible tabs and the config toolbar, and
    ''' below it the groups of the selected tab. Minimized shows the strip only; clicking a tab then
    ''' opens the groups until the next click.
    ''' </summary>
    Public Class C1Ribbon
        Inherits Control
        Implements ISupportInitialize
        Private Const StripHeight As Integer = 26, FullHeight As Integer = 118
        Private _minimized, _open As Boolean
        Private _selected As RibbonTab
        Private _menu As RibbonApplicationMenu
        Private _config As RibbonConfigToolBar
        Private ReadOnly _hits As New List(Of KeyValuePair(Of Rectangle, RibbonItem))

        Public Event MinimizedChanged As EventHandler
        Public ReadOnly Property Tabs As New RibbonCollection(Of RibbonTab)(Me)
        ''' <summary>
        ''' ToolTipSettings, MinimumHeight and MinimumWidth are stored but never read; SetBoundsCore
        ''' fixes the height to the strip or full height whatever a caller sets.
        ''' </summary>
        Public ReadOnly Property ToolTipSettings As New RibbonToolTipSettings
        Public Property MinimumHeight As Integer
        Public Property MinimumWidth As Integer
        ''' <summary>
        ''' The quick access, top and bottom toolbar holders are kept but never drawn or hit-tested
        ''' in this stub, unlike the library, which shows the quick access toolbar on the ribbon.
        ''' </summary>
        Public Property QatHolder As RibbonQat
        Public Property TopToolBarHolder As RibbonTopToolBar
        Public Property BottomToolBarHolder As RibbonBottomToolBar

        Public Sub New()
            Dock = DockStyle.Top
            DoubleBuffered = True
            SetStyle(ControlStyles.ResizeRedraw, True)
        End Sub

        Public Property ApplicationMenuHolder As RibbonApplicationMenu
            Get
                Return _menu
            End Get
            Set(value As RibbonApplicationMenu)
                _menu = value
                If value IsNot Nothing Then value.Owner = Me
                Invalidate()
            End Set
        End Property

        Public ReadOnly Property ApplicationMenu As RibbonApplicationMenu
            Get
                Return _menu
            End Get
        End Property

        Public Property ConfigToolBarHolder As RibbonConfigToolBar
            Get
                Return _config
            End Get
            Set(value As RibbonConfigToolBar)
                _config = value
                If value IsNot Nothing Then value.Owner = Me
                Invalidate()
            End Set
        End Property

        Public Property Minimized As Boolean
            Get
                Return _minimized
            End Get
            Set(value As Boolean)
                If value = _minimized Then Return
                _minimized = value
                _open = False
                Height = FullHeight
                RaiseEvent MinimizedChanged(Me, EventArgs.Empty)
            End Set
        End Property

        Private ReadOnly Property ShowGroups As Boolean
            Get
                Return Not _minimized OrElse _open
            End Get
        End Property

        Protected Overrides Sub SetBoundsCore(x As Integer, y As Integer, width As Integer, height As Integer, specified As BoundsSpecified)
            MyBase.SetBoundsCore(x, y, width, If(ShowGroups, FullHeight, StripHeight), specified)
        End Sub

        Private Function SelectedTab() As RibbonTab
            If _selected Is Nothing OrElse Not Tabs.Contains(_selected) OrElse Not _selected.Visible Then
                _selected = Tabs.FirstOrDefault(Function(t) t.Visible)
            End If
            Return _selected
        End Function

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim g = e.Graphics
            _hits.Clear()
            Dim accent = Color.FromArgb(116, 81, 188)
            Using line As New Pen(Color.FromArgb(200, ForeColor))
                g.DrawLine(line, 0, StripHeight - 1, Width, StripHeight - 1)
                If ShowGroups Then g.DrawLine(line, 0, Height - 1, Width, Height - 1)
                Dim x = 0
                If _menu IsNot Nothing AndAlso _menu.Visible Then
                    Dim r As New Rectangle(0, 0, TextWidth(g, _menu.Text) + 24, StripHeight - 1)
                    Using b As New SolidBrush(accent)
                        g.FillRectangle(b, r)
                    End Using
                    TextRenderer.DrawText(g, _menu.Text, Font, r, Color.White)
                    Hit(r, _menu)
                    x = r.Right + 4
                End If
                Dim sel = SelectedTab()
                For Each t In Tabs.Where(Function(tb) tb.Visible)
                    Dim r As New Rectangle(x, 2, TextWidth(g, t.Text) + 20, StripHeight - 3)
                    If t Is sel AndAlso ShowGroups Then g.DrawRectangle(line, r.X, r.Y, r.Width, r.Height + 1)
                    TextRenderer.DrawText(g, t.Text, Font, r, If(t Is sel, accent, ForeColor))
                    Hit(r, t)
                    x = r.Right + 2
                Next
                If _config IsNot Nothing Then
                    Dim right = Width - 4
                    For Each i In _config.Items.Reverse().Where(Function(it) it.Visible)
                        Dim r = DrawItem(g, i, right, 2, StripHeight - 4, False)
                        right = r.Left - 4
                    Next
                End If
                If ShowGroups AndAlso sel IsNot Nothing Then
                    x = 4
                    For Each grp In sel.Groups.Where(Function(gr) gr.Visible)
                        Dim left = x
                        For Each i In grp.Items.Where(Function(it) it.Visible)
                            x = DrawItem(g, i, x, StripHeight + 4, 66, True).Right + 2
                        Next
                        x = Math.Max(x, left + TextWidth(g, grp.Text) + 8)
                        TextRenderer.DrawText(g, grp.Text, Font, New Rectangle(left, Height - 20, x - left, 16), Color.Gray)
                        g.DrawLine(line, x + 2, StripHeight + 4, x + 2, Height - 6)
                        x += 8
                    Next
                End If
            End Using
        End Sub

        ''' <summary>Draws an item with its left edge at x (or its right edge at x when not large) and returns its bounds.</summary>
        Private Function DrawItem(g As Graphics, item As RibbonItem, x As Integer, y As Integer, h As Integer, large As Boolean) As Rectangle
            If TypeOf item Is RibbonSeparator Then
                g.DrawLine(Pens.Silver, x + 2, y, x + 2, y + h)
                Return New Rectangle(x, y, 5, h)
            End If
            Dim icon = TryCast(item, RibbonIconItem)
            Dim img = If(icon Is Nothing, Nothing, icon.GetImage(If(large, 32, 16)))
            Dim tw = TextWidth(g, item.Text)
            Dim r As Rectangle
            If large Then
                r = New Rectangle(x, y, Math.Max(tw + 8, 44), h)
                If img IsNot Nothing Then g.DrawImage(img, New Rectangle(r.X + (r.Width - 32) \ 2, y + 4, 32, 32))
                TextRenderer.DrawText(g, item.Text, Font, New Rectangle(r.X, y + 38, r.Width, h - 38), ForeColor, TextFormatFlags.HorizontalCenter Or TextFormatFlags.WordBreak)
            Else
                Dim w = If(img Is Nothing, 0, 18) + If(tw > 0, tw + 4, 0)
                r = New Rectangle(x - Math.Max(w, 16), y, Math.Max(w, 16), h)
                If img IsNot Nothing Then g.DrawImage(img, New Rectangle(r.X, y + (h - 16) \ 2, 16, 16))
                TextRenderer.DrawText(g, item.Text, Font, New Rectangle(r.Right - tw - 2, y, tw + 2, h), ForeColor, TextFormatFlags.VerticalCenter)
            End If
            Dim tb = TryCast(item, RibbonToggleButton)
            If tb IsNot Nothing AndAlso tb.Pressed Then
                Using b As New SolidBrush(Color.FromArgb(60, 116, 81, 188))
                    g.FillRectangle(b, r)
                End Using
            End If
            Hit(r, item)
            Return r
        End Function

        Private Function TextWidth(g As Graphics, s As String) As Integer
            If String.IsNullOrEmpty(s) Then Return 0
            Return TextRenderer.MeasureText(g, s, Font).Width
        End Function

        Private Sub Hit(r As Rectangle, item As RibbonItem)
            _hits.Add(New KeyValuePair(Of Rectangle, RibbonItem)(r, item))
        End Sub

        Protected Overrides Sub OnMouseClick(e As MouseEventArgs)
            MyBase.OnMouseClick(e)
            Dim item = _hits.Where(Function(h) h.Key.Contains(e.Location)).Select(Function(h) h.Value).LastOrDefault()
            If TypeOf item Is RibbonTab Then
                _open = _minimized AndAlso Not (_open AndAlso item Is _selected)
                _selected = DirectCast(item, RibbonTab)
                Height = FullHeight
                Invalidate()
            ElseIf item Is _menu AndAlso item IsNot Nothing Then
                ShowApplicationMenu(_hits.First(Function(h) h.Value Is _menu).Key)
            ElseIf item IsNot Nothing AndAlso Not TypeOf item Is RibbonSeparator Then
                If _open Then
                    _open = False
                    Height = FullHeight
                End If
                item.PerformClick()
            End If
        End Sub

        ''' <summary>Shows the application menu: left pane, right pane (one entry per list item), bottom pane.</summary>
        Private Sub ShowApplicationMenu(r As Rectangle)
            Dim cms As New ContextMenuStrip
            For Each pane In {_menu.LeftPaneItems, _menu.RightPaneItems, _menu.BottomPaneItems}
                If pane.Count = 0 Then Continue For
                If cms.Items.Count > 0 Then cms.Items.Add(New ToolStripSeparator)
                For Each i In pane.Where(Function(it) it.Visible)
                    If TypeOf i Is RibbonSeparator Then
                        cms.Items.Add(New ToolStripSeparator)
                        Continue For
                    End If
                    Dim parts = If(TypeOf i Is RibbonListItem, DirectCast(i, RibbonListItem).Items.ToList(), New List(Of RibbonItem) From {i})
                    Dim text = String.Join(" ", parts.Select(Function(p) p.Text).Where(Function(s) Not String.IsNullOrEmpty(s)))
                    Dim btn = parts.OfType(Of RibbonIconItem).FirstOrDefault()
                    Dim entry As New ToolStripMenuItem(text, If(btn Is Nothing, Nothing, btn.GetImage(16)))
                    entry.Enabled = btn IsNot Nothing OrElse Not TypeOf i Is RibbonListItem
                    Dim target = i
                    AddHandler entry.Click, Sub() target.PerformClick()
                    cms.Items.Add(entry)
                Next
            Next
            AddHandler cms.Closed, Sub() cms.BeginInvoke(New Action(AddressOf cms.Dispose))
            cms.Show(Me, New Point(r.Left, r.Bottom))
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class
End Namespace
