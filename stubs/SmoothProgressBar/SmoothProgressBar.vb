' Stand-in for the SmoothProgressBar control: a UserControl that fills the part Value of Minimum..Maximum with ProgressBarColor.
Namespace SmoothProgressBar
    Public Class SmoothProgressBar
        Inherits UserControl
        Private _min As Integer = 0
        Private _max As Integer = 100
        Private _value As Integer = 0
        Private _color As Color = Color.Green

        Public Sub New()
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
        End Sub

        Public Property Minimum As Integer
            Get
                Return _min
            End Get
            Set(value As Integer)
                _min = value
                Invalidate()
            End Set
        End Property

        Public Property Maximum As Integer
            Get
                Return _max
            End Get
            Set(value As Integer)
                _max = value
                Invalidate()
            End Set
        End Property

        Public Property Value As Integer
            Get
                Return _value
            End Get
            Set(value As Integer)
                _value = Math.Max(_min, Math.Min(_max, value))
                Invalidate()
            End Set
        End Property

        Public Property ProgressBarColor As Color
            Get
                Return _color
            End Get
            Set(value As Color)
                _color = value
                Invalidate()
            End Set
        End Property

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            If _max > _min Then
                Dim width As Integer = CInt(ClientSize.Width * (_value - _min) / (_max - _min))
                Using brush As New SolidBrush(_color)
                    e.Graphics.FillRectangle(brush, 0, 0, width, ClientSize.Height)
                End Using
            End If
        End Sub
    End Class
End Namespace
