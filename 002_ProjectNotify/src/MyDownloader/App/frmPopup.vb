Namespace MyDownloader.App

''' <summary>The update popup above the tray: tells how many updates wait; Open shows the main window.</summary>
Public Class frmPopup
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The label is added to the form before the button, so the bottom-docked button is laid out
    ''' first and the Fill label takes whatever space is left above it.
    ''' </summary>
    Friend WithEvents lblMessage As New Label With {.Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleCenter, .Text = "Updates are available."}
    Friend WithEvents btnOpen As New Button With {.Text = "Open", .Dock = DockStyle.Bottom}

    Public Sub New()
        Me.Text = "ProjectNotify"
        Me.FormBorderStyle = FormBorderStyle.FixedToolWindow
        Me.ShowInTaskbar = False
        Me.TopMost = True
        ' Manual placement keeps the Left and Top set in the Load handler instead of letting
        ' Windows choose a position.
        Me.StartPosition = FormStartPosition.Manual
        Me.ClientSize = New Size(260, 110)
        Me.Controls.Add(lblMessage)
        Me.Controls.Add(btnOpen)
    End Sub

    Private Sub frmPopup_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Load sets the bottom-right corner against the working area, which excludes the taskbar.
        ' For example, a working area ending at 1920 by 1040 and a 276 by 140 outer form give Left
        ' 1644 and Top 900.
        Me.Left = Screen.PrimaryScreen.WorkingArea.Right - Me.Width
        Me.Top = Screen.PrimaryScreen.WorkingArea.Bottom - Me.Height
    End Sub

    Private Sub btnOpen_Click(sender As Object, e As EventArgs) Handles btnOpen.Click
        ' The window is restored from minimized before it is shown, so it does not appear only as
        ' a taskbar entry.
        frmMain.WindowState = FormWindowState.Normal
        frmMain.ShowInTaskbar = True
        frmMain.Show()
        frmMain.BringToFront()
        ' Only the popup closes; the main window stays open and in front.
        Me.Close()
    End Sub
End Class

End Namespace
