' Dialog for entering a server address, a server port and a client port. Default buttons fill each
' box with a fixed value, and another button passes the client port to an external program. One
' panel is painted with a dark vertical gradient.
Namespace ProjectNotify
Public Class frmServer

    Public Sub New()
        MyBase.New
        InitializeComponent()
        ' Theme and footer colour are set after InitializeComponent so that the designer-created
        ' controls already exist.
        C1ThemeController1.Theme = myTheme
        SplitContainer1.Panel2.BackColor = myFooterColor
    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click

    End Sub

    ''' <summary>
    ''' The dialog stays open; only Save closes it with OK.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim clientPort As Integer
        ' The text is trimmed before parsing, so " 8731 " launches with 8731, while "87a1" returns
        ' without launching anything.
        If Not Integer.TryParse(txtClientPort.Text.Trim(), clientPort) Then
            Return
        End If
        Using myProcess As New Process()
            myProcess.StartInfo.FileName = "PortConfig.exe"
            myProcess.StartInfo.Arguments = clientPort.ToString()
            myProcess.Start()
            ' WaitForExit blocks the form's thread until the external program exits.
            myProcess.WaitForExit()
        End Using
    End Sub

    Private Sub frmServer_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        txtAddress.Select()

    End Sub

    Private Sub SplitContainer2_Panel1_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles SplitContainer2.Panel1.Paint
        Using brush = PaintBG(SplitContainer2.Panel1.Height)
            ' The rectangle is the form's client area, which the panel clips to its own bounds.
            e.Graphics.FillRectangle(brush, Me.ClientRectangle)
        End Using
    End Sub

    ''' <summary>
    ''' The gradient runs from a lighter grey at y 0 down to a darker grey at myheight, and the
    ''' caller must dispose the returned brush.
    ''' </summary>
    Public Shared Function PaintBG(myheight As Integer) As System.Drawing.Drawing2D.LinearGradientBrush
        Return New System.Drawing.Drawing2D.LinearGradientBrush(New Point(0, 0), New Point(0, myheight), Color.FromArgb(255, 57, 57, 57), Color.FromArgb(255, 30, 30, 30))
    End Function

    Private Sub btnDefaultIP_Click(sender As Object, e As EventArgs) Handles btnDefaultIP.Click
        txtAddress.Text = "127.0.0.1"
    End Sub

    Private Sub btnDefaultSvrPort_Click(sender As Object, e As EventArgs) Handles btnDefaultSvrPort.Click
        txtSvrPort.Text = "8730"
    End Sub

    Private Sub btnDefaultClientPort_Click(sender As Object, e As EventArgs) Handles btnDefaultClientPort.Click
        txtClientPort.Text = "8731"
    End Sub

    Private Sub frmServer_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Label5.Dispose()
        Label6.Dispose()
    End Sub

End Class
End Namespace
