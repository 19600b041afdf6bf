' Stand-in for the C1 component library: the theme controller with the themes "Notify" and "NotifyDark". Written from the callers in ProjectNotify.

Namespace C1.Win.C1Themes
    ''' <summary>
    ''' Gives the controls handed to SetTheme the colours of a registered theme: the controller's
    ''' Theme, or the ApplicationTheme while Theme is not set. Setting Theme recolours them all.
    ''' </summary>
    Public Class C1ThemeController
        Inherits Component
        Implements ISupportInitialize

        ''' <summary>Registered themes: back colour, fore colour, colour of grid headers and node rows.</summary>
        Private Shared ReadOnly Themes As New Dictionary(Of String, Color()) From {
            {"Notify", {Color.White, Color.FromArgb(45, 45, 45), Color.FromArgb(240, 240, 240)}},
            {"NotifyDark", {Color.FromArgb(45, 45, 48), Color.White, Color.FromArgb(62, 62, 66)}}}
        Private ReadOnly _targets As New List(Of Control)
        Private _theme As String

        Public Shared Property ApplicationTheme As String

        Public Property Theme As String
            Get
                Return _theme
            End Get
            Set(value As String)
                If Not String.IsNullOrEmpty(value) AndAlso Not Themes.ContainsKey(value) Then Throw New ArgumentException("Unknown theme: " & value)
                _theme = value
                _targets.ForEach(AddressOf Apply)
            End Set
        End Property

        ''' <summary>Themes the target ("(default)": the controller's theme) now and whenever the theme changes.</summary>
        Public Sub SetTheme(target As Object, themeName As String)
            Dim c = TryCast(target, Control)
            If c Is Nothing Then Return
            If Not _targets.Contains(c) Then _targets.Add(c)
            Apply(c)
        End Sub

        Private Sub Apply(c As Control)
            Dim colors As Color() = Nothing
            If Not Themes.TryGetValue(If(String.IsNullOrEmpty(_theme), If(ApplicationTheme, ""), _theme), colors) Then Return
            c.BackColor = colors(0)
            c.ForeColor = colors(1)
            Dim grid = TryCast(c, C1.Win.C1FlexGrid.C1FlexGrid)
            If grid IsNot Nothing Then
                For Each st In {C1.Win.C1FlexGrid.CellStyleEnum.Fixed, C1.Win.C1FlexGrid.CellStyleEnum.Subtotal0, C1.Win.C1FlexGrid.CellStyleEnum.Subtotal1}
                    grid.Styles(st).BackColor = colors(2)
                Next
            End If
            Dim tiles = TryCast(c, C1.Win.C1Tile.C1TileControl)
            If tiles IsNot Nothing Then tiles.GroupForeColor = colors(1)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class
End Namespace
