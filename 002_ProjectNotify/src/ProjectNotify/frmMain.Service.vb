Imports System.ComponentModel
Imports C1.Win
Imports C1.Framework
Imports C1.Win.Ribbon
Imports System.ServiceModel
Imports System.IO
Imports System.IO.Compression
Imports Configura.Application.Update.Download
Imports Configura.Lib.Xml
Imports Configura.Lib.String
Imports Configura.Lib.Logging
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading

Namespace ProjectNotify
Partial Public Class frmMain
    Inherits C1.Win.Ribbon.C1RibbonForm

    Public WithEvents frmLogin As Configura.Lib.Credentials.UI.frmLogin

    'Control connection resilience

    'Background connection monitoring

    'Health check interval

    Public Sub ReadStatus(_status As DataTable)

        ' BeginUpdate and EndUpdate bracket the clear and refill, so the grid repaints once
        ' instead of once per row.
        fgStatus.BeginUpdate()

        'Copy status to Globals.ds so the class will receive the update
        Globals.ds.status.Clear()

        For Each row As DataRow In _status.Rows
            ' ImportRow copies values into Globals.ds.status, matching columns by name. The grid
            ' is then bound to that shared table, not to the _status passed in.
            Globals.ds.status.ImportRow(row)
        Next

        fgStatus.DataSource = Globals.ds.status
        fgStatus.AutoSizeCols()
        fgStatus.EndUpdate()
    End Sub

    Private Sub CannotConnect(ex As Exception)

        Dim msg As String = "Cannot connect to the CI Library Warehouse service. Do you want to contact support? Error: " & ex.Message
        logger.Warn(msg, False, "Warning")
        If MessageBox.Show(msg, "Data Warehouse", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.Yes Then
            Process.Start("https://www.vendor.example/support/projectmatrix")
        End If
        ' The form closes whatever the user answers.
        Me.Close()
        Exit Sub
    End Sub

    Private Sub StartEarlyConnection()
        Try
            ' Check configuration to see if auto-connect is enabled
            If Not enableAutoConnect Then
                AppendStatus("Auto-connect is disabled in configuration", EventLogEntryType.Information)
                Return
            End If

            ' Use configured delay to allow UI to initialize properly
            Thread.Sleep(earlyConnectionDelayMs)

            ' Only attempt if service is running
            If isDataWarehouseRunning() Then
                AppendStatus("Attempting early connection to service...", EventLogEntryType.Information)
                ' Reached only when a matching process exists and its port accepts a TCP
                ' connection.
                ConnectToService(False, False)
            Else
                AppendStatus("Service not yet available, will retry when shown...", EventLogEntryType.Information)
            End If
        Catch ex As Exception
            ' Don't show errors for early connection attempts - just log them
            logger.Info($"Early connection attempt failed: {ex.Message}")
        End Try
    End Sub

    Private Function isDataWarehouseRunning() As Boolean
        Try
            ' Check for common service process names
            For Each processname As String In {"ProjectMatrixDataSyncService", "DataWarehouse"}
                If Process.GetProcessesByName(processname).Length > 0 Then
                    ' Process is running, now check if service is actually listening
                    If IsServiceListening() Then
                        Return True
                    End If
                End If
            Next
        Catch ex As Exception
            logger.Error(ex.ToString, ex)
        End Try

        Return False
    End Function

    Private Function IsServiceListening() As Boolean
        Try
            ' Try to actually connect to the service endpoint to verify it's listening
            Using testClient As New TcpClient()
                ' A completed wait only means the attempt finished; EndConnect throws if the
                ' connection was refused, and the catch turns that into False. On timeout the
                ' Using disposes the client, which abandons the pending attempt.
                Dim result As IAsyncResult = testClient.BeginConnect(My.Settings.svr_address, My.Settings.svr_port, Nothing, Nothing)
                Dim success As Boolean = result.AsyncWaitHandle.WaitOne(serviceListeningTimeoutMs)

                If success Then
                    testClient.EndConnect(result)
                    Return True
                End If
            End Using
        Catch ex As Exception
            ' If we can't connect to the port, the service is not listening
            logger.Debug($"Service not listening on {My.Settings.svr_address}:{My.Settings.svr_port} - {ex.Message}")
        End Try

        Return False
    End Function

    Private Function RunRunAs() As Boolean
        Try
            If MessageBox.Show("The CI Library Warehouse service is not running. Do you want to start it?", "DataWarehouse", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.Yes Then

                Dim runasFile As String = String.Format("{0}\Configura Library Platform\Data Warehouse\PMRunAs.exe", Environment.GetFolderPath(System.Environment.SpecialFolder.ProgramFiles))

                If File.Exists(runasFile) Then
                    Dim ps As New ProcessStartInfo() With {
                            .FileName = runasFile,
                            .Arguments = String.Format("-n ""{0}"" -t ""{1}""", "CI Library Warehouse", "start"),
                            .WindowStyle = ProcessWindowStyle.Normal
                        }

                    ' Start the service and wait for it to complete
                    Dim proc As Process = Process.Start(ps)
                    ' This waits for the launcher process to exit, not for the service to accept
                    ' connections. That is why the listening poll below is needed.
                    proc.WaitForExit()

                    ' Wait for service to actually start listening (with configured timeout)
                    AppendStatus("Service started. Waiting for service to initialize...", EventLogEntryType.Information)

                    ' Wait for service to start listening (with configured timeout)
                    Dim maxWaitSeconds As Integer = serviceStartupWaitSeconds
                    Dim waitedSeconds As Integer = 0

                    ' waitedSeconds counts loop passes, not seconds. The real wait is
                    ' serviceStartupWaitSeconds × serviceStartupCheckIntervalMs, so 30 passes at
                    ' 500 ms is about 15 s. Thread.Sleep blocks the calling thread for that whole
                    ' time.
                    While waitedSeconds < maxWaitSeconds AndAlso Not IsServiceListening()
                        Thread.Sleep(serviceStartupCheckIntervalMs) ' Check at configured interval
                        waitedSeconds += 1

                        ' Update status for user feedback
                        AppendStatus($"Waiting for service to be ready... ({waitedSeconds}/{maxWaitSeconds} seconds)", EventLogEntryType.Information)
                    End While

                    ' The service process was started, so let's try to connect anyway
                    If IsServiceListening() Then
                        AppendStatus("Service is ready and listening for connections.", EventLogEntryType.Information)
                        Return True
                    Else
                        AppendStatus("Service started but may not be fully ready yet. Will retry connection.", EventLogEntryType.Information)
                        ' Still return True because the service process was started
                        Return True
                    End If
                Else
                    MessageBox.Show($"Cannot find {runasFile}. Make sure CI Library Warehouse is installed.")
                End If
            End If
        Catch ex As Exception
            logger.Error(ex.ToString, ex)
            ' An exception here closes the form and still falls through to return False.
            Me.Close()
        End Try
        Return False
    End Function

    Private Sub DisconnectService()
        'Disconnect and end the service
        Try
            ' Stop connection monitoring
            StopConnectionHealthMonitoring()

            ' Check if downloads are in progress before disconnecting
            If IsDownloadInProgress() Then
                AppendStatus("Downloads in progress - keeping service connection alive", EventLogEntryType.Information)
                Return
            End If

            If client IsNot Nothing Then
                ' Check if client is still connected before trying to disconnect
                Dim isConnected As Boolean = False
                Try
                    ' Reading State can throw on a client in a bad state. Any failure counts as
                    ' not connected, so Disconnect is skipped but Close or Abort still runs.
                    If client.State = CommunicationState.Opened Then
                        isConnected = True
                    End If
                Catch
                    ' If we can't check the state, assume it's not connected
                    isConnected = False
                End Try

                If isConnected Then
                    AppendStatus("Disconnecting service", EventLogEntryType.Information)

                    ' Try to disconnect with a timeout to prevent indefinite hanging
                    Try
                        Dim disconnectTask = Task.Run(Sub() client.Disconnect(My.Computer.Name))
                        ' On timeout the task is not cancelled; Disconnect may still be running
                        ' when Close is attempted below.
                        If Not disconnectTask.Wait(3000) Then ' 3 second timeout
                            AppendStatus("Disconnect timeout - service may not be responding", EventLogEntryType.Information)
                        End If
                    Catch ex As Exception
                        AppendStatus($"Error during disconnect: {ex.Message}", EventLogEntryType.Information)
                        ' Continue with closing even if disconnect fails
                    End Try
                Else
                    AppendStatus("Service not available - skipping disconnect", EventLogEntryType.Information)
                End If

                ' Close client with timeout protection
                Try
                    Dim closeTask = Task.Run(Sub() client.Close())
                    ' Close is bounded at 2 s and then replaced by Abort, so shutdown never waits
                    ' on an unresponsive service for more than about 5 s in total.
                    If Not closeTask.Wait(2000) Then ' 2 second timeout
                        AppendStatus("Close timeout - forcing abort", EventLogEntryType.Information)
                        client.Abort()
                    End If
                Catch ex As Exception
                    Try
                        client.Abort()
                    Catch abortEx As Exception
                        AppendStatus($"Error during abort: {abortEx.Message}", EventLogEntryType.Information)
                    End Try
                End Try
                ' Cleared after Close or Abort in every path, so the next connect always builds a
                ' new client.
                client = Nothing
            End If

            ' Clean up instance context
            instanceContext = Nothing

            AppendStatus("Service disconnected successfully", EventLogEntryType.Information)

        Catch ex As Exception
            AppendStatus($"Error during disconnect: {ex.Message}", EventLogEntryType.Information)
            logger.Error($"Error during disconnect: {ex.Message}", ex)
        End Try
    End Sub

#Region "RunAs Support"

    Private Function CheckServiceStatus(servicename As String, computername As String) As Boolean
        Try
            ' Any exception, such as an unknown service name or an unreachable computer, is logged
            ' and reported as not running.
            Using sc As New ServiceProcess.ServiceController(servicename, computername)
                If sc.Status = ServiceProcess.ServiceControllerStatus.Running Then
                    Return True
                End If
            End Using
        Catch ex As Exception
            logger.Error(ex.ToString, ex)
        End Try
        Return False
    End Function

#End Region

#Region "Connection Health Monitoring"

    Private Function IsDownloadInProgress() As Boolean
        Try
            ' Check if there are any active downloads by examining status
            If ds IsNot Nothing AndAlso ds.status IsNot Nothing Then
                ' A row counts as active only if its status column is exactly one of these three
                ' values. Any other text, including a different case, is treated as finished.
                Dim downloadingStatuses = ds.status.Select("status = 'Downloading' OR status = 'Preparing' OR status = 'Extracting'")
                Return downloadingStatuses.Length > 0
            End If
        Catch ex As Exception
            logger.Error($"Error checking download progress: {ex.Message}", ex)
        End Try
        ' Any exception, including a missing status column, reports no downloads.
        ' DisconnectService then goes ahead and disconnects.
        Return False
    End Function

    Private Sub CheckForActiveDownloads()
        Try
            ' Re-register client connection for download progress updates
            If client IsNot Nothing AndAlso client.State = CommunicationState.Opened Then
                client.Register(My.Computer.Name)
                AppendStatus("Re-registered client connection for download progress", EventLogEntryType.Information)

                ' Check fault
                CheckFault()

                ' If there are active downloads, refresh the data to update the UI
                client.GetData()
                AppendStatus("Checking for active downloads...", EventLogEntryType.Information)
            End If
        Catch ex As Exception
            AppendStatus($"Error checking for active downloads: {ex.Message}", EventLogEntryType.Information)
            logger.Error($"Error checking for active downloads: {ex.Message}", ex)
        End Try
    End Sub

    Private Sub HandleLoginComplete(data As String)
        'Populate the UI and Start the Update Timer
        Try
            ' Add diagnostic logging
            AppendStatus($"HandleLoginComplete called with data length: {If(data IsNot Nothing, data.Length, 0)}", EventLogEntryType.Information)

            ' Close the login form if it's still open
            If frmLogin IsNot Nothing Then
                ' The flag is True only while Close runs. Handlers raised by that Close see True;
                ' a close from the user sees False.
                isLoginFormClosingProgrammatically = True
                frmLogin.Close()
                isLoginFormClosingProgrammatically = False
            End If

            ' In VB a Nothing string compares equal to "", so Nothing also exits here. The login
            ' form has already been closed either way.
            If data = "" Then
                AppendStatus("HandleLoginComplete: data is empty, exiting", EventLogEntryType.Information)
                Exit Sub
            End If

            'Set Login state
            isLoggedIn = True

            'Parse the data
            Dim login_json As String = data.Split(StringExt.ToChar("|"))(0)
            ' data must hold at least six '|'-separated fields: json, first name, last name,
            ' email, base64 image, subscriptions. With fewer, an index here throws. The catch then
            ' ends the method with isLoggedIn already True and UnlockGUI not called.
            Dim login_firstname As String = data.Split(StringExt.ToChar("|"))(1)
            Dim login_lastname As String = data.Split(StringExt.ToChar("|"))(2)
            Dim login_email As String = data.Split(StringExt.ToChar("|"))(3)
            Dim login_img As String = data.Split(StringExt.ToChar("|"))(4)
            Dim login_subscriptions As String = data.Split(StringExt.ToChar("|"))(5)

            ' Add more diagnostic logging
            AppendStatus($"HandleLoginComplete: Parsed user data - FirstName: '{login_firstname}', LastName: '{login_lastname}', Email: '{login_email}'", EventLogEntryType.Information)

            'Set the user image
            Dim img As Image = Configura.Lib.Images.ImageUtil.CreateCircularImageCutout(Configura.Lib.Credentials.UI.Images.NoUser())
            ' The default no-user image is built first, so both icons are set even when login_img
            ' is empty.
            Dim shrunkimg As Image = Configura.Lib.Images.ImageUtil.ShrinkImage(img)

            ' Add diagnostic logging for control state
            AppendStatus($"HandleLoginComplete: Setting ribbon controls - ribLogin: {If(ribLogin IsNot Nothing, "Available", "Null")}, ribLogout: {If(ribLogout IsNot Nothing, "Available", "Null")}, ribPMAccess: {If(ribPMAccess IsNot Nothing, "Available", "Null")}", EventLogEntryType.Information)

            'Hide the login button
            If ribLogin IsNot Nothing Then
                ribLogin.Visible = False
                AppendStatus("HandleLoginComplete: Set ribLogin.Visible = False", EventLogEntryType.Information)
            End If

            'Show the logout button
            If ribLogout IsNot Nothing Then
                ribLogout.Visible = True
                AppendStatus("HandleLoginComplete: Set ribLogout.Visible = True", EventLogEntryType.Information)
            End If

            'Set the textbox
            If ribPMAccess IsNot Nothing Then
                ribPMAccess.Text = login_firstname
                AppendStatus($"HandleLoginComplete: Set ribPMAccess.Text = '{login_firstname}'", EventLogEntryType.Information)
            End If

            'Set the icon(s)
            If login_img <> "" Then
                'Set the image
                img = Configura.Lib.Images.ImageUtil.CreateCircularImageCutout(Configura.Lib.Images.ImageUtil.Base64ToImage(login_img))
                shrunkimg = Configura.Lib.Images.ImageUtil.ShrinkImage(img)
                AppendStatus("HandleLoginComplete: Set profile image from base64 data", EventLogEntryType.Information)
            Else
                AppendStatus("HandleLoginComplete: No base64 image data, using default profile image", EventLogEntryType.Information)
            End If

            If ribPMAccess IsNot Nothing Then
                'Load the icon into the ribbon button
                ribPMAccess.IconSet.Clear()
                ' The ribbon picks from the IconSet by size: 32×32 for large display, 16×16 for
                ' small. Clear first so repeated logins do not stack icons.
                ribPMAccess.IconSet.Add(New C1.Framework.C1BitmapIcon(Nothing, New Size(32, 32), Color.Transparent, img))
                ribPMAccess.IconSet.Add(New C1.Framework.C1BitmapIcon(Nothing, New Size(16, 16), Color.Transparent, shrunkimg))
                AppendStatus("HandleLoginComplete: Set ribPMAccess icon set", EventLogEntryType.Information)
            End If

            If ribLogout IsNot Nothing Then
                'Load the icon into the ribbon logout button too
                ribLogout.IconSet.Clear()
                ribLogout.IconSet.Add(New C1.Framework.C1BitmapIcon(Nothing, New Size(32, 32), Color.Transparent, img))
                ribLogout.IconSet.Add(New C1.Framework.C1BitmapIcon(Nothing, New Size(16, 16), Color.Transparent, shrunkimg))
                AppendStatus("HandleLoginComplete: Set ribLogout icon set", EventLogEntryType.Information)
            End If

            'Add to the profile
            If ribPMAccess IsNot Nothing Then
                ribPMAccess.LoadUserProfile("Notify", login_firstname & " " & login_lastname, login_email, img)
                AppendStatus($"HandleLoginComplete: Called ribPMAccess.LoadUserProfile with name: '{login_firstname} {login_lastname}', email: '{login_email}'", EventLogEntryType.Information)
            Else
                AppendStatus("HandleLoginComplete: ribPMAccess is null, cannot call LoadUserProfile", EventLogEntryType.Information)
            End If

            'Load notifications from the cached login data
            AppendStatus($"Loading notifications from cached login: {login_subscriptions}", EventLogEntryType.Information)
            If ribNotifications IsNot Nothing Then
                ribNotifications.LoadNotifications(login_subscriptions)
            End If

            ' Update status to indicate successful login state restoration
            AppendStatus($"Login state restored for {login_firstname}", EventLogEntryType.Information)

            ' Force a refresh of the UI to ensure changes are visible
            System.Windows.Forms.Application.DoEvents()
            AppendStatus("HandleLoginComplete: Forced UI refresh with Application.DoEvents()", EventLogEntryType.Information)

            UnlockGUI()
            AppendStatus("HandleLoginComplete: Called UnlockGUI()", EventLogEntryType.Information)

        Catch ex As Exception
            AppendStatus($"Error handling login complete: {ex.Message}", EventLogEntryType.Information)
            logger.Error($"Error handling login complete: {ex.Message}", ex)
        End Try
    End Sub

    Public Sub RefreshLoginUI()
        ' Refresh the login UI state
        Try
            If isLoggedIn Then
                ' Update login buttons visibility
                If ribLogin IsNot Nothing Then ribLogin.Visible = False
                If ribLogout IsNot Nothing Then ribLogout.Visible = True

                ' Force UI refresh
                If c1Ribbon1 IsNot Nothing Then
                    c1Ribbon1.Invalidate()
                    c1Ribbon1.Refresh()
                End If

                AppendStatus("Login UI refreshed", EventLogEntryType.Information)
            Else
                ' Show login button when logged out
                If ribLogin IsNot Nothing Then ribLogin.Visible = True
                If ribLogout IsNot Nothing Then ribLogout.Visible = False

                ' Force UI refresh
                If c1Ribbon1 IsNot Nothing Then
                    c1Ribbon1.Invalidate()
                    c1Ribbon1.Refresh()
                End If

                AppendStatus("Logout UI refreshed", EventLogEntryType.Information)
            End If
        Catch ex As Exception
            AppendStatus($"Error refreshing login UI: {ex.Message}", EventLogEntryType.Information)
        End Try
    End Sub

    Private Sub RestoreDownloadProgressUI()
        ' Restore UI controls when downloads are in progress after app restart
        ' Must run on UI thread to access UI controls
        Try
            If IsDownloadInProgress() Then
                AppendStatus("Active downloads detected - restoring progress display", EventLogEntryType.Information)

                ' Lock GUI to prevent user interactions during downloads
                LockGUI(True, "Downloads in progress")

                ' Start a timer to periodically check download status
                StartDownloadProgressTimer()

                AppendStatus("Download progress restored - you can monitor progress or cancel if needed", EventLogEntryType.Information)
            End If
        Catch ex As Exception
            AppendStatus($"Error restoring download progress UI: {ex.Message}", EventLogEntryType.Information)
            logger.Error($"Error restoring download progress UI: {ex.Message}", ex)
        End Try
    End Sub

    Private WithEvents downloadProgressTimer As System.Timers.Timer

    Private Sub StartDownloadProgressTimer()
        Try
            ' Stop existing timer if running
            If downloadProgressTimer IsNot Nothing Then
                downloadProgressTimer.Stop()
                downloadProgressTimer.Dispose()
            End If

            ' Create timer to check download progress every second
            downloadProgressTimer = New System.Timers.Timer(1000) ' 1 second
            ' The handler on a replaced timer is not removed. Only Stop and Dispose above keep the
            ' old timer from firing.
            AddHandler downloadProgressTimer.Elapsed, AddressOf RefreshDownloadProgress
            downloadProgressTimer.Start()

            AppendStatus("Download progress monitoring started", EventLogEntryType.Information)
        Catch ex As Exception
            AppendStatus($"Error starting download progress timer: {ex.Message}", EventLogEntryType.Information)
            logger.Error($"Error starting download progress timer: {ex.Message}", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Runs on a thread-pool thread. Control access must go through Invoke, as done below.
    ''' </summary>
    Private Sub RefreshDownloadProgress(sender As Object, e As System.Timers.ElapsedEventArgs)
        Try
            ' Check if downloads are still in progress
            If Not IsDownloadInProgress() AndAlso downloadProgressTimer IsNot Nothing Then
                ' Downloads completed, stop timer and unlock GUI
                downloadProgressTimer.Stop()
                downloadProgressTimer.Dispose()
                downloadProgressTimer = Nothing

                ' Must run UI operations on the main thread
                If Me.InvokeRequired Then
                    Me.Invoke(CType(Sub()
                                        AppendStatus("Download progress monitoring stopped - no active downloads", EventLogEntryType.Information)
                                        UnlockGUI()
                                    End Sub, Action))
                Else
                    AppendStatus("Download progress monitoring stopped - no active downloads", EventLogEntryType.Information)
                    UnlockGUI()
                End If
            End If
        Catch ex As Exception
            If Me.InvokeRequired Then
                Me.Invoke(CType(Sub()
                                    AppendStatus($"Error refreshing download progress: {ex.Message}", EventLogEntryType.Information)
                                    logger.Error($"Error refreshing download progress: {ex.Message}", ex)
                                End Sub, Action))
            Else
                AppendStatus($"Error refreshing download progress: {ex.Message}", EventLogEntryType.Information)
                logger.Error($"Error refreshing download progress: {ex.Message}", ex)
            End If
        End Try
    End Sub

    Private Sub SafeClientRegister()
        Try
            If client IsNot Nothing Then
                client.Register(My.Computer.Name)
            End If
        Catch ex As Global.System.ServiceModel.CommunicationException
            ' Handle WCF communication errors gracefully
            logger.Debug($"WCF communication exception during registration: {ex.Message}")
        Catch ex As Exception
            AppendStatus($"Error in safe client register: {ex.Message}", EventLogEntryType.Information)
            logger.Error($"Error in safe client register: {ex.Message}", ex)
        End Try
    End Sub

    Public Sub ClientFaulted()

        ' Check if downloads are in progress - if so, don't refresh data yet
        If IsDownloadInProgress() Then
            AppendStatus("Downloads in progress - reconnecting without refreshing data", EventLogEntryType.Information)
            ' With downloads active, reconnect takes the second-argument True path, skipping the
            ' data refresh that would replace status rows still in use.
            ConnectToService(True, True)
            Exit Sub
        End If

        'Reconnect to the WCF Service
        ConnectToService(True, False)
    End Sub

    Public Sub CheckFault()

        If client IsNot Nothing Then

            ' Or evaluates both sides even when the first is True. Both InnerChannel and
            ' ChannelFactory must be readable on a non-Nothing client.
            If client.InnerChannel.State = CommunicationState.Faulted Or client.ChannelFactory.State = CommunicationState.Closed Then

                Dim msg As String = "Cannot connect to service. Do you want to try to reconnect?"
                Dim resp As Microsoft.VisualBasic.MsgBoxResult = MsgBox(msg, MsgBoxStyle.YesNo + MsgBoxStyle.Critical)
                If resp = MsgBoxResult.Yes Then
                    ' Reconnection happens only if the user answers Yes; otherwise the faulted
                    ' client is left as it is.
                    ClientFaulted()
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' The breaker is open only while both conditions hold: at least maxFailures recorded, and less
    ''' than circuitBreakerTimeout since the last failure. With maxFailures 3 and a 60 s timeout,
    ''' the third failure blocks attempts for 60 s after that failure.
    ''' </summary>
    Private Function IsCircuitBreakerOpen() As Boolean
        'Implement circuit breaker logic
        If connectionFailureCount >= maxFailures Then
            If DateTime.Now - lastFailureTime < circuitBreakerTimeout Then
                Return True
            Else
                ' Reset circuit breaker after timeout
                connectionFailureCount = 0
                ' MinValue marks "no failure recorded". Now minus MinValue is always larger than
                ' any realistic timeout, so the breaker cannot be open from this value.
                lastFailureTime = DateTime.MinValue
                AppendStatus("Circuit breaker reset. Connection attempts are now allowed.", EventLogEntryType.Information)
            End If
        End If
        Return False
    End Function

    Private Sub RecordConnectionFailure()
        'Call this method when connection fails
        connectionFailureCount += 1
        ' Every failure restarts the timeout window, so failures arriving faster than
        ' circuitBreakerTimeout keep the breaker open.
        lastFailureTime = DateTime.Now
        AppendStatus($"Connection failure recorded. Count: {connectionFailureCount}/{maxFailures}", EventLogEntryType.Information)
    End Sub

    Private Sub RecordConnectionSuccess()
        'Call this method when connection succeeds
        connectionFailureCount = 0
        lastFailureTime = DateTime.MinValue
        AppendStatus("Connection successful. Circuit breaker reset.", EventLogEntryType.Information)
    End Sub

    Private Sub StartConnectionHealthMonitoring()
        'Start health monitoring after successful connection
        Try
            ' Stop existing timer if running
            If connectionHealthTimer IsNot Nothing Then
                connectionHealthTimer.Stop()
                connectionHealthTimer.Dispose()
            End If

            ' Create new timer for health checks
            connectionHealthTimer = New System.Timers.Timer(healthCheckIntervalMs)
            AddHandler connectionHealthTimer.Elapsed, AddressOf CheckConnectionHealth
            connectionHealthTimer.Start()

            AppendStatus("Connection health monitoring started.", EventLogEntryType.Information)
        Catch ex As Exception
            AppendStatus($"Error starting connection health monitoring: {ex.Message}", EventLogEntryType.Information)
        End Try
    End Sub

    Private Sub StopConnectionHealthMonitoring()
        'Stop health monitoring when disconnecting
        Try
            If connectionHealthTimer IsNot Nothing Then
                connectionHealthTimer.Stop()
                connectionHealthTimer.Dispose()
                connectionHealthTimer = Nothing
                AppendStatus("Connection health monitoring stopped.", EventLogEntryType.Information)
            End If
        Catch ex As Exception
            AppendStatus($"Error stopping connection health monitoring: {ex.Message}", EventLogEntryType.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Runs on a thread-pool thread every healthCheckIntervalMs. While the client is missing or not
    ''' Opened, every tick calls ClientFaulted again, so reconnect attempts repeat at that interval.
    ''' </summary>
    Private Sub CheckConnectionHealth(sender As Object, e As System.Timers.ElapsedEventArgs)
        'Handle periodic connection health checks in the background
        Try
            ' Check if connection is healthy
            If client IsNot Nothing AndAlso client.State = CommunicationState.Opened Then
                Return
            End If

            AppendStatus("Connection health check failed. Attempting reconnection...", EventLogEntryType.Information)
            ClientFaulted()

        Catch ex As Exception
            AppendStatus($"Connection health check error: {ex.Message}", EventLogEntryType.Information)
            'Attempt connection fault to recover
            ClientFaulted()
        End Try
    End Sub

#End Region
End Class
End Namespace
