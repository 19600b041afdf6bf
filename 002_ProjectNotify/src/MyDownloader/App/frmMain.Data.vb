Namespace MyDownloader.App
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    Private loadraised As Boolean

    ''' <summary>
    ''' Mono raises Load again when Show is called while Load runs (startpn does so after the setup
    ''' wizard); Windows Forms raises it once, so a second one is dropped.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        If loadraised Then Exit Sub
        loadraised = True
        MyBase.OnLoad(e)
    End Sub

    ''' <summary>True while downloading: Pause and Cancel replace Update and the grids are locked.</summary>
    Public Sub dlbuttons(ByVal downloading As Boolean)
        btnUpdate.Visible = Not downloading
        btnPause.Visible = downloading
        btnPause.Text = "Pause"
        btnPause.Enabled = downloading
        btnCancel.Visible = downloading
        btnCancel.Enabled = downloading
        lblProgress.Visible = downloading
        MFGGrid.ReadOnly = downloading
        SWGrid.ReadOnly = downloading
    End Sub

    Public Sub Loading_Create()
        For Each pic As PictureBox In {PictureBox1, PictureBox2}
            pic.Left = (pic.Parent.ClientSize.Width - pic.Width) \ 2
            pic.Top = (pic.Parent.ClientSize.Height - pic.Height) \ 2
            pic.Visible = True
            pic.BringToFront()
        Next
    End Sub

    Public Sub Loading_Remove()
        PictureBox1.Visible = False
        PictureBox2.Visible = False
    End Sub

    ''' <summary>The installed date of a manufacturer code: [code] Date= of PSCatalogsInstalled.ini or PSSymbolsInstalled.ini.</summary>
    Public Function GetInstalledDate(ByVal mfgcode As String, ByVal inipath As String) As String
        Return ReadINI(inipath, mfgcode, "Date", "")
    End Function

    Public Function CompareDates(ByVal installed As String, ByVal latest As String, ByVal name As String, ByVal category As String) As String
        Dim status As String
        If installed = "" Then
            status = "Not Installed"
        ElseIf latest = "" Or latest = "NA" Then
            status = "Legacy"
        ElseIf IsDate(installed) And IsDate(latest) Then
            status = If(CDate(installed) < CDate(latest), "UPDATE REQUIRED", "Currently Updated")
        Else
            status = If(installed <> latest, "UPDATE REQUIRED", "Currently Updated")
        End If
        WriteLog(String.Format("{0} {1}: installed {2}, new {3}: {4}", name, category, installed, latest, status))
        Return status
    End Function

    ''' <summary>Adds a Legacy row for each manufacturer installed in the INI file that the server no longer lists.</summary>
    Public Sub DiscontinuedMFG(ByVal inipath As String, ByVal table As DataTable, ByVal category As String)
        For Each block As List(Of String) In ReadINIBlocks(inipath).Skip(1)
            Dim mfgcode As String = INISection(block)
            If table.Select(String.Format("mfg = '{0}' AND Category = '{1}'", mfgcode.Replace("'", "''"), category)).Length > 0 Then Continue For
            Dim installed As String = INIValue(block, "Date", "")
            Dim name As String = INIValue(block, "Name", mfgcode)
            table.Rows.Add(False, name.ToUpper, category, installed, "", CompareDates(installed, "", name, category), "", "", "", "", "", "", "", "", "", "", mfgcode, "")
        Next
    End Sub

    ''' <summary>Shows only the rows the five View > Show settings allow.</summary>
    Public Sub filterview(ByVal table As DataTable)
        Dim filters As New List(Of String)
        If Not My.Settings.showcats Then filters.Add("Category <> 'Catalogs'")
        If Not My.Settings.showsyms Then filters.Add("Category <> 'Symbols'")
        If Not My.Settings.showcurrent Then filters.Add("Status <> 'Currently Updated'")
        If Not My.Settings.shownotinst Then filters.Add("Status <> 'Not Installed'")
        If Not My.Settings.showlegacy Then filters.Add("Status <> 'Legacy'")
        table.DefaultView.RowFilter = String.Join(" AND ", filters)
    End Sub

    Public Sub UpdateTabText()
        DataTab.Text = String.Format("Manufacturer Data ({0})", maintable.Select("Status = 'UPDATE REQUIRED'").Length)
        SWTab.Text = String.Format("Software ({0})", swmaintable.Select("Status = 'UPDATE REQUIRED'").Length)
    End Sub

    Public Sub SetTitleBars()
        Dim mode As String = "Standard"
        If ClientMode Then mode = "Client"
        If SvrMode Or StdSvrMode Then mode = "Server"
        If NetMode Then mode = "Network"
        Me.Text = String.Format("{0} - {1} Mode", appname, mode)
        If isBeta Or isBetaLocal Then Me.Text &= " (Beta)"
        MainForm.Text = Me.Text & " - Download Manager"
    End Sub

    ''' <summary>Shows the update popup when data or software needs updating.</summary>
    Public Sub notification()
        Dim updates As Integer = maintable.Select("Status = 'UPDATE REQUIRED'").Length + swmaintable.Select("Status = 'UPDATE REQUIRED'").Length
        If updates > 0 Then
            frmPopup.lblMessage.Text = String.Format("{0} update(s) available.", updates)
            frmPopup.Show()
        End If
    End Sub

End Class
End Namespace
