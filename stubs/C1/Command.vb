' Stand-in for the C1 component library: the docking tab and its pages on plain WinForms controls. Written from the callers in ProjectNotify.

Namespace C1.Win.C1Command
    Public Enum TabSizeModeEnum
        Normal
        Fit
        FillToEnd
    End Enum

    Public Enum TabStyleEnum
        [Default]
        Office2003
    End Enum

    Public Enum TabTextDirectionEnum
        Horizontal
        Vertical
    End Enum

    ''' <summary>A page of a C1DockingTab; TabVisible = False leaves its tab out.</summary>
    Public Class C1DockingTabPage
        Inherits Panel
        Private _tabVisible As Boolean = True
        Public Property CaptionText As String

        Public Property TabVisible As Boolean
            Get
                Return _tabVisible
            End Get
            Set(value As Boolean)
                _tabVisible = value
                If Parent IsNot Nothing Then Parent.Invalidate()
            End Set
        End Property

        Protected Overrides Sub OnTextChanged(e As EventArgs)
            MyBase.OnTextChanged(e)
            If Parent IsNot Nothing Then Parent.Invalidate()
        End Sub
    End Class

    ''' <summary>
    ''' Pages (its C1DockingTabPage children, in the order added) with a strip of tabs at the top or
    ''' bottom. Only the selected page is shown; clicking a tab or setting SelectedTab selects it and
    ''' raises SelectedTabChanged.
    ''' </summary>
    Public Class C1DockingTab
        Inherits Control
        Implements ISupportInitialize
        Private Const StripHeight As Integer = 24
        Private _selected As C1DockingTabPage

        Public Event SelectedTabChanged As EventHandler
        ''' <summary>
        ''' Of Alignment, only Bottom changes the layout, by putting the tab strip below the pages;
        ''' any other value puts it on top. HotTrack through TextDirection are kept here without
        ''' effect, whereas C1DockingTab uses them to draw its tabs.
        ''' </summary>
        Public Property Alignment As TabAlignment
        Public Property BorderStyle As BorderStyle
        Public Property HotTrack As Boolean
        Public Property TabsCanFocus As Boolean
        Public Property TabSizeMode As TabSizeModeEnum
        Public Property TabsShowFocusCues As Boolean
        Public Property TabsSpacing As Integer
        Public Property TabStyle As TabStyleEnum
        Public Property TabTextAlignment As StringAlignment
        Public Property TextDirection As TabTextDirectionEnum

        Public Sub New()
            DoubleBuffered = True
            SetStyle(ControlStyles.ResizeRedraw, True)
        End Sub

        Private ReadOnly Property Pages As List(Of C1DockingTabPage)
            Get
                Return Controls.OfType(Of C1DockingTabPage)().ToList()
            End Get
        End Property

        Public Property SelectedTab As C1DockingTabPage
            Get
                Return _selected
            End Get
            Set(value As C1DockingTabPage)
                If value Is _selected Then Return
                _selected = value
                For Each p In Pages
                    p.Visible = p Is value
                Next
                PerformLayout()
                Invalidate()
                RaiseEvent SelectedTabChanged(Me, EventArgs.Empty)
            End Set
        End Property

        ''' <summary>
        ''' Read-only in this stub, unlike C1DockingTab, where SelectedIndex can also be set to
        ''' select a page.
        ''' </summary>
        Public ReadOnly Property SelectedIndex As Integer
            Get
                Return Pages.IndexOf(_selected)
            End Get
        End Property

        Protected Overrides Sub OnControlAdded(e As ControlEventArgs)
            MyBase.OnControlAdded(e)
            If Not TypeOf e.Control Is C1DockingTabPage Then Return
            ' The first page added becomes the selected one without a SelectedTabChanged.
            If _selected Is Nothing Then
                _selected = DirectCast(e.Control, C1DockingTabPage)
            Else
                e.Control.Visible = False
            End If
        End Sub

        Protected Overrides Sub OnLayout(e As LayoutEventArgs)
            MyBase.OnLayout(e)
            Dim y = If(Alignment = TabAlignment.Bottom, 0, StripHeight)
            For Each p In Pages
                p.SetBounds(0, y, ClientSize.Width, Math.Max(0, ClientSize.Height - StripHeight))
            Next
        End Sub

        ''' <summary>The tab rectangles of the pages whose tab is visible.</summary>
        Private Function Tabs(g As Graphics) As List(Of KeyValuePair(Of Rectangle, C1DockingTabPage))
            Dim result As New List(Of KeyValuePair(Of Rectangle, C1DockingTabPage))
            Dim y = If(Alignment = TabAlignment.Bottom, ClientSize.Height - StripHeight, 0)
            Dim x = 2
            For Each p In Pages.Where(Function(pg) pg.TabVisible)
                Dim w = TextRenderer.MeasureText(g, p.Text, Font).Width + 20
                result.Add(New KeyValuePair(Of Rectangle, C1DockingTabPage)(New Rectangle(x, y, w, StripHeight - 1), p))
                x += w + TabsSpacing
            Next
            Return result
        End Function

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            For Each kv In Tabs(e.Graphics)
                Dim sel = kv.Value Is _selected
                Using b As New SolidBrush(If(sel, Color.FromArgb(116, 81, 188), BackColor))
                    e.Graphics.FillRectangle(b, kv.Key)
                End Using
                e.Graphics.DrawRectangle(Pens.Silver, kv.Key)
                TextRenderer.DrawText(e.Graphics, kv.Value.Text, Font, kv.Key, If(sel, Color.White, ForeColor))
            Next
            If BorderStyle <> BorderStyle.None Then ControlPaint.DrawBorder(e.Graphics, ClientRectangle, Color.Silver, ButtonBorderStyle.Solid)
        End Sub

        Protected Overrides Sub OnMouseClick(e As MouseEventArgs)
            MyBase.OnMouseClick(e)
            Using g = CreateGraphics()
                For Each kv In Tabs(g)
                    If kv.Key.Contains(e.Location) Then SelectedTab = kv.Value
                Next
            End Using
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class
End Namespace
