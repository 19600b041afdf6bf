' Stand-in for the C1 component library: the split container that stacks its panels, on plain WinForms controls. Written from the callers in ProjectNotify.
Imports System.Collections.ObjectModel

Namespace C1.Win.C1SplitContainer
    ''' <summary>
    ''' A panel of a C1SplitContainer. A panel with Text shows it as a header above its controls, with a close
    ''' button at the header's right end that raises CloseButtonClick.
    ''' </summary>
    Public Class C1SplitterPanel
        Inherits Panel
        Private Const HeaderHeight As Integer = 22
        Private _wanted As Integer = -1
        Private WithEvents _close As Button
        Public Event CloseButtonClick As EventHandler
        Friend Shown As Boolean = True
        ''' <summary>
        ''' KeepRelativeSize, MinWidth and SizeRatio are only stored in this stub and no layout
        ''' reads them, unlike C1, where SizeRatio sets a panel's share of the container's size.
        ''' </summary>
        Public Property KeepRelativeSize As Boolean
        Public Property MinHeight As Integer
        Public Property MinWidth As Integer
        Public Property Resizable As Boolean = True
        Public Property SizeRatio As Double

        ''' <summary>The height the container gives the panel while it is not the last visible one.</summary>
        Public Shadows Property Height As Integer
            Get
                Return MyBase.Height
            End Get
            Set(value As Integer)
                _wanted = value
                MyBase.Height = value
                If Parent IsNot Nothing Then Parent.PerformLayout()
            End Set
        End Property

        Friend ReadOnly Property WantedHeight As Integer
            Get
                Return If(_wanted < 0, MyBase.Height, _wanted)
            End Get
        End Property

        Protected Overrides Sub OnTextChanged(e As EventArgs)
            MyBase.OnTextChanged(e)
            If _close IsNot Nothing OrElse String.IsNullOrEmpty(Text) Then Return
            _close = New Button With {.Text = ChrW(&HD7), .FlatStyle = FlatStyle.Flat, .Size = New Size(HeaderHeight - 4, HeaderHeight - 4),
                                      .Location = New Point(Width - HeaderHeight + 2, 2), .Anchor = AnchorStyles.Top Or AnchorStyles.Right}
            _close.FlatAppearance.BorderSize = 0
            Controls.Add(_close)
        End Sub

        Private Sub _close_Click(sender As Object, e As EventArgs) Handles _close.Click
            RaiseEvent CloseButtonClick(Me, EventArgs.Empty)
        End Sub

        Protected Overrides Sub SetVisibleCore(value As Boolean)
            Shown = value
            MyBase.SetVisibleCore(value)
            If Parent IsNot Nothing Then Parent.PerformLayout()
        End Sub

        Public Overrides ReadOnly Property DisplayRectangle As Rectangle
            Get
                Dim r = MyBase.DisplayRectangle
                If Not String.IsNullOrEmpty(Text) Then r = New Rectangle(r.X, r.Y + HeaderHeight, r.Width, Math.Max(0, r.Height - HeaderHeight))
                Return r
            End Get
        End Property

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            If String.IsNullOrEmpty(Text) Then Return
            Dim c = TryCast(Parent, C1SplitContainer)
            Dim fore = If(c Is Nothing OrElse c.HeaderForeColor.IsEmpty, ForeColor, c.HeaderForeColor)
            TextRenderer.DrawText(e.Graphics, Text, Font, New Rectangle(4, 0, Width - 8, HeaderHeight), fore, TextFormatFlags.VerticalCenter)
            Using p As New Pen(If(c Is Nothing OrElse c.FixedLineColor.IsEmpty, Color.Silver, c.FixedLineColor), If(c Is Nothing, 1, Math.Max(1, c.HeaderLineWidth)))
                e.Graphics.DrawLine(p, 0, HeaderHeight - 1, Width, HeaderHeight - 1)
            End Using
        End Sub
    End Class

    Public Class SplitterPanelCollection
        Inherits Collection(Of C1SplitterPanel)
        Private ReadOnly _owner As C1SplitContainer

        Friend Sub New(owner As C1SplitContainer)
            _owner = owner
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As C1SplitterPanel)
            MyBase.InsertItem(index, item)
            _owner.Controls.Add(item)
            _owner.PerformLayout()
        End Sub
    End Class

    ''' <summary>
    ''' Stacks its visible panels top to bottom in the order added: each keeps its Height, the last
    ''' visible one takes the rest. Dragging the bar under a Resizable panel changes its Height.
    ''' </summary>
    Public Class C1SplitContainer
        Inherits Control
        Implements ISupportInitialize
        Private Const Bar As Integer = 4
        Private _drag As C1SplitterPanel
        Public ReadOnly Property Panels As SplitterPanelCollection
        Public Property AutoSizeElement As C1.Framework.AutoSizeElement
        Public Property CollapsingAreaColor As Color
        Public Property CollapsingCueColor As Color
        Public Property FixedLineColor As Color
        Public Property HeaderForeColor As Color
        Public Property HeaderLineWidth As Integer = 1
        Public Property SplitterColor As Color
        Public Property SplitterMovingColor As Color
        Public Property UseParentVisualStyle As Boolean

        Public Sub New()
            Panels = New SplitterPanelCollection(Me)
            SetStyle(ControlStyles.ResizeRedraw, True)
        End Sub

        Private ReadOnly Property Shown As List(Of C1SplitterPanel)
            Get
                Return Panels.Where(Function(p) p.Shown).ToList()
            End Get
        End Property

        ''' <summary>
        ''' Panels always stack top to bottom here, since the stub has no docking, unlike C1, whose
        ''' panels can also be docked left or right to split the container side by side.
        ''' </summary>
        Protected Overrides Sub OnLayout(e As LayoutEventArgs)
            MyBase.OnLayout(e)
            Dim vis = Shown
            Dim y = 0
            For i = 0 To vis.Count - 1
                Dim h = ClientSize.Height - y
                If i < vis.Count - 1 Then
                    Dim restMin = vis.Skip(i + 1).Sum(Function(p) p.MinHeight + Bar)
                    h = Math.Max(vis(i).MinHeight, Math.Min(vis(i).WantedHeight, h - Bar - restMin))
                End If
                vis(i).SetBounds(0, y, ClientSize.Width, Math.Max(0, h))
                y += h + Bar
            Next
            Invalidate()
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Using b As New SolidBrush(If(SplitterColor.IsEmpty, Color.Silver, SplitterColor))
                For Each p In Shown.Take(Math.Max(0, Shown.Count - 1))
                    e.Graphics.FillRectangle(b, 0, p.Bottom + 1, Width, Bar - 2)
                Next
            End Using
        End Sub

        ''' <summary>The resizable panel whose bar is at y, if any.</summary>
        Private Function BarAt(y As Integer) As C1SplitterPanel
            Dim vis = Shown
            Return vis.Take(Math.Max(0, vis.Count - 1)).FirstOrDefault(Function(p) p.Resizable AndAlso y >= p.Bottom AndAlso y < p.Bottom + Bar)
        End Function

        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            _drag = BarAt(e.Y)
        End Sub

        Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            If _drag IsNot Nothing Then
                ' The dragged bar keeps SplitterColor in this stub, because SplitterMovingColor is
                ' never read, unlike C1, which paints the moving splitter in that colour.
                _drag.Height = Math.Max(_drag.MinHeight, e.Y - _drag.Top)
            Else
                Cursor = If(BarAt(e.Y) IsNot Nothing, Cursors.HSplit, Cursors.Default)
            End If
        End Sub

        Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
            MyBase.OnMouseUp(e)
            _drag = Nothing
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class
End Namespace
