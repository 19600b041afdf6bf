Namespace MyDownloader.App

''' <summary>
''' Client/Server Settings: the settings clsVars.GetMode reads (AdminTools, Mode, autoinstall) and
''' the server folder. OK saves them; the next load uses the new mode.
''' </summary>
Public Class frmAdmin

    Private Sub frmAdmin_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        chkAdminTools.Checked = My.Settings.AdminTools
        cboMode.SelectedItem = If(My.Settings.Mode = "Server", "Server", "Client")
        txtServer.Text = My.Settings.Server
        chkAutoInstall.Checked = My.Settings.autoinstall
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        My.Settings.AdminTools = chkAdminTools.Checked
        My.Settings.Mode = CStr(cboMode.SelectedItem)
        My.Settings.Server = txtServer.Text
        My.Settings.autoinstall = chkAutoInstall.Checked
        My.Settings.Save()
    End Sub
End Class

End Namespace
