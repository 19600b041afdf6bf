Namespace MyDownloader.App

''' <summary>The setup wizard: the basic settings ProjectNotify needs before it loads (mode, server folder, download folder).</summary>
Public Class frmFirstUse
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' DropDownList allows only the three listed modes, which btnOK reads back through
    ''' SelectedItem.
    ''' </summary>
    Friend WithEvents cboMode As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .Width = 300}
    Friend WithEvents txtServer As New TextBox With {.Width = 300}
    Friend WithEvents txtDLLocation As New TextBox With {.Width = 300}
    Friend WithEvents btnOK As New Button With {.Text = "OK"}
    ''' <summary>
    ''' This DialogResult closes the dialog without saving. As CancelButton it also answers Escape.
    ''' </summary>
    Friend WithEvents btnCancel As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel}

    Public Sub New()
        Me.Text = "ProjectNotify Setup Wizard"
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.AutoSize = True
        Me.AutoSizeMode = AutoSizeMode.GrowAndShrink
        ' Enter runs btnOK_Click, which keeps the dialog open when the server folder check fails.
        Me.AcceptButton = btnOK
        Me.CancelButton = btnCancel
        cboMode.Items.AddRange({"Standard", "Client", "Server"})
        Dim layout As New TableLayoutPanel With {.ColumnCount = 2, .AutoSize = True, .Dock = DockStyle.Fill, .Padding = New Padding(8)}
        ' The two columns pair each label with its control row by row; OK and Cancel share the
        ' last row.
        layout.Controls.AddRange({New Label With {.Text = "Mode", .AutoSize = True}, cboMode,
                                  New Label With {.Text = "Server folder", .AutoSize = True}, txtServer,
                                  New Label With {.Text = "Download folder", .AutoSize = True}, txtDLLocation, btnOK, btnCancel})
        Me.Controls.Add(layout)
    End Sub

    Private Sub frmFirstUse_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Client or Server is shown only when AdminTools is on. Mode "Server" with AdminTools
        ' False shows "Standard".
        cboMode.SelectedItem = If(My.Settings.AdminTools And (My.Settings.Mode = "Client" Or My.Settings.Mode = "Server"), My.Settings.Mode, "Standard")
        txtServer.Text = My.Settings.Server
        txtDLLocation.Text = My.Settings.dllocation
    End Sub

    Private Sub cboMode_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboMode.SelectedIndexChanged
        ' Standard mode needs no server folder, so the box is disabled and btnOK skips its empty
        ' check.
        txtServer.Enabled = CStr(cboMode.SelectedItem) <> "Standard"
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        ' Returning without setting DialogResult keeps the dialog open with nothing saved.
        If txtServer.Enabled And txtServer.Text = "" Then
            MsgBox("Please enter the server folder.", MsgBoxStyle.Exclamation, clsVars.appname)
            Exit Sub
        End If
        My.Settings.Mode = CStr(cboMode.SelectedItem)
        ' AdminTools follows the mode, so the rule in frmFirstUse_Load shows the same mode next
        ' time.
        My.Settings.AdminTools = My.Settings.Mode <> "Standard"
        ' Trailing backslashes are trimmed because paths are later built by joining with "\":
        ' "S:\data\" becomes "S:\data".
        My.Settings.Server = txtServer.Text.TrimEnd("\"c)
        ' An empty box keeps the earlier download folder.
        If txtDLLocation.Text <> "" Then My.Settings.dllocation = txtDLLocation.Text.TrimEnd("\"c)
        My.Settings.Save()
        ' Setting DialogResult closes the modal dialog with OK after the settings are saved.
        Me.DialogResult = DialogResult.OK
    End Sub
End Class

End Namespace
