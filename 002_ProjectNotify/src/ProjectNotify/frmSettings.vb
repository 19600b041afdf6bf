' Runs a settings dialog that paints a dark gradient background behind the top panel and keeps the
' speed-limit and proxy inputs usable only while their checkboxes are ticked. It keeps a
' pipe-joined list of exception IDs in a public field, passes it to a child dialog and rebuilds it
' from that dialog's table when the user confirms with OK.
Imports C1.Win.C1Command
Imports C1.Win.C1Input
Imports Squirrel
Imports System.Drawing.Drawing2D

Namespace ProjectNotify
Public Class frmSettings
    ''' <summary>
    ''' Holds exception IDs joined by "|", read and written around the exceptions dialog; for
    ''' example, IDs 3 and 7 give "3|7".
    ''' </summary>
    Public ent_exceptions As String
    Public Sub New()
        ' The Me.InitializeComponent call is required for Windows Forms designer support.
        Me.InitializeComponent()
        Me.C1ThemeController1.Theme = myTheme
        SplitContainer2.Panel2.BackColor = myFooterColor
    End Sub
    Private Sub SplitContainer1_Panel1_Paint(sender As System.Object, e As System.Windows.Forms.PaintEventArgs) Handles SplitContainer1.Panel1.Paint

        ' The brush is disposed after each paint; the fill covers the form's client area but only
        ' the panel's area is drawn.
        Using brush = PaintBG(SplitContainer1.Panel1.Height)
            e.Graphics.FillRectangle(brush, MyBase.ClientRectangle)
        End Using
    End Sub

    ''' <summary>
    ''' Builds a vertical gradient from a lighter to a darker grey over myheight pixels; the caller
    ''' owns and must dispose the brush.
    ''' </summary>
    Public Shared Function PaintBG(myheight As Integer) As LinearGradientBrush
        Return New LinearGradientBrush(New Point(0, 0), New Point(0, myheight), Color.FromArgb(255, 57, 57, 57), Color.FromArgb(255, 30, 30, 30))
    End Function

    Private Sub frmSettings_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Select()
        ' These checks only enable controls, so an unticked box leaves its inputs in their
        ' designer state.
        If EnableSpeedLimit.Checked = True Then
            C1NumericEdit2.Enabled = True
        End If
        If ManualProxyConfig.Checked = True Then
            HttpProxy.Enabled = True
            ProxyPort.Enabled = True
            ProxyUsername.Enabled = True
            ProxyPassword.Enabled = True

        End If

    End Sub

    Private Sub EnableSpeedLimit_CheckedChanged(sender As Object, e As EventArgs) Handles EnableSpeedLimit.CheckedChanged
        If EnableSpeedLimit.Checked = True Then
            C1NumericEdit2.Enabled = True
        Else
            C1NumericEdit2.Enabled = False
        End If

    End Sub

    Private Sub ManualProxyConfig_CheckedChanged(sender As Object, e As EventArgs) Handles ManualProxyConfig.CheckedChanged
        If ManualProxyConfig.Checked = True Then
            HttpProxy.Enabled = True
            ProxyPort.Enabled = True
            ProxyUsername.Enabled = True
            ProxyPassword.Enabled = True
        Else
            HttpProxy.Enabled = False
            ProxyPort.Enabled = False
            ProxyUsername.Enabled = False
            ProxyPassword.Enabled = False
        End If
    End Sub

    Private Sub btnExceptions_Click(sender As Object, e As EventArgs) Handles btnExceptions.Click
        Using frmExceptions As New frmEnterpriseExceptions
            frmExceptions.ent_exceptions = ent_exceptions
            If frmExceptions.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                ' If the dialog is cancelled, ent_exceptions keeps its old value.
                Dim ent As String = ""

                For Each dr As DataRow In frmExceptions.ent_except.Rows
                    ent += dr("ID").ToString() & "|"
                Next

                ' Every ID gets a trailing "|", so "3|7|" becomes "3|7"; an empty table gives "".
                ent_exceptions = ent.TrimEnd("|"c)
            End If
        End Using
    End Sub

    Private Sub frmSettings_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Label5.Dispose()
        Label6.Dispose()
    End Sub

    Private Sub C1NumericEdit2_TextChanged(sender As Object, e As EventArgs) Handles C1NumericEdit2.TextChanged
        ' Only the first character is checked, so "-5" is reset to 0, while empty text is skipped.
        If C1NumericEdit2.Text.Length > 0 AndAlso C1NumericEdit2.Text(0) = "-"c Then
            C1NumericEdit2.Text = "0"
            C1NumericEdit2.Value = 0
        End If
    End Sub

    Private Sub C1NumericEdit1_TextChanged(sender As Object, e As EventArgs) Handles C1NumericEdit1.TextChanged
        If C1NumericEdit1.Text.Length > 0 AndAlso C1NumericEdit1.Text(0) = "-"c Then
            C1NumericEdit1.Text = "0"
            C1NumericEdit1.Value = 0
        End If
    End Sub
End Class
End Namespace
