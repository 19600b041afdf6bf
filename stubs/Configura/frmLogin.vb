' Stand-in for Configura.Lib.Credentials.UI: the sign-in form (a plain stand-in: the caller handles its buttons) and the default user picture.
Namespace Configura.Lib.Credentials.UI
    Public Class frmLogin
        Inherits Form
        Public WithEvents btnSignin As New Button With {.Text = "Sign In", .Location = New Point(150, 110), .Width = 80}
        Public WithEvents btnCancel As New Button With {.Text = "Cancel", .Location = New Point(236, 110), .Width = 80}
        Public txtUN As New TextBox With {.Location = New Point(100, 16), .Width = 216}
        Public txtPW As New TextBox With {.Location = New Point(100, 46), .Width = 216, .UseSystemPasswordChar = True}
        Private ReadOnly lblStatus As New Label With {.Location = New Point(12, 80), .Width = 304}

        Public Sub New()
            Text = "Sign In"
            FormBorderStyle = FormBorderStyle.FixedDialog
            StartPosition = FormStartPosition.CenterScreen
            ClientSize = New Size(330, 146)
            AcceptButton = btnSignin
            Controls.AddRange(New Control() {
                New Label With {.Text = "User name", .Location = New Point(12, 19), .AutoSize = True},
                New Label With {.Text = "Password", .Location = New Point(12, 49), .AutoSize = True},
                txtUN, txtPW, lblStatus, btnSignin, btnCancel})
        End Sub

        Public Sub SetBusy(busy As Boolean)
            txtUN.Enabled = Not busy
            txtPW.Enabled = Not busy
            btnSignin.Enabled = Not busy
            UseWaitCursor = busy
        End Sub

        Public Sub SetStatus(status As String)
            lblStatus.Text = status
        End Sub
    End Class

    Public NotInheritable Class Images
        ''' <summary>A grey head and shoulders on a light background.</summary>
        Public Shared ReadOnly Property NoUser As Image
            Get
                Dim bmp As New Bitmap(64, 64)
                Using g As Graphics = Graphics.FromImage(bmp)
                    g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
                    g.Clear(Color.Gainsboro)
                    g.FillEllipse(Brushes.Gray, 20, 10, 24, 24)
                    g.FillEllipse(Brushes.Gray, 8, 38, 48, 44)
                End Using
                Return bmp
            End Get
        End Property
    End Class
End Namespace
