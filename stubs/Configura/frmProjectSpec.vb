' Stand-in for Configura.Lib.UI.frmProjectSpec: chooses the data path that PMPointer.GetDataPath returns; OK saves it.
Namespace Configura.Lib.UI
    Public Class frmProjectSpec
        Inherits Form
        Private ReadOnly txtPath As New TextBox With {.Location = New Point(12, 14), .Width = 330, .Text = PMPointer.GetDataPath()}
        Private WithEvents btnBrowse As New Button With {.Text = "...", .Location = New Point(348, 12), .Width = 30}
        Private WithEvents btnOK As New Button With {.Text = "OK", .Location = New Point(218, 48), .Width = 78}
        Private ReadOnly btnCancel As New Button With {.Text = "Cancel", .Location = New Point(300, 48), .Width = 78, .DialogResult = DialogResult.Cancel}

        Public Sub New()
            FormBorderStyle = FormBorderStyle.FixedDialog
            StartPosition = FormStartPosition.CenterParent
            ClientSize = New Size(390, 84)
            AcceptButton = btnOK
            CancelButton = btnCancel
            Controls.AddRange(New Control() {txtPath, btnBrowse, btnOK, btnCancel})
        End Sub

        Private Sub btnBrowse_Click(sender As Object, e As EventArgs) Handles btnBrowse.Click
            Using dlg As New FolderBrowserDialog With {.SelectedPath = txtPath.Text}
                If dlg.ShowDialog(Me) = DialogResult.OK Then txtPath.Text = dlg.SelectedPath
            End Using
        End Sub

        Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
            PMPointer.SetDataPath(txtPath.Text)
            DialogResult = DialogResult.OK
        End Sub
    End Class
End Namespace
