Imports MyDownloader.Core.Extensions

Namespace MyDownloader.App

''' <summary>The download manager window: the download list and the speed limit. Closing it only hides it.</summary>
Public Class MainForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents downloadList1 As New DownloadList With {.Dock = DockStyle.Fill}
    Public ReadOnly speedLimit As New SpeedLimitExtension()

    Public Sub New()
        Me.Text = "Download Manager"
        Me.ClientSize = New Size(640, 300)
        Me.Controls.Add(downloadList1)
    End Sub

    Private Sub MainForm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True
            Me.Hide()
        End If
    End Sub
End Class

End Namespace
