' Handles the main form's startup, shutdown and update requests. On load, the form resolves paths,
' waits for the update site, then runs auto-update and settings upgrade before loading grid data.
' WndProc watches two messages: end-of-session, where it decides whether the form may close, and
' WM_USER, which reloads data. The Update button confirms the action and hands off to StartDLs for
' the data tab or SWStartDLs for the software tab. SWStartDLs builds instlist from the checked
' software rows, queues them through DLFiles and starts the download scheduler if needed.
Imports System.IO
Imports System.Xml
Imports System.ServiceModel
Imports Microsoft.Win32.TaskScheduler
Imports System.Data.OleDb
Imports System.Security.Principal
Imports System.Data.SqlClient
Imports System.Environment
Imports PNDLLog

Namespace MyDownloader.App
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    Protected Overrides Sub WndProc(ByRef m As Message)
        'WM_QUERYENDSESSION is used to capture when the user tries to shut the computer down
        ' On shutdown, systemShutdown tells FormClosing whether to let the form close: it stays
        ' False only when downloads are active and the user declines to cancel them.
        If m.Msg = WM_QUERYENDSESSION Then ' check what message is coming in
            ' Every item in lvwDownloads counts toward numDLs, whatever its state.
            Dim numDLs As Integer = MainForm.downloadList1.lvwDownloads.Items.Count 'check if there are any downloads in progress
            If numDLs > 0 Then
                Dim msgprompt = clsVars.appname & " is still downloading updates. Do you want to cancel downloads?"
                If MsgBox(msgprompt, MsgBoxStyle.YesNo, clsVars.appname) = MsgBoxResult.Yes Then 'If user wants to cancel file download
                    MainForm.Visible = True
                    ' The download manager is shown only while all entries are selected and
                    ' removed, then hidden again.
                    MainForm.downloadList1.SelectAll()
                    MainForm.downloadList1.RemoveSelections()
                    MainForm.Visible = False
                    ' StartScheduler(False) runs only when the scheduler is already running.
                    If MainForm.downloadList1.SchedulerStarted() = True Then MainForm.downloadList1.StartScheduler(False)
                    ' downloads.xml is deleted only after the list has been emptied.
                    clsFile.DeleteFile("downloads.xml", False)
                    systemShutdown = True
                Else
                    systemShutdown = False
                End If 'If user does not want to cancel file download
            Else
                systemShutdown = True
            End If
        End If
        ' Only WParam 1 triggers the reload; any other WM_USER value just passes on to the base
        ' handler.
        If m.Msg = WM_USER Then
            If m.WParam.ToInt32() = 1 Then
                frmPopup.Close()
                Me.Cursor = Windows.Forms.Cursors.WaitCursor
                MFGGrid.Cursor = Windows.Forms.Cursors.WaitCursor
                DataTab.Cursor = Windows.Forms.Cursors.WaitCursor
                SWTab.Cursor = Windows.Forms.Cursors.WaitCursor
                Dataload()
            End If
        End If

        ' Every message, including the two handled above, still reaches the base WndProc, so
        ' normal window processing continues.
        MyBase.WndProc(m)

    End Sub

    Public Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        NotifyIcon1.Text = "Loading..."
        ' Paths are resolved before startpn runs, since the later startup steps depend on them.
        clsVars.GetPaths()
        startpn()
    End Sub

    Sub startpn()
        Try
            Dim msgprompt As String
            NotifyIcon1.Text = "Loading..."
            Dim webcount As Integer = 0
            ' Each failed check sleeps 10 seconds while webcount is 0, 1 or 2, so the prompt
            ' appears after about 30 seconds. webcount is never reset, so after Retry every
            ' further failure prompts at once. Cancel ends the process with exit code 1. All
            ' waiting blocks the UI thread.
            While clsWeb.CheckURL("www.updates.example") <> True 'check if this site is up, if not, abort
                If webcount < 3 Then
                    System.Threading.Thread.Sleep(10000)
                    webcount = webcount + 1
                Else
                    msgprompt = clsVars.appname & " could not connect to http://www.updates.example. Please check your internet connection and retry."
                    If MsgBox(msgprompt, MsgBoxStyle.RetryCancel, clsVars.appname) = MsgBoxResult.Retry Then
                    Else : Environment.Exit(1)
                    End If
                End If
            End While
            dlbuttons(False)
            clsVars.GetServerPaths()
            clsWeb.AutoUpdate()
            clsCommon.upgradeusersettings()
            ' On first use, the flag is cleared and saved whether or not the dialog returns OK.
            ' The method then exits without calling Dataload.
            firstuse = My.Settings.isFirstUse
            If firstuse Then
                If frmFirstUse.ShowDialog = Windows.Forms.DialogResult.OK Then
                    Me.Show()
                    Me.WindowState = Windows.Forms.FormWindowState.Normal
                    Me.ShowInTaskbar = True
                End If
            End If
            If firstuse = True Then
                firstuse = False
                My.Settings.isFirstUse = False
                My.Settings.Save()
                Exit Sub
            End If
            Dataload()

        Catch ex As Exception
            ' Any exception shows its full text and stops the remaining startup steps.
            MsgBox(ex.ToString)
        End Try

    End Sub

    'hide the form instead of closing it, unless the system is shutting down
    Private Sub frmMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Closing is always cancelled first, so the form hides to the tray. Only the shutdown flag
        ' set in WndProc re-allows the close. The flag is reset, so the next close hides again.
        e.Cancel = True
        Me.WindowState = Windows.Forms.FormWindowState.Minimized
        Me.ShowInTaskbar = False
        Me.Visible = False
        Me.Hide()
        If systemShutdown = True Then systemShutdown = False : e.Cancel = False
    End Sub

    Private Sub frmMain_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize

    End Sub


    Public Sub btnUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpdate.Click
        TabControl1.Select()
        Dim msgprompt As String = ""
        ' Select Case True runs the first case whose test is True. If neither tab is selected,
        ' msgprompt stays empty.
        Select Case True
            Case TabControl1.SelectedTab Is DataTab
                'make sure form checks are good, if not abort
                If Not clsFile.CheckPerm() Then Exit Sub
                If clsCommon.CheckRunningAppZAxis() Then
                    Exit Sub
                End If

                msgprompt = "Data downloads may take a long time depending on the manufacturer and your network connection. " & clsVars.appname & " will minimize in the background during this process. Are you sure you want to continue?"
                ' When askminimize is True, the shorter prompt omits the minimize notice, matching
                ' the check below that keeps the window shown.
                If My.Settings.askminimize = True Then
                    msgprompt = "Data downloads may take a long time depending on the manufacturer and your network connection. Are you sure you want to continue?"
                End If
            Case TabControl1.SelectedTab Is SWTab
                If clsVars.SvrMode Then
                    MsgBox("Installing software in server mode is not available.", MsgBoxStyle.OkOnly, clsVars.appname)
                    Exit Sub
                End If
                If clsCommon.CheckRunningApps() Then Exit Sub
                msgprompt = "Software downloads may take a long time depending on your network connection. " & clsVars.appname & " will minimize in the background during this process. Are you sure you want to continue?"
                If My.Settings.askminimize = True Then
                    msgprompt = "Software downloads may take a long time depending on your network connection. Are you sure you want to continue?"
                End If
        End Select
        ' The Information and YesNo flags are added to combine the icon with the buttons.
        If MsgBox(msgprompt, MsgBoxStyle.Information + MsgBoxStyle.YesNo, clsVars.appname) = MsgBoxResult.Yes Then
            If My.Settings.askminimize = False Then
                WindowState = FormWindowState.Minimized
                Hide()
                If MainForm.Visible = True Then
                    ' The download manager is hidden too, but only if it is currently visible.
                    HideDLManager(True)
                End If
            End If
            ' The tab is tested again so the confirmed action starts the matching download path.
            Select Case True
                Case TabControl1.SelectedTab Is DataTab
                    StartDLs()
                Case TabControl1.SelectedTab Is SWTab
                    SWStartDLs()
            End Select
        Else
            clsCommon.WriteLog("The update process has been cancelled.")
            MsgBox("The update process has been cancelled.", MsgBoxStyle.Exclamation, clsVars.appname & " Update Cancelled")
        End If
    End Sub

    Sub SWStartDLs()
        ' The daily data cap is checked only in the standard, standard-server and server modes. If
        ' the cap is hit, the run is logged and stops.
        If clsVars.StdMode Or clsVars.StdSvrMode Or clsVars.SvrMode Then
            Dim LogCheck As New Log
            If LogCheck.DataCap Then
                Dim sMsg As String = "You have exceeded the amount of data for the day. Please try later."
                clsCommon.WriteLog(sMsg)
                MsgBox(sMsg)
                Exit Sub
            End If

        End If
        dlbuttons(True)
        ' Counters and the progress label are reset before a new run.
        totaldls = 0
        lblProgress.Text = "Done: 0%"
        lblProgress.Refresh()
        Dim currentdepstatus As String
        Dim currentdepcheck As Boolean
        Dim currentdepfile As String
        Dim currentdepname As String
        ' instlist is shared form state, so it is cleared to drop the files from any earlier run.
        instlist.Clear()
        For i As Integer = 0 To SWGrid.RowCount - 1
            currentdepcheck = CBool(SWGrid.Rows(i).Cells("Checkbox").Value)
            currentdepstatus = CStr(SWGrid.Rows(i).Cells("Status").Value)
            currentdepfile = CStr(SWGrid.Rows(i).Cells("File").Value)
            currentdepname = CStr(SWGrid.Rows(i).Cells("Name").Value)
            ' Example: a checked row with Status "Currently Updated" shows a message and is
            ' skipped. A checked row whose File is empty or "NA" is skipped silently. Any other
            ' checked row adds its File value to instlist.
            If currentdepcheck Then
                If currentdepstatus = "Currently Updated" Then
                    MsgBox(String.Format("{0} is currently installed. {0} will not be downloaded.", currentdepname))
                ElseIf currentdepfile <> "" And currentdepfile <> "NA" Then
                    instlist.Add(currentdepfile)
                End If
            End If
        Next
        clsCommon.WriteLog("Starting Software Downloads")
        ' The scheduler starts only when DLFiles returns True and it is not already running.
        If DLFiles(instlist) Then
            If MainForm.downloadList1.SchedulerStarted = False Then
                MainForm.downloadList1.StartScheduler(True)
            End If
        End If
    End Sub
End Class
End Namespace
