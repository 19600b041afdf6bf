Namespace MyDownloader.App
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    Private Sub mnuShow_Click(sender As Object, e As EventArgs) Handles mnuShowNotInstalled.Click, mnuShowCurrent.Click, mnuShowCats.Click, mnuShowSyms.Click, mnuShowLegacy.Click
        ' Shared by all five menu items: each click saves all five checked states, then filterview
        ' applies them to the grid.
        My.Settings.shownotinst = mnuShowNotInstalled.Checked
        My.Settings.showcurrent = mnuShowCurrent.Checked
        My.Settings.showcats = mnuShowCats.Checked
        My.Settings.showsyms = mnuShowSyms.Checked
        My.Settings.showlegacy = mnuShowLegacy.Checked
        My.Settings.Save()
        filterview(maintable)
    End Sub

    Private Sub mnuSortCats_Click(sender As Object, e As EventArgs) Handles mnuSortCats.Click, mnuSortSyms.Click
        ' The sender picks which installed list is sorted, Symbols for mnuSortSyms and Catalogs
        ' otherwise.
        clsDataTools.SortINI(clsDataTools.InstalledINI(If(sender Is mnuSortSyms, "Symbols", "Catalogs")))
        ' The message is built from the item text. For example, "Sort Catalogs" gives "Catalogs
        ' sorted."
        MsgBox(CType(sender, ToolStripItem).Text.Replace("Sort ", "") & " sorted.", MsgBoxStyle.Information, appname)
    End Sub

    Private Sub ExportCatalogListToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExportCatalogListToolStripMenuItem.Click, ExportSymbolsCatalogListToolStripMenuItem.Click
        Dim syms As Boolean = sender Is ExportSymbolsCatalogListToolStripMenuItem
        Dim sfd As New SaveFileDialog With {.Filter = "csv files (*.csv)|*.csv|All files (*.*)|*.*", .Title = "Save CSV File", .FileName = If(syms, "ProjectSymbols Catalogs.csv", "ProjectSpec Catalogs.csv")}
        If sfd.ShowDialog = DialogResult.OK Then
            ' The CSV is built from the grid of the installed Symbols or Catalogs list, depending
            ' on which item was clicked.
            clsFile.subExportDGVToCSV(sfd.FileName, clsDataTools.INIGrid(clsDataTools.InstalledINI(If(syms, "Symbols", "Catalogs"))), False, ",")
        End If
    End Sub

    Private Sub mnuRemoveMfg_Click(sender As Object, e As EventArgs) Handles mnuRemoveMfg.Click, cmsRemoveMfgs.Click
        MFGGrid.EndEdit()
        ' Pending grid edits are committed first, so ticks just made are already in maintable when
        ' it is queried.
        BindingContext(maintable).EndCurrentEdit()
        ' Only ticked rows that are installed are candidates.
        Dim rows() As DataRow = maintable.Select("Checkbox = True AND Status <> 'Not Installed'")
        ' With no matching rows, AndAlso skips the prompt and nothing is removed.
        If rows.Length > 0 AndAlso MsgBox(String.Format("Remove the {0} selected manufacturer(s) from ProjectSpec?", rows.Length), MsgBoxStyle.YesNo Or MsgBoxStyle.Question, appname) = MsgBoxResult.Yes Then
            clsDataTools.RemoveMfgs(rows)
            ' Reloads so the grid shows the new installed state.
            Dataload()
        End If
    End Sub

    Private Sub SendErrorLogToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SendErrorLogToolStripMenuItem.Click
        Dim frm As New ErrorReporting.ErrorReportForm
        frm.ShowForm("Send Log Files", logPath, "0", appname)
    End Sub

    ''' <summary>File > Logout (hidden, as this program has no sign-in): hides the Logout items again.</summary>
    Public Sub logout()
        WriteLog("Logout")
        mnuLogout.Visible = False
        cmsLogout.Visible = False
    End Sub

End Class
End Namespace
