Imports PNDLLog
Imports System.Net.Security
Imports System.Security.Cryptography.X509Certificates
Imports MyDownloader.Core
Imports MyDownloader.Core.Logging
Imports MyDownloader.Core.Extensions
Imports System.ServiceModel

Namespace MyDownloader.App
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Queues each server-relative path for download into the download folder, or the server folder
    ''' in SvrMode. totaldls counts every entry, queued or skipped. The function returns True on
    ''' every path that does not throw.
    ''' </summary>
    Public Function DLFiles(ByVal files As ArrayList) As Boolean
        Dim dlloc As String
        totaldls = 0

        dlloc = My.Settings.dllocation
        If clsVars.SvrMode Then
            dlloc = My.Settings.Server
        End If

        clsFile.CreateFolder(dlloc)

        CreateLastDL(files)

        For i As Integer = 0 To files.Count - 1
            Dim ddlf As String = files.Item(i).ToString
            ' Leading slashes are trimmed so the join has one slash: serverurl "X" and
            ' "/cat/A.msi" give "X/cat/A.msi".
            Dim downloadSrc As ResourceLocation = ResourceLocation.FromURL(String.Format("{0}/{1}", clsVars.serverurl, ddlf.TrimStart("/"c)))
            downloadSrc.BindProtocolProviderType()
            Dim mirrors() As ResourceLocation = {ResourceLocation.FromURL(String.Format("{0}/{1}", clsVars.serverurl, ddlf.TrimStart("/"c)))}
            ' Only the file name is kept, so server subfolders are flattened and two paths ending
            ' in the same name share one target.
            Dim target As String = String.Format("{0}\{1}", dlloc, System.IO.Path.GetFileName(ddlf))

            ' Empty, "NA" and "downloads" entries are not queued, but they still count toward
            ' totaldls below.
            If ddlf <> "" And ddlf <> "NA" And ddlf <> "downloads" Then
                DownloadManager.Instance.Add(downloadSrc, mirrors, target, 4, False)
            End If

            totaldls += 1
        Next

        Return True
    End Function

    ''' <summary>
    ''' Standard, standard-server and network modes queue the ticked rows' links with the server
    ''' URL. Server mode queues them through DLFiles, and the scheduler then runs the downloads.
    ''' Client mode copies the MSI files from the server folder and installs each one in turn.
    ''' </summary>
    Public Sub StartDLs()
        ' The daily data cap is checked only in these modes. When it is reached, the method
        ' returns before the buttons change.
        If clsVars.StdMode Or clsVars.StdSvrMode Or clsVars.SvrMode Then
            Dim dlLog As New PNDLLog.Log
            If dlLog.DataCap() Then
                Dim capMessage As String = "You have exceeded the amount of data for the day. Please try later."
                clsCommon.WriteLog(capMessage)
                MsgBox(capMessage)
                Exit Sub
            End If
        End If

        dlbuttons(True)
        totaldls = 0

        Try
            lblProgress.Text = "Done: 0%"
            lblProgress.Refresh()

            If clsVars.StdMode Or clsVars.StdSvrMode Or clsVars.NetMode Then
                Dim ddlf As String = ""
                instlist.Clear()

                For dg As Integer = 0 To MFGGrid.RowCount - 1
                    Dim selected As Boolean = CBool(MFGGrid.Rows(dg).Cells("Checkbox").Value)
                    Dim cstatus As String = CStr(MFGGrid.Rows(dg).Cells("Status").Value)
                    Dim dlfname As String = CStr(MFGGrid.Rows(dg).Cells("New").Value)

                    If selected Then
                        ' Legacy rows are never downloaded, even when ticked.
                        If cstatus = "Legacy" Then
                            selected = False
                        Else
                            ' Each of the ten link columns that is neither empty nor "NA" adds
                            ' "serverurl+link;New". For example, serverurl "X", link
                            ' "/catalogs/A_Catalogs.msi" and New "N" give
                            ' "X/catalogs/A_Catalogs.msi;N".
                            For Each cname As String In {"dllink", "dllink2", "dllink3", "dllink4", "dllink5", "dllink6", "dllink7", "dllink8", "dllink9", "dllink10"}
                                Dim _dllink As String = CStr(MFGGrid.Rows(dg).Cells(cname).Value)

                                If _dllink <> "" And _dllink <> "NA" Then
                                    ddlf = String.Format("{0}{1};{2}", clsVars.serverurl, _dllink, dlfname)
                                    instlist.Add(ddlf)
                                End If
                            Next
                        End If
                    End If
                Next

                Dim removelist As New ArrayList

                'If downloading data and symbols then wait until data is installed until symbols are installed
                For i = 0 To instlist.Count - 1
                    Dim str As String = instlist(i).ToString
                    ' The catalog entry of the same manufacturer is derived by swapping name and
                    ' folder: "X/symbols/A_Symbols.msi;N" gives "X/catalogs/A_Catalogs.msi;N".
                    If str.Contains("_Symbols.msi") Then
                        Dim catstr = str.Replace("_Symbols.msi", "_Catalogs.msi")
                        Dim replacedcat = catstr.Replace("/symbols/", "/catalogs/")
                        removelist.Add(replacedcat)
                    End If
                Next

                For i = 0 To removelist.Count - 1
                    ' ArrayList.Remove drops only the first entry equal to the whole string,
                    ' including the part after the semicolon. A catalog row whose New differs from
                    ' its symbols row stays in the list.
                    instlist.Remove(removelist(i))
                Next

                ' Sort followed by Reverse gives descending order. Under the same server URL,
                ' "/symbols/" entries therefore come before "/catalogs/" ones and are queued
                ' first.
                instlist.Sort()
                instlist.Reverse()

                Dim dlloc As String
                dlloc = My.Settings.dllocation
                ' Only the standard-server mode downloads straight into the server folder.
                If clsVars.StdSvrMode Then
                    dlloc = My.Settings.Server
                End If

                clsFile.CreateFolder(dlloc)

                CreateLastDL(instlist)

                For dd As Integer = 0 To instlist.Count - 1
                    Dim addl As String = instlist(dd).ToString
                    If addl <> "" Then
                        ' d(0) is the URL; the New value after the semicolon is not used in this
                        ' loop.
                        Dim d() As String = addl.Split(";"c)
                        Dim downloadSrc As ResourceLocation
                        ddlf = d(0)
                        downloadSrc = ResourceLocation.FromURL(ddlf)
                        downloadSrc.BindProtocolProviderType()
                        Dim mirrors() As ResourceLocation = {ResourceLocation.FromURL(ddlf)}
                        Dim filename As String = System.IO.Path.GetFileName(ddlf)
                        Dim target As String = String.Format("{0}\{1}", dlloc, filename)

                        If filename <> "" And filename <> "NA" And filename <> "downloads" Then
                            DownloadManager.Instance.Add(downloadSrc, mirrors, target, 4, False)
                        End If
                    End If

                    ' Every list entry counts toward totaldls, whether or not it was queued.
                    totaldls += 1
                Next

                ' The list is emptied so that DLStop and the next run start from nothing.
                instlist.Clear()
                clsCommon.WriteLog("Starting Data Downloads")

                ' Starting the scheduler calls StartWaiting at once, so up to MaxJobs downloads
                ' begin without waiting for a timer tick.
                If Not MainForm.downloadList1.SchedulerStarted() Then
                    MainForm.downloadList1.StartScheduler(True)
                End If
            End If


            If clsVars.SvrMode Then
                Dim dlfname As String = ""
                instlist.Clear()

                For dg As Integer = 0 To MFGGrid.RowCount - 1
                    ' Server mode does not skip Legacy rows. It collects the raw link paths, and
                    ' DLFiles adds the server URL. The ticked-row count made here is replaced,
                    ' because DLFiles resets totaldls and counts entries instead.
                    If MFGGrid.Rows(dg).Cells("Checkbox").Value = True Then
                        For Each cname As String In {"dllink", "dllink2", "dllink3", "dllink4", "dllink5", "dllink6", "dllink7", "dllink8", "dllink9", "dllink10"}
                            Dim _dllink As String = CStr(MFGGrid.Rows(dg).Cells(cname).Value)
                            If _dllink <> "" And _dllink <> "NA" Then
                                instlist.Add(_dllink)
                            End If
                        Next
                        totaldls += 1
                    End If
                Next

                instlist.Sort()
                instlist.Reverse()

                ' DLFiles returns True unless it throws, so this block runs whenever the downloads
                ' were queued.
                If DLFiles(instlist) Then
                    instlist.Clear()

                    If Not MainForm.downloadList1.SchedulerStarted() Then
                        MainForm.downloadList1.StartScheduler(True)
                    End If

                    clsCommon.WriteLog("Starting Server Data Downloads")
                End If
            End If
            If clsVars.ClientMode Then
                clsCommon.WriteLog("Starting Client Copy")
                ' Client mode copies from the server folder rather than downloading, so there is
                ' nothing to pause.
                btnPause.Visible = False
                ' This total becomes the install popup's progress maximum in
                ' bgwrkDataInstall_ProgressChanged.
                totaldls = CntUpdates(maintable)

                Dim dlc As Integer = 0
                For Each drow As DataRow In maintable.Rows
                    If drow.Item("Checkbox") = True Then
                        Dim part As Integer = 0
                        Dim instlist2 As New ArrayList
                        ' The row's base name yields up to ten candidates. Dllink
                        ' ".../A_Symbols.msi" gives "A_Symbols.msi", "A_Symbols_Part2.msi" and so
                        ' on, and only the files present in the server folder are kept.
                        Dim filename As String = System.IO.Path.GetFileNameWithoutExtension(CStr(drow.Item("dllink")))

                        For Each dllf As String In {filename & ".msi", filename & "_Part2.msi", filename & "_Part3.msi", filename & "_Part4.msi", filename & "_Part5.msi", filename & "_Part6.msi", filename & "_Part7.msi", filename & "_Part8.msi", filename & "_Part9.msi", filename & "_Part10.msi"}
                            Dim server_path As String = My.Settings.Server & "\" & dllf
                            If System.IO.File.Exists(server_path) Then
                                instlist2.Add(dllf)
                            End If
                        Next

                        CreateLastDL(instlist2)

                        For Each dlfn As String In instlist2
                            part += 1
                            Dim dlfile As String = String.Format("{0}\{1}", My.Settings.Server, dlfn)
                            Dim dest As String = String.Format("{0}\{1}", My.Settings.dllocation, dlfn)

                            clsFile.CreateFolder(My.Settings.dllocation)

                            Dim ptstr As String = ""
                            ' Parts are numbered by the files found, not by their names. If Part2
                            ' is missing but Part3 exists, Part3 is labelled " - PART 2".
                            If part > 1 Then
                                ptstr = " - PART " & part.ToString
                            End If

                            ' A file is installed only if its copy succeeded. The progress bar
                            ' starts from dlc, the number of rows already handled.
                            If clsFile.CopyFile(dlfile, dest, drow.Item("Manufacturer") & ptstr) Then
                                frmInstallPopup.ProgressBar1.Value = dlc
                                ' RunWorkerAsync throws if the worker is still busy. Pumping
                                ' messages until it finishes installs one file at a time and lets
                                ' the ProgressChanged and RunWorkerCompleted handlers run
                                ' meanwhile.
                                bgwrkDataInstall.RunWorkerAsync(dest)
                                While bgwrkDataInstall.IsBusy = True
                                    Application.DoEvents()
                                End While
                            End If
                        Next
                        ' dlc counts rows, not files.
                        dlc += 1
                    End If
                Next

                frmInstallPopup.Close()
                ' In client mode the run ends here, once, after all rows. RunWorkerCompleted does
                ' not call DLFinished in this mode.
                DLFinished()
            End If
        Catch ex As Exception
            ' Any exception ends the whole run; it is logged and shown to the user.
            clsCommon.WriteErrorLog("StartDLs", ex.ToString)
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, clsVars.appname)
        End Try
    End Sub

    Private Sub cmsStrip1_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles cmsStrip1.Opening
        ' The tray menu stays closed while the icon's text still reads "Loading...".
        If NotifyIcon1.Text = "Loading..." Then
            e.Cancel = True
        End If
    End Sub

    Private Sub NotifyIcon1_MouseDoubleClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles NotifyIcon1.MouseDoubleClick
        OpenWindow()
    End Sub

    Private Sub OpenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles cmsOpen.Click
        OpenWindow()
    End Sub

    Private Sub ExitToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles cmsExit.Click
        ' Nothing is passed for sender and e, which the exit handler does not read.
        ExitToolStripMenuItem1_Click(Nothing, Nothing)
    End Sub

    Private Sub RefreshToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles cmsRefresh.Click, mnuRefresh.Click
        ' The update popup is closed before startpn reloads, so it does not stay up with stale
        ' counts.
        frmPopup.Close()
        startpn()
    End Sub

    Private Sub LogoutToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles cmsLogout.Click
        logout()
    End Sub

    Private Sub OpenWindow()
        Call Me.Show()
        'Restore the Normal Window State
        Me.WindowState = FormWindowState.Normal
        'Turn Taskbar Status to True
        Me.ShowInTaskbar = True
        'Make the Form Visible
        Me.Visible = True
        'Bring the Form to the Front
        Me.BringToFront()

        ' When the form sits above and left of the screen, it is resized to 845x590 and centred on
        ' the primary working area. A 1920x1040 area gives Top 225 and Left 538, because 537.5 is
        ' rounded to even on the Integer assignment.
        If Me.Top < 0 And Me.Left < 0 Then
            Me.Width = 845
            Me.Height = 590
            Me.Top = (Screen.PrimaryScreen.WorkingArea.Height - Me.Height) / 2
            Me.Left = (Screen.PrimaryScreen.WorkingArea.Width - Me.Width) / 2
        End If

        ' Data reloads only when no download is under way (the label reads 0% or 100%) and the
        ' last refresh is more than 5 minutes old.
        If lblProgress.Text = "Done: 0%" Or lblProgress.Text = "Done: 100%" Then
            Dim minutesSinceRefresh As Long
            minutesSinceRefresh = DateAndTime.DateDiff(DateInterval.Minute, refreshtime, DateAndTime.Now)
            If minutesSinceRefresh > 5 Then
                Dataload()
            End If
        End If
    End Sub

    ''' <summary>
    ''' The button text decides the action. Pausing also stops the scheduler, because StartWaiting
    ''' would otherwise restart the paused downloads on the next tick.
    ''' </summary>
    Private Sub btnPause_Click(sender As System.Object, e As System.EventArgs) Handles btnPause.Click
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        Dim _Started As Boolean = MainForm.downloadList1.SchedulerStarted()

        If btnPause.Text = "Pause" Then
            MainForm.downloadList1.PauseAll()
            btnPause.Text = "Resume"

            If _Started Then
                MainForm.downloadList1.StartScheduler(False)
            End If
        Else
            ' Restarting the scheduler lets StartWaiting resume paused downloads, at most MaxJobs
            ' at a time.
            If Not _Started Then
                MainForm.downloadList1.StartScheduler(True)
            End If
            btnPause.Text = "Pause"
        End If
        Me.Cursor = System.Windows.Forms.Cursors.Default
    End Sub


    Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click
        DLStop()
    End Sub

    ''' <summary>
    ''' Nothing happens on No. On Yes, every download is removed and the scheduler stopped, the
    ''' queues are cleared, the saved queue downloads.xml is deleted, the grid reloads and the
    ''' normal buttons return.
    ''' </summary>
    Public Sub DLStop()
        Dim message As String = "Are you sure you want to cancel the update process?"

        If MsgBox(message, MsgBoxStyle.YesNo, clsVars.appname & " Update Process") = MsgBoxResult.Yes Then
            If DownloadManager.Instance.Downloads.Count > 0 Then
                ' Selecting every row and then removing the selection drops every Downloader the
                ' list shows.
                MainForm.downloadList1.SelectAll()
                MainForm.downloadList1.RemoveSelections()
            End If

            ' The scheduler is stopped so the timer cannot start anything left in the manager.
            If MainForm.downloadList1.SchedulerStarted() Then
                MainForm.downloadList1.StartScheduler(False)
            End If

            ' Grids and buttons stay locked while Dataload runs; dlbuttons(False) at the end
            ' unlocks the grids and restores Update.
            MFGGrid.ReadOnly = True
            SWGrid.ReadOnly = True
            btnPause.Enabled = False
            btnCancel.Enabled = False

            If installQueue.Count > 0 Then installQueue.Clear()
            If instlist.Count > 0 Then instlist.Clear()

            clsCommon.WriteLog("Cancel Update Process")

            clsFile.DeleteFile("downloads.xml", False)
            frmPopup.Close()
            Dataload()
            Call dlbuttons(False)
        End If
    End Sub

    Private Sub DownloadLogToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DownloadLogToolStripMenuItem.Click

    End Sub

    Private Sub ManagerToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles mnuDLManager.Click
        HideDLManager(False)
    End Sub

    Private Sub ConvertToLegacyCatalogToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ConvertToLegacyCatalogToolStripMenuItem.Click
        ' The tick on the grid's current row is still an edit: it goes into maintable first.
        MFGGrid.EndEdit()
        BindingContext(maintable).EndCurrentEdit()
        ' MakeLegacy edits the ticked rows of maintable and the installed-catalog INI file
        ' directly.
        clsDataTools.MakeLegacy()
    End Sub

    Private Sub OptionsToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles OptionsToolStripMenuItem.Click
        Dim frm As New frmOptions

        If frm.ShowDialog() = DialogResult.OK Then
            MFGGrid.Cursor = System.Windows.Forms.Cursors.WaitCursor
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
            ' The four data folders go into the pointer INI files that clsVars.GetPaths reads.
            clsCommon.WritePointerPaths(frm.txtCatsLoc.Text, frm.txtSymCatsLoc.Text, frm.txtMfgLoc.Text, frm.txtSymsLoc.Text)
            My.Settings.autodl = frm.chkAutoDL.CheckState
            ' Client mode copies Server\name to dllocation\name, so the two folders must differ.
            ' When they are equal, the old download folder is kept but the other options are still
            ' saved.
            If clsVars.ClientMode And frm.txtTempLoc.Text = My.Settings.Server Then
                MsgBox("Temp Location cannot be the same as download location. Please select another folder location.")
            Else
                My.Settings.dllocation = frm.txtTempLoc.Text
            End If
            My.Settings.askminimize = frm.chkMinimize.CheckState

            'setup the speedLimit
            MainForm.speedLimit.Parameters.Enabled = frm.chkEnableLimit.Checked
            ' The text is in KB and the limit in bytes: 100 becomes 102400. Convert.ToInt32 throws
            ' on text that is not a number.
            MainForm.speedLimit.Parameters.MaxRate = Convert.ToInt32(frm.txtMaxRate.Text) * 1024
            My.Settings.enablelimit = frm.chkEnableLimit.Checked
            ' Stored in bytes, so StartDLManager passes it straight to MaxRate.
            My.Settings.maxrate = Convert.ToInt32(frm.txtMaxRate.Text) * 1024

            If frm.txtStartupDelay.Text = "" Then
                My.Settings.startupdelay = 0
            Else
                My.Settings.startupdelay = frm.txtStartupDelay.Text
            End If

            Dim mappedDrives As Boolean = False

            'Enable Mapped Drives
            If frm.chkClientShowMapped.CheckState = CheckState.Checked Then
                clsCommon.SetRegistryValue("SOFTWARE\Microsoft\Windows\CurrentVersion\Policies\System", "EnableLinkedConnections", "1", True)

                mappedDrives = True
            End If

            If frm.chkClientShowMapped.CheckState = CheckState.Unchecked Then
                clsCommon.SetRegistryValue("SOFTWARE\Microsoft\Windows\CurrentVersion\Policies\System", "EnableLinkedConnections", "0", True)

                mappedDrives = False
            End If

            ' The restart notice appears only when the choice differs from frm.enableMappedDrives.
            If mappedDrives <> frm.enableMappedDrives Then
                Dim message = "You will need to restart Windows before this setting takes effect."
                MsgBox(message, MsgBoxStyle.Information, clsVars.appname)
            End If

            My.Settings.Save()
            Me.Cursor = System.Windows.Forms.Cursors.Default
            MFGGrid.Cursor = System.Windows.Forms.Cursors.Default
            ' The grid reloads so the new folders and settings take effect.
            Dataload()
        End If
    End Sub

    Private Sub ClientServerSettingsToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ClientServerSettingsToolStripMenuItem.Click
        Dim frm As New frmAdmin

        frm.ShowDialog()
    End Sub

    Private Sub BasicSettingsToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles BasicSettingsToolStripMenuItem.Click
        Dim frm As New frmFirstUse
        frm.ShowDialog()
    End Sub

    Private Sub mnuExportGrid_Click(sender As System.Object, e As System.EventArgs) Handles mnuExportGrid.Click
        Dim dgv As New DataGridView

        ' Select Case True takes the first case that holds. If neither tab is selected, the new
        ' empty grid is exported.
        Select Case True
            Case TabControl1.SelectedTab Is SWTab
                dgv = SWGrid
            Case TabControl1.SelectedTab Is DataTab
                dgv = MFGGrid
        End Select

        Dim sfd As New SaveFileDialog
        With sfd
            .InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory)
            .Filter = "csv files (*.csv)|*.csv|All files (*.*)|*.*"
            .Title = "Save CSV File"
            .FileName = "Downloads.csv"
        End With

        If sfd.ShowDialog = DialogResult.OK Then
            ' Only visible columns are written, in display order, separated by commas.
            clsFile.subExportDGVToCSV(sfd.FileName, dgv, False, ",")
        End If
    End Sub

    Private Sub TechToolsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TechToolsToolStripMenuItem.Click
        clsFile.OpenFileSimple(My.Application.Info.DirectoryPath & "\Tech Tools.exe", "")
    End Sub

    Private Sub AboutToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles mnuAbout.Click
        Dim frm As New frmAbout
        frm.ShowDialog()
    End Sub

    Private Sub UserGuideToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles mnuGuide.Click
        clsFile.OpenFileSimple(clsVars.helpguide, "")
    End Sub

    Private Sub InportantInformationToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles mnuRSS.Click
        clsWeb.GetRSS()
    End Sub

    ''' <summary>
    ''' True hides the download manager and False shows it; both leave it in the Normal window
    ''' state.
    ''' </summary>
    Public Shared Sub HideDLManager(ByVal showhide As Boolean)
        If showhide Then
            MainForm.ShowInTaskbar = False
            MainForm.Visible = False
            MainForm.WindowState = FormWindowState.Normal
        Else
            MainForm.ShowInTaskbar = True
            MainForm.Visible = True
            MainForm.WindowState = FormWindowState.Normal
        End If
    End Sub

    Public Shared Sub StartDLManager(ByVal start As Boolean)
        If start Then
            MainForm.Visible = False
            MainForm.ShowInTaskbar = False
            MainForm.WindowState = FormWindowState.Minimized

            ' Show followed by Hide creates and loads the form without leaving it on screen. The
            ' speed limit is then set from the saved settings.
            MainForm.Show()
            MainForm.Hide()

            'setup the speedLimit
            MainForm.speedLimit.Parameters.Enabled = My.Settings.enablelimit
            MainForm.speedLimit.Parameters.MaxRate = CDbl(My.Settings.maxrate)
        End If
    End Sub

    Private Sub ExitToolStripMenuItem1_Click(sender As System.Object, e As System.EventArgs) Handles mnuExit.Click
        Dim message = "You will not recieve any update notifications until you restart the program. Are you sure you want to close?"

        ' Only Yes exits. The tray icon is removed first, and then Environment.Exit ends the
        ' process with code 1 without the usual form closing.
        If MsgBox(message, MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.Critical, clsVars.appname) = MsgBoxResult.Yes Then
            'Explicity Clean up the NotifyIcon (Can be removed, or only during the Exiting of the application)
            With NotifyIcon1
                .Icon = Nothing
                .Dispose()
            End With
            'Exit the Program
            Try
                System.Environment.Exit(1)
            Catch ex As Exception
            End Try
        End If
    End Sub

    Private Sub LogoutToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles mnuLogout.Click
        logout()
    End Sub

    ''' <summary>
    ''' Runs on the worker thread. It builds the msiexec arguments from the file name, reports the
    ''' grid filter for that file, and then runs msiexec hidden and waits for it to end.
    ''' </summary>
    Private Sub bgwrkDataInstall_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwrkDataInstall.DoWork
        Dim dlfile As String = CStr(e.Argument)
        Dim rowfilter As String = ""
        Dim psdirmfg As New System.IO.DirectoryInfo(clsVars.psmfg)

        Dim myprocess As New System.Diagnostics.Process
        ' Apostrophes are doubled so the name can sit inside a quoted DataTable.Select literal.
        Dim fname As String = System.IO.Path.GetFileName(dlfile).Replace("'", "''")

        myprocess.StartInfo.FileName = "msiexec.exe"

        'INSTALLS CATALOGS
        If dlfile.Contains("_Catalogs.msi") Then
            ' /i installs the package and /q runs it without UI; catalogs go into the pscat
            ' folder.
            myprocess.StartInfo.Arguments = " /i " & Chr(34) & dlfile & Chr(34) & " /q INSTALLDIR=" & Chr(34) & clsVars.pscat & Chr(34)
            rowfilter = "dllink like '%" & fname & "'"
        End If

        'INSTALLS SYMBOLS
        If dlfile.Contains("_Symbols.msi") Then
            ' Symbols also receive the catalog folder and the parent of the psmfg folder through
            ' DIRPROPERTY2 and DIRPROPERTY3.
            myprocess.StartInfo.Arguments = " /i " & Chr(34) & dlfile & Chr(34) & " /q INSTALLDIR=" & Chr(34) & clsVars.pssym & Chr(34) & " DIRPROPERTY2=" & Chr(34) & clsVars.pscat & Chr(34) & " DIRPROPERTY3=" & Chr(34) & psdirmfg.Parent.FullName & Chr(34)
            rowfilter = "dllink like '%" & fname & "'"
        End If

        'CHECKS TO SEE IF FILE IS A LATER SYMBOLS PART
        For i As Integer = 2 To 10
            ' Part n is matched against the dllink column of the same number.
            ' "A_Symbols_Part3.msi" gives "dllink3 like '%A_Symbols_Part3.msi'". A part name never
            ' contains "_Symbols.msi", so the earlier test does not match it.
            If dlfile.Contains(String.Format("Symbols_Part{0}.msi", i)) Then
                myprocess.StartInfo.Arguments = " /i " & Chr(34) & dlfile & Chr(34) & " /q INSTALLDIR=" & Chr(34) & clsVars.pssym & Chr(34) & " DIRPROPERTY2=" & Chr(34) & clsVars.pscat & Chr(34) & " DIRPROPERTY3=" & Chr(34) & psdirmfg.Parent.FullName & Chr(34)
                rowfilter = String.Format("dllink{0} like '%{1}'", i, fname)
            End If
        Next

        ' The filter goes to the UI thread, where ProgressChanged marks the matching rows.
        bgwrkDataInstall.ReportProgress(0, rowfilter)

        clsCommon.WriteLog("Starting Install - " & dlfile)

        With myprocess
            .StartInfo.WindowStyle = ProcessWindowStyle.Hidden
            .StartInfo.ErrorDialog = True
            .Start()
            ' The priority can be set only after Start, once the process exists.
            .PriorityClass = System.Diagnostics.ProcessPriorityClass.BelowNormal
            ' The worker stays busy until msiexec ends, which the IsBusy loop in StartDLs waits
            ' on; the exit code is not read.
            .WaitForExit()
            .Close()
        End With

        clsCommon.WriteLog("Finished Install - " & dlfile)
    End Sub

    Private Sub bgwrkDataInstall_ProgressChanged(ByVal sender As System.Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwrkDataInstall.ProgressChanged
        frmInstallPopup.Show()
        ' foundRows is shared with RunWorkerCompleted, which marks the same rows INSTALLED.
        foundRows = maintable.Select(CStr(e.UserState))

        For fr As Integer = 0 To foundRows.Length - 1
            foundRows(fr).Item("Status") = "INSTALLING"

            With frmInstallPopup
                ' Each matched row advances the bar by one step out of totaldls.
                .ProgressBar1.Maximum = totaldls
                .ProgressBar1.Step = 1
                .ProgressBar1.PerformStep()
                .lblTitle.Text = ("INSTALLING " & foundRows(fr)("Manufacturer"))
                .lblCount.Text = .ProgressBar1.Value & "/" & totaldls
                .lblCount.TextAlign = System.Drawing.ContentAlignment.MiddleRight
            End With

            frmInstallPopup.lblTitle.Refresh()
            frmInstallPopup.lblCount.Refresh()
            frmInstallPopup.ProgressBar1.Refresh()
            ' DoEvents lets the popup repaint while the install runs.
            Application.DoEvents()
        Next
    End Sub

    Private Sub bgwrkDataInstall_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwrkDataInstall.RunWorkerCompleted
        For fr As Integer = 0 To foundRows.Length - 1
            foundRows(fr).Item("Status") = "INSTALLED"
            Application.DoEvents()
        Next

        ' With InstallLast set, the rows are marked INSTALLED and nothing else happens.
        If InstallLast = True Then
            Exit Sub
        End If

        ' Client mode finishes through StartDLs. Other modes call DLFinished only once the
        ' download list and the install queue are both empty.
        If Not clsVars.ClientMode Then
            frmInstallPopup.Hide()

            If MainForm.downloadList1.lvwDownloads.Items.Count = 0 And installQueue.Count = 0 Then
                DLFinished()
            End If
        End If
    End Sub

End Class
End Namespace
