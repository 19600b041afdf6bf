Imports System.Windows.Forms
Imports System.IO
Imports System.Data
Imports System.ServiceModel
Imports System.ComponentModel
Imports System.Threading
Imports System.Xml.Serialization
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1Command
Imports System.Reflection
Imports System.Drawing
Imports Configura.Lib
Imports NuGet
Imports Squirrel
Imports ProjectNotify.ServiceReference1
Imports Newtonsoft.Json
Imports System.ServiceProcess
Imports System.Security.AccessControl
Imports Microsoft.Win32
Imports Configura.Lib.Credentials.UI
Imports Configura.Lib.Credentials.Legacy
Imports Configura.Lib.Ribbon

Namespace ProjectNotify
Partial Public Class frmMain
    Inherits C1.Win.Ribbon.C1RibbonForm

    Private isCancelled As Boolean = False ' Flag to track if download was cancelled
    ''' <summary>
    ''' Must be set to True before code closes the login form after a good sign-in. While it is
    ''' False, any close of the login form also closes this window and ends the application.
    ''' </summary>
    Public isLoginFormClosingProgrammatically As Boolean = False ' Flag to track programmatic login form closing

    ' Circuit breaker fields to prevent infinite reconnection loops
    Private connectionFailureCount As Integer = 0
    Private lastFailureTime As DateTime = DateTime.MinValue

    ' Configuration constants for circuit breaker and retry logic
    Private ReadOnly maxFailures As Integer = SafeParseInt(System.Configuration.ConfigurationManager.AppSettings("CircuitBreakerMaxFailures"), 3)
    ''' <summary>
    ''' The setting is read in minutes; the other timing settings below are read in milliseconds or
    ''' seconds as their names say.
    ''' </summary>
    Private ReadOnly circuitBreakerTimeout As TimeSpan = TimeSpan.FromMinutes(SafeParseInt(System.Configuration.ConfigurationManager.AppSettings("CircuitBreakerTimeoutMinutes"), 5))
    Private ReadOnly maxRetryAttempts As Integer = SafeParseInt(System.Configuration.ConfigurationManager.AppSettings("MaxRetryAttempts"), 5)
    Private ReadOnly baseRetryDelayMs As Integer = SafeParseInt(System.Configuration.ConfigurationManager.AppSettings("BaseRetryDelayMs"), 1000)
    Private ReadOnly maxRetryDelayMs As Integer = SafeParseInt(System.Configuration.ConfigurationManager.AppSettings("MaxRetryDelayMs"), 30000)
    Private ReadOnly healthCheckIntervalMs As Integer = SafeParseInt(System.Configuration.ConfigurationManager.AppSettings("ConnectionHealthCheckIntervalMs"), 30000)
    Private ReadOnly serviceStartupWaitSeconds As Integer = SafeParseInt(System.Configuration.ConfigurationManager.AppSettings("ServiceStartupWaitSeconds"), 10)
    Private ReadOnly enableAutoConnect As Boolean = SafeParseBool(System.Configuration.ConfigurationManager.AppSettings("EnableAutoConnect"), True)
    Private ReadOnly earlyConnectionDelayMs As Integer = SafeParseInt(System.Configuration.ConfigurationManager.AppSettings("EarlyConnectionDelayMs"), 1000)
    Private ReadOnly serviceStartupCheckIntervalMs As Integer = SafeParseInt(System.Configuration.ConfigurationManager.AppSettings("ServiceStartupCheckIntervalMs"), 1000)
    Private ReadOnly serviceListeningTimeoutMs As Integer = SafeParseInt(System.Configuration.ConfigurationManager.AppSettings("ServiceListeningTimeoutMs"), 1000)

    ''' <summary>
    ''' Handles deprecation information received from server
    ''' </summary>
    Private Sub HandleDeprecationInfo(deprecationInfo As Globals.DeprecationInfo)
        Try
            ' Log the deprecation info to status and regular log
            AppendStatus($"WARNING: {deprecationInfo.Message}", EventLogEntryType.Information)

            ' Show user notification
            If deprecationInfo.ShowPopup Then
                ' An empty or missing Title falls back to "Software Deprecated".
                Dim title As String = If(String.IsNullOrEmpty(deprecationInfo.Title), "Software Deprecated", deprecationInfo.Title)
                MessageBox.Show(deprecationInfo.Message, title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

            ' Handle disable software
            If deprecationInfo.DisableSoftware Then
                AppendStatus("Software has been disabled by administrator.", EventLogEntryType.Information)
                logger.Error("Software disabled by deprecation policy", Nothing, True, "Software Disabled", Nothing)

                MessageBox.Show("This software has been disabled by the administrator. The application will now close.",
                               "Software Disabled", MessageBoxButtons.OK, MessageBoxIcon.Error)
                ' Application.Exit raises FormClosing on open forms, so frmMain_FormClosing still
                ' runs. If a download is in progress the user is asked first, and answering No
                ' keeps the application open.
                Application.Exit()
            End If

        Catch ex As Exception
            logger.Error($"Error handling deprecation info: {ex.Message}", ex, True, "Error", Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Fallback handler for when JSON parsing fails
    ''' </summary>
    Private Sub HandleDeprecationFallback(deprecationInfoJson As String)
        ' Shows the unparsed text as received; no popup or disable flags are read on this path.
        Try
            ' Show the raw JSON as fallback
            AppendStatus($"WARNING: {deprecationInfoJson}", EventLogEntryType.Information)
            MessageBox.Show(deprecationInfoJson, "Software Deprecated", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Catch ex As Exception
            logger.Error($"Error handling deprecation fallback: {ex.Message}", ex, True, "Error", Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Handles deprecation check errors
    ''' </summary>
    Private Sub HandleDeprecationError(errorMessage As String)
        Try
            ' Only reported to status; the download flow is not stopped.
            AppendStatus($"Error checking deprecation status: {errorMessage}", EventLogEntryType.Information)
            ' Continue with normal download process despite error
        Catch ex As Exception
            logger.Error($"Error handling deprecation error: {ex.Message}", ex, True, "Error", Nothing)
        End Try
    End Sub

#Region "Log in and out"
    Public WithEvents frmExpired As frmExpired

    Dim un As String = ""
    Dim alphalist As New List(Of String)

    Public Sub Login(Optional msg As String = "")
        AppendStatus("Login() method called - showing login form", EventLogEntryType.Information)

        'Lock the GUI.  This will uncheck all the checkboxes, but not remove the checks from the settings file.
        LockGUI(False, "Please log in to continue")

        'Check to make sure user logged out properly
        If msg = "Error: This software is unauthorized for this user." Then
            frmExpired = New frmExpired
            If frmExpired.ShowDialog = vbCancel Then
                frmExpired.Close()
            End If
        End If

        'Check the login form
        If Not IsFormValid(frmLogin) Then
            frmLogin = New frmLogin
            AddHandler frmLogin.btnSignin.Click, AddressOf btnOK_Click
            AddHandler frmLogin.btnCancel.Click, AddressOf btnCancel_Click
            AddHandler frmLogin.FormClosing, AddressOf frmLogin_FormClosing
        End If

        'Show the log in form
        frmLogin.Show()
        frmLogin.SetBusy(False)

        'Update status message, if needed
        If msg <> "" Then
            frmLogin.SetStatus(msg)
        End If
    End Sub

    Private Function IsFormValid(form As Form) As Boolean
        Return form IsNot Nothing AndAlso Not form.IsDisposed AndAlso Not form.Disposing
    End Function

    Private Sub btnCancel_Click(sender As Object, e As EventArgs)
        AppendStatus("Login cancelled by user - closing application", EventLogEntryType.Information)
        Me.Close()
    End Sub

    Private Sub frmLogin_FormClosing(sender As Object, e As FormClosingEventArgs)
        ' Every login-form close the flag does not cover counts as the user quitting, including
        ' the title-bar X.
        If Not isLoginFormClosingProgrammatically Then
            AppendStatus("Login form closed by user - closing application", EventLogEntryType.Information)
            Me.Close()
        Else
            AppendStatus("Login form closed programmatically after successful login", EventLogEntryType.Information)
        End If
    End Sub

    Public Sub Logout()
        Try
            ' If client is Nothing or the call fails, the catch blocks below still lock the GUI,
            ' so the local logout always happens.
            client.Logout()

            LockGUI(False, "Logged out")

            AppendStatus("Logout completed successfully", EventLogEntryType.Information)

        Catch commEx As CommunicationException
            AppendStatus($"Logout failed due to communication error: {commEx.Message}", EventLogEntryType.Information)
            logger.Error($"Communication error during logout: {commEx.Message}", commEx, True, "Error", Nothing)
            ' Continue with local cleanup even if server logout failed
            LockGUI(False, "Logged out (with errors)")

        Catch ex As Exception
            AppendStatus($"Logout failed due to unexpected error: {ex.Message}", EventLogEntryType.Information)
            logger.Error($"Unexpected error during logout: {ex.Message}", ex, True, "Error", Nothing)
            ' Continue with local cleanup even if logout failed
            LockGUI(False, "Logged out (with errors)")
        End Try
    End Sub

    Public Sub UpgradeSettings()
        ' The flag is stored as text and compared with "False". Once "True" is saved, Upgrade
        ' never runs again for this settings store.
        If My.Settings.isUpgraded = "False" Then
            My.Settings.Upgrade()
            My.Settings.isUpgraded = "True"
            My.Settings.Save()
        End If
    End Sub

#End Region

    Public Sub New()
        InitializeComponent()
        Globals.SetTheme()
        SetIcons()
        C1ThemeController1.Theme = myTheme
        InitializeProgressBars()
        AddHandler Microsoft.Win32.SystemEvents.PowerModeChanged, AddressOf OnPowerModeChanged
    End Sub

    ''' <summary>
    ''' Handles power mode changes (sleep/resume) to ensure UI consistency
    ''' </summary>
    Private Sub OnPowerModeChanged(sender As Object, e As Microsoft.Win32.PowerModeChangedEventArgs)
        Try
            Select Case e.Mode
                Case Microsoft.Win32.PowerModes.Suspend
                    ' System is going to sleep/hibernate - cancel downloads
                    If Me.InvokeRequired Then
                        ' BeginInvoke only queues the handler and returns, so this notification
                        ' returns before the cancellation has run on the UI thread.
                        Me.BeginInvoke(New System.Action(AddressOf HandleSuspendMode))
                    Else
                        HandleSuspendMode()
                    End If

                Case Microsoft.Win32.PowerModes.Resume
                    ' System has resumed from sleep/hibernate - reset to initial state
                    If Me.InvokeRequired Then
                        Me.BeginInvoke(New System.Action(AddressOf HandleResumeMode))
                    Else
                        HandleResumeMode()
                    End If
            End Select
        Catch ex As Exception
            Try
                ' BeginInvoke needs a window handle, so the error is logged only while the form
                ' has one and is not disposed. Otherwise the error is dropped.
                If Me.IsHandleCreated AndAlso Not Me.IsDisposed Then
                    If Me.InvokeRequired Then
                        Me.BeginInvoke(New System.Action(Sub()
                                                             AppendStatus($"Error handling power mode change: {ex.Message}", EventLogEntryType.Information) 'don't log spam
                                                             logger.Error($"Error handling power mode change: {ex.Message}", ex, True, "Error", Nothing)
                                                         End Sub))
                    Else
                        AppendStatus($"Error handling power mode change: {ex.Message}", EventLogEntryType.Information) 'don't log spam
                        logger.Error($"Error handling power mode change: {ex.Message}", ex, True, "Error", Nothing)
                    End If
                End If
            Catch
                ' If form is disposed or handle is invalid, silently ignore the error
                ' to prevent cascading exceptions during system shutdown/hibernate
            End Try
        End Try
    End Sub

    ''' <summary>
    ''' Handles system suspend - cancels any active downloads and clears UI
    ''' </summary>
    Private Sub HandleSuspendMode()
        Try
            ' Quick check if download is actually running before doing file locking checks
            AppendStatus("System going to sleep - checking for active downloads before cancelling...", EventLogEntryType.Information)

            If Not IsDownloadInProgress() Then
                AppendStatus("No active downloads detected - skipping cancellation", EventLogEntryType.Information)
                Return
            End If

            AppendStatus("Active downloads detected - cancelling before sleep", EventLogEntryType.Information)

            ' Cancel the download
            CancelDownload()

            ' Wait briefly for cancellation to process and release any locks
            Dim waitTime As Integer = 0
            Dim maxWaitTime As Integer = 15000 ' 15 seconds max wait

            ' Polls at most 150 times, 100 ms apart, for a 15 000 ms ceiling. This blocks the UI
            ' thread, and DoEvents keeps the window painting and lets queued messages run in the
            ' meantime.
            While IsDownloadInProgress() AndAlso waitTime < maxWaitTime
                Threading.Thread.Sleep(100) ' Wait 100ms
                waitTime += 100
                Application.DoEvents() ' Process UI messages
            End While

            ' After the timeout, cleanup goes ahead even if a download is still reported, so the
            ' suspend path cannot hang.
            If IsDownloadInProgress() Then
                AppendStatus("Downloads still active after timeout - forcing hibernation prevention release", EventLogEntryType.Information)
                ' Continue with UI cleanup anyway to prevent hang
            Else
                AppendStatus("Downloads successfully cancelled - ready for hibernation", EventLogEntryType.Information)
            End If

            ' Clear the download UI to prevent it from showing as active during sleep
            ClearDownloadUI()

            ' Ensure GUI is unlocked to prevent confusion during sleep
            UnlockGUI()

            AppendStatus("UI prepared for hibernation - downloads cancelled", EventLogEntryType.Information)
        Catch ex As Exception
            AppendStatus($"Error in suspend mode handling: {ex.Message}", EventLogEntryType.Information) 'don't log spam
            logger.Error($"Error in suspend mode handling: {ex.Message}", ex, True, "Error", Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Handles system resume - resets UI to initial state after wake
    ''' </summary>
    Private Sub HandleResumeMode()
        Try
            AppendStatus("System resumed from sleep - resetting to initial state...", EventLogEntryType.Information)

            ' Reset UI to initial state - no lingering download state
            ResetUIToInitialState()

            ' Reset circuit breaker and reconnect to service immediately
            AppendStatus("Reconnecting to service after wake...", EventLogEntryType.Information)
            ConnectToService(True, False)

            AppendStatus("System ready for new operations", EventLogEntryType.Information)
        Catch ex As Exception
            AppendStatus($"Error in resume mode handling: {ex.Message}", EventLogEntryType.Information) 'don't log spam
            logger.Error($"Error in resume mode handling: {ex.Message}", ex, True, "Error", Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Clears the download UI elements - stops timer, hides progress bar and status
    ''' </summary>
    Private Sub ClearDownloadUI()
        Try
            If Me.InvokeRequired Then
                ' Called off the UI thread, this queues itself and returns at once, so the caller
                ' continues before the controls change.
                Me.BeginInvoke(New System.Action(AddressOf ClearDownloadUI))
                Return
            End If

            ' Hide progress elements
            SmoothProgressBar1.Visible = False
            lblStatus.Visible = False
            lblDownloadSize.Visible = False

            ' Reset button state
            btnStart2.Enabled = True
            ' Keep the single leading space; StartButton compares the whole caption, space
            ' included.
            btnStart2.Text = Space(1) & "Start"

            ' Stop and dispose timer
            If downloadProgressTimer IsNot Nothing Then
                ' Stop comes before Dispose, and the field is then set to Nothing, so the other
                ' cleanup paths skip the timer instead of touching a disposed one.
                downloadProgressTimer.Stop()
                downloadProgressTimer.Dispose()
                downloadProgressTimer = Nothing
            End If

            ' Unlock GUI to allow interactions
            UnlockGUI()

            AppendStatus("UI reset to idle state", EventLogEntryType.Information)
        Catch ex As Exception
            AppendStatus($"Error clearing download UI: {ex.Message}", EventLogEntryType.Information) 'don't log spam
            logger.Error($"Error clearing download UI: {ex.Message}", ex, True, "Error", Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Resets the UI to its initial state after system wake - no lingering download state
    ''' </summary>
    Private Sub ResetUIToInitialState()
        Try
            If Me.InvokeRequired Then
                Me.BeginInvoke(New System.Action(AddressOf ResetUIToInitialState))
                Return
            End If

            ' Hide all progress elements
            SmoothProgressBar1.Visible = False
            lblStatus.Visible = False
            lblDownloadSize.Visible = False

            ' Reset button to initial state
            btnStart2.Enabled = True
            btnStart2.Text = Space(1) & "Start"

            ' Stop and dispose timer
            If downloadProgressTimer IsNot Nothing Then
                downloadProgressTimer.Stop()
                downloadProgressTimer.Dispose()
                downloadProgressTimer = Nothing
            End If

            ' Unlock GUI to ensure clean state
            UnlockGUI()

            AppendStatus("UI reset to initial state after wake", EventLogEntryType.Information)
        Catch ex As Exception
            AppendStatus($"Error resetting UI after wake: {ex.Message}", EventLogEntryType.Information) 'don't log spam
            logger.Error($"Error resetting UI after wake: {ex.Message}", ex, True, "Error", Nothing)
        End Try
    End Sub

    Private Sub exitButton_Click(sender As Object, e As System.EventArgs) Handles ribExit.Click
        Me.Close()
    End Sub

    Private Sub frmMain_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Answering No cancels the close before settings are saved or the service is disconnected.
        If IsDownloadInProgress() Then
            If MessageBox.Show("Downloads are currently in progress. The downloads will continue in the background." & vbCrLf & vbCrLf &
                              "You can close this window and reopen it later to check progress." & vbCrLf & vbCrLf &
                              "Do you want to close the application?",
                              "Downloads in Progress", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
                e.Cancel = True
                Return
            End If
        End If

        ' Settings are saved before DisconnectService, so they are kept even if disconnecting
        ' throws.
        SaveGUISettings()

        ' Clean up timer to prevent memory leaks
        If downloadProgressTimer IsNot Nothing Then
            downloadProgressTimer.Stop()
            downloadProgressTimer.Dispose()
            downloadProgressTimer = Nothing
        End If

        DisconnectService()
    End Sub

    Private Sub MainRibbonForm_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Runs before anything else reads My.Settings, so the values loaded below are the upgraded
        ' ones.
        UpgradeSettings()
        UpdateApp()

        'Load Special Settings pieces
        LicenseAgreement()
        ' A declined agreement has closed this form (Application.Exit); nothing more is loaded.
        If IsDisposed Then Return
        InitializeSettings()
        LoadSettings()
        LoadRecentlyAdded()

        ' Start connection IMMEDIATELY for fastest startup - don't wait for form display
        If Me.enableAutoConnect Then
            ' Fire and forget - start connection as soon as possible
            System.Threading.Tasks.Task.Run(Sub()
                                                Me.StartEarlyConnection()
                                            End Sub)
        End If
    End Sub

    Private Sub frmMain_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Some runtimes still raise Shown for a form closed during Load.
        If IsDisposed Then Return
        ' Lets the newly shown form paint before the GUI locks and the connection starts.
        Application.DoEvents()

        ' Lock the GUI since login validation needs to happen
        LockGUI(False, "Initializing - Please wait for login validation")

        ' Always proceed with normal connection (will reuse auto-connect if already in progress)
        Me.ConnectToService(False, False)
    End Sub

    ''' <summary>
    ''' ResizeEnd also fires after the window is moved, so a move saves the settings as well.
    ''' </summary>
    Private Sub frmMain_ResizeEnd(sender As Object, e As EventArgs) Handles Me.ResizeEnd
        SaveGUISettings()
    End Sub

#Region "GUI Control"
    Public Function LoadSettings() As Boolean
        lblDownloadSize.Visible = False
        lblStatus.Visible = False
        SmoothProgressBar1.Visible = False
        ' The ribbon starts minimized on every launch; no saved state is read for it.
        c1Ribbon1.Minimized = True


        ribGroupByInstalled.Pressed = My.Settings.group_installed

        ' For a Size, Nothing means Size.Empty, so a never-saved 0x0 value is skipped. Saved sizes
        ' smaller than 175 wide or 50 high are ignored too.
        If My.Settings.WindowSize <> Nothing Then
            If My.Settings.WindowSize.Height >= 50 And My.Settings.WindowSize.Width >= 175 Then
                Me.Size = My.Settings.WindowSize
                Me.CenterToScreen()
            End If
        End If

        ' Nothing compares as zero here, so a saved height of 0 is treated as unset.
        If My.Settings.SplitterSize <> Nothing Then
            C1SplitterPanel3.Height = My.Settings.SplitterSize
        End If

        Return True
    End Function

    Public Function SaveGUISettings() As Boolean
        ' Only a normal-state size is saved, so closing while maximized or minimized keeps the
        ' last restored size.
        If Me.WindowState = FormWindowState.Normal Then
            My.Settings.WindowSize = Me.Size
        End If
        ' The splitter height is saved only while the status panel is visible and tab 1 or 2 is
        ' not selected; otherwise the earlier value stays.
        If C1SplitterPanel4.Visible = True And C1DockingTab1.SelectedIndex <> 1 And C1DockingTab1.SelectedIndex <> 2 Then
            My.Settings.SplitterSize = C1SplitterPanel3.Height
        End If

        My.Settings.Save()
        Return True
    End Function

    Private Sub GetAppTitle()
        Dim AppPath As String = IO.Path.GetDirectoryName(System.Reflection.Assembly.GetEntryAssembly.Location)

        Dim squirrelFile As String = String.Format("{0}\SquirrelURL", AppPath)

        mychannel = ""
        ' The channel is whatever follows the last "/". For example, "a/b/Beta" gives "Beta" and
        ' the title "Notify (Beta)". A missing file, an empty file or a trailing "/" gives an
        ' empty channel, which is treated as "Release".
        If IO.File.Exists(squirrelFile) Then mychannel = IO.File.ReadAllText(squirrelFile).Split("/").Last
        If mychannel <> "Release" And mychannel <> "" Then
            Me.Text = String.Format("Notify ({0})", mychannel)
        Else
            If mychannel = "" Then
                mychannel = "Release"
            End If
            Me.Text = "Notify"
        End If

        ' Check for lock file and update title if data is locked
        UpdateTitleWithLockStatus()
    End Sub

    Private Sub UpdateTitleWithLockStatus()
        Try
            Dim dataPath As String = PMPointer.GetDataPath()
            Dim lockFilePath As String = System.IO.Path.Combine(dataPath, ".lock")

            If System.IO.File.Exists(lockFilePath) Then
                ' The Contains check stops the suffix being added twice when this runs more than
                ' once.
                If Not Me.Text.Contains(" - Data Locked") Then
                    Me.Text = Me.Text & " - Data Locked"
                End If
            Else
                ' Removing the suffix when there is no lock file makes the title follow the file
                ' both ways.
                Me.Text = Me.Text.Replace(" - Data Locked", "")
            End If
        Catch ex As Exception
            AppendStatus($"Could not check lock file status: {ex.Message}", EventLogEntryType.Information)
        End Try
    End Sub

    Private Sub LicenseAgreement()
        If My.Settings.isLicenseAgreed = False Then
            Dim licenseForm As New frmLicenseAgreement
            ' Any result other than OK, including closing the dialog, exits. The acceptance is
            ' saved, so the dialog appears only until it is accepted once.
            If licenseForm.ShowDialog() = vbOK Then
                My.Settings.isLicenseAgreed = True
                My.Settings.Save()
            Else
                Application.Exit()
            End If
        End If
    End Sub
#End Region

#Region "Button Click"
    Private Sub btnStart_Click(sender As Object, e As EventArgs)
        StartButton()
    End Sub

    Private Sub btnStart2_Click(sender As Object, e As EventArgs) Handles btnStart2.Click
        StartButton()
    End Sub

    Private Sub StartButton()
        ' The button caption doubles as the download state: a caption of exactly one space plus
        ' "Cancel" means a download is running. Any caption change elsewhere must keep that
        ' leading space, or this test sends every click to StartDownload.
        If btnStart2.Text = Space(1) & "Cancel" Then
            If MsgBox("Are you sure you want to cancel the update process?", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then CancelDownload()
        Else
            If MsgBox("Data downloads may take a long time depending on the manufacturer and your network connection. Are you sure you want to continue?", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then StartDownload()
        End If
    End Sub

    Private Sub StartDownload()
        LockGUI(True, "Loading")
        myDownloadErrors = 0
        AppendStatus("Starting Download", EventLogEntryType.Information)

        lblStatus.Visible = True
        lblStatus.BackColor = Color.Transparent

        SmoothProgressBar1.Visible = True
        SmoothProgressBar1.ProgressBarColor = myAccentColor

        ' (-1, -1) clears the grid selection before the download starts.
        fgStatus.Select(-1, -1)

        'Start the download
        Try
            CheckFault()
            Dim ds As New DataSet
            ' The table is copied because a DataTable can belong to only one DataSet, and adding
            ' Globals.ds.status itself would throw. The service receives the copy's XML and its schema
            ' together.
            ds.Tables.Add(Globals.ds.status.Copy)
            client.Download(ds.GetXml, ds.GetXmlSchema)
        Catch ex As Exception
            ' Service not reachable - report it and clear the download UI so the window is not left locked
            AppendStatus($"Error contacting service to start the download: {ex.Message}", EventLogEntryType.Information)
            logger.Error($"Error contacting service to start the download: {ex.Message}", ex, True, "Error", Nothing)
            ClearDownloadUI()
        End Try
    End Sub

    Public Sub CancelDownload()
        ' Marshals onto the UI thread and returns, so off-thread callers do not wait for the
        ' cancel to happen.
        If Me.InvokeRequired Then
            Me.BeginInvoke(New System.Action(AddressOf CancelDownload))
            Exit Sub
        End If

        ' Check if there's actually a download to cancel
        If Not IsDownloadInProgress() Then
            AppendStatus("No active downloads to cancel", EventLogEntryType.Information)
            Exit Sub
        End If

        AppendStatus("Cancelling Download", EventLogEntryType.Information)

        ' Check circuit breaker - don't attempt service communication if circuit breaker is open
        Try
            ' A failure here is logged only; the method still tries the service and then clears
            ' the UI.
            CheckFault()
        Catch ex As Exception
            ' Service is not available - clear UI immediately instead of trying to cancel
            AppendStatus($"Error checking client state: {ex.Message}", EventLogEntryType.Information) 'don't log spam
            logger.Error($"Error checking client state: {ex.Message}", ex, True, "Error", Nothing)
        End Try

        ' Try to cancel the download on the service side
        Try
            ' The cancel request is sent only when the channel is Opened. A faulted, closed or
            ' missing client is just logged.
            If client IsNot Nothing AndAlso client.State = System.ServiceModel.CommunicationState.Opened Then
                client.CancelDownload()
                AppendStatus("Download cancellation request sent to service", EventLogEntryType.Information)
            Else
                AppendStatus("Client not connected - cannot send cancellation request", EventLogEntryType.Information)
            End If
        Catch ex As Exception
            ' Service communication failed - proceed to cancel client-side only
            AppendStatus($"Error contacting service to cancel: {ex.Message}", EventLogEntryType.Information) 'don't log spam
            logger.Error($"Error contacting service to cancel: {ex.Message}", ex, True, "Error", Nothing)
        End Try

        ' ALWAYS clear the UI, even if service calls failed
        ' This prevents the UI from hanging when the service is unavailable
        ClearDownloadUI()
    End Sub

    Private Sub btnStatus_Click(sender As Object, e As EventArgs) Handles ribStatus.Click
        With C1SplitterPanel4
            .Visible = ribStatus.Pressed
            My.Settings.ShowStatus = ribStatus.Pressed
            My.Settings.Save()
        End With
    End Sub

    Private Sub btnDefaultWindow_Click(sender As Object, e As EventArgs) Handles ribDefaultWindow.Click
        ' The default layout is not saved here; it is saved at the next resize end or on close.
        Me.Size = New Size(875, 730)
        C1SplitterPanel3.Height = 375
        Me.CenterToScreen()
    End Sub


#End Region

    Private Sub C1SplitterPanel4_VisibleChanged(sender As Object, e As EventArgs) Handles C1SplitterPanel4.VisibleChanged
        ribStatus.Pressed = C1SplitterPanel4.Visible
    End Sub

    Private Sub C1SplitterPanel4_CloseButtonClick(sender As Object, e As EventArgs) Handles C1SplitterPanel4.CloseButtonClick
        C1SplitterPanel4.Visible = False
        My.Settings.ShowStatus = False
        My.Settings.Save()
    End Sub

#Region "Ribbon Settings"
    Private Sub c1Ribbon1_MinimizedChanged(sender As Object, e As EventArgs) Handles c1Ribbon1.MinimizedChanged
        If c1Ribbon1.Minimized Then
            MinimizeRibbonButton.Visible = False
            ExpandRibbonButton.Visible = True
        Else
            MinimizeRibbonButton.Visible = True
            ExpandRibbonButton.Visible = False
        End If
    End Sub

    Private Sub MinimizeRibbonButton_Click(sender As Object, e As EventArgs) Handles MinimizeRibbonButton.Click
        c1Ribbon1.Minimized = True
    End Sub

    Private Sub ExpandRibbonButton_Click(sender As Object, e As EventArgs) Handles ExpandRibbonButton.Click
        c1Ribbon1.Minimized = False
    End Sub
#End Region

    Private Sub btnRefresh_Click(sender As Object, e As EventArgs) Handles ribRefresh.Click
        RefreshData()
    End Sub
    Private Sub ribSettings_Click(sender As Object, e As EventArgs) Handles ribSettings.Click
        OpenSettings()
    End Sub

    Private Sub RibbonButton2_Click(sender As Object, e As EventArgs) Handles ribRefreshLogos.Click
        ' Logos are refreshed before the data refresh, so the refreshed grid can show them.
        downloadLogos(True)
        btnRefresh_Click(Nothing, Nothing)
    End Sub

    Private Sub RibbonButton31_Click(sender As Object, e As EventArgs)
        Dim exe = String.Format("{0}\Configura Library Platform\Data Warehouse\DataWarehouseTray.exe", Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles))
        If System.IO.File.Exists(exe) Then
            System.Diagnostics.Process.Start(exe)
        Else
            MsgBox(String.Format("File Missing: {0}. Verify you are on the correct computer.", exe))
        End If
    End Sub

    Private Sub RibbonButton3_Click(sender As Object, e As EventArgs) Handles ribOpenTray.Click
        ' On a 32-bit process under 64-bit Windows, SpecialFolder.ProgramFiles resolves to the x86
        ' Program Files folder.
        Dim exe = String.Format("{0}\Configura Library Platform\Data Warehouse\DataWarehouseTray.exe", Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles))
        If System.IO.File.Exists(exe) Then
            System.Diagnostics.Process.Start(exe)
        Else
            MsgBox(String.Format("File Missing: {0}. Verify you are on the correct computer.", exe))
        End If
    End Sub

End Class
End Namespace
