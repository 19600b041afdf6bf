#Region "Imports"
Imports System.ServiceModel
Imports System.ServiceModel.Channels
Imports System.Threading
Imports System.Xml
Imports Configura.Lib.Credentials
Imports C1.Win
Imports Newtonsoft.Json
Imports ProjectNotify.ServiceReference1
Imports SmoothProgressBar
Imports C1.Win.Misc
#End Region

Namespace ProjectNotify
Partial Public Class frmMain
    Inherits C1.Win.Ribbon.C1RibbonForm

    ''' <summary>
    ''' Establishes connection to the Project Notify service, starting it if needed.
    ''' </summary>
    ''' <param name="reconnect">When set to True indicates an attempt is being made to re-connect</param>
    ''' <param name="preserveDownloadState">When set to True does not change the download state</param>
    ''' <remarks></remarks>
    Private Async Sub ConnectToService _
            (Optional reconnect As Boolean = False, Optional preserveDownloadState As Boolean = False)

        ' Check circuit breaker before attempting connection
        If IsCircuitBreakerOpen() Then
            AppendStatus("Circuit breaker is open. Connection attempts are temporarily disabled.", EventLogEntryType.Information)
            CannotConnect(New Exception("Too many recent connection failures. Please wait before retrying."))
            Return
        End If

        Dim retryCount As Integer = 0
        Dim shouldRetry As Boolean = True

        While retryCount < maxRetryAttempts And shouldRetry

            Dim retryDelay As Integer = 0

            Try

                If InvokeRequired Then

                    Invoke(New Action(Sub() LockGUI(False, "Connecting to CI Library Warehouse service")))
                Else
                    LockGUI(False, "Connecting to CI Library Warehouse service")
                End If


                AppendStatus(String.Format("Connecting to CI Library Warehouse service (attempt {0}/{1})", retryCount + 1, maxRetryAttempts), EventLogEntryType.Information)


                GetAppTitle()

                ' This binding is used with code that can take several minutes to return, hence the large timeout
                ' Configure XML quotas to avoid "Exceeded max array length quota 16384" errors
                Dim quotas As New XmlDictionaryReaderQuotas() With {
                    .MaxDepth = Integer.MaxValue,
                    .MaxStringContentLength = Integer.MaxValue,
                    .MaxArrayLength = Integer.MaxValue,
                    .MaxBytesPerRead = Integer.MaxValue,
                    .MaxNameTableCharCount = Integer.MaxValue
                }

                Dim session = New ReliableSession() With {
                    .InactivityTimeout = TimeSpan.FromMinutes(30),
                    .Ordered = True
                }

                ' Built inside a lambda, so that a runtime lacking a member of the binding (Mono has no
                ' ReliableSession setter) fails here, inside the Try, not the whole method.
                Dim binding = (Function() New WSDualHttpBinding(WSDualHttpSecurityMode.None) With {
                    .ClientBaseAddress = New Uri($"http://{My.Computer.Name}:{My.Settings.client_port}/clp/client"),
                    .MaxReceivedMessageSize = Integer.MaxValue,
                    .ReceiveTimeout = TimeSpan.FromMinutes(10), ' Long timeout for large categories
                    .SendTimeout = TimeSpan.FromMinutes(5),
                    .OpenTimeout = TimeSpan.FromMinutes(2),
                    .CloseTimeout = TimeSpan.FromMinutes(1),
                    .ReaderQuotas = quotas,
                    .ReliableSession = session
                })()

                Dim address As New EndpointAddress($"http://{My.Settings.svr_address}:{My.Settings.svr_port}/clp/server")

                If client IsNot Nothing Then client.Abort()
                instanceContext = New InstanceContext(New CallbackHandler())
                client = New DataSyncClient(instanceContext, binding, address)
                client.Open()

                Dim result = client.Register(My.Computer.Name)
                AppendStatus(String.Format("Service login response: {0}", result), EventLogEntryType.Information)

                GetServerVersion()

                ' Reset retry state on successful connection
                RecordConnectionSuccess()

                ' Start connection health monitoring
                StartConnectionHealthMonitoring()

                ' Update ribbon tabs based on connection state (locked while connecting)
                UpdateTitleWithLockStatus()

                ' Reset cursor when service connection succeeds (for all code paths)
                If InvokeRequired Then
                    SafeBeginInvoke(Sub() Cursor = Cursors.Default)
                Else
                    Cursor = Cursors.Default
                End If

                ' Check for deprecation information
                CheckDeprecationAsync()

                If Not reconnect Then
                    ' Skip login requirement if downloads are in progress
                    If Not IsDownloadInProgress() Then
                        ' Check if service is already logged in (indicates valid cached login)
                        If result.StartsWith("SERVICE_LOGGED_IN") Then
                            AppendStatus("Service is already logged in - using service login state", EventLogEntryType.Information)
                            ' Check if service returned user data
                            If result.Contains("|") AndAlso result.Split("|"c).Length > 1 Then
                                AppendStatus("Service provided user data - populating UI from service data", EventLogEntryType.Information)
                                Dim parts = result.Split({"|"c}, 2)
                                If parts.Length > 1 Then
                                    AppendStatus($"Calling HandleLoginComplete with service data: {parts(1).Substring(0, Math.Min(50, parts(1).Length))}...", EventLogEntryType.Information)
                                    If InvokeRequired Then
                                        SafeBeginInvoke(Of String)(AddressOf HandleLoginComplete, parts(1))
                                    Else
                                        HandleLoginComplete(parts(1))
                                    End If
                                End If
                            Else
                                AppendStatus("Service is logged in but no user data provided - showing login form", EventLogEntryType.Information)
                                Login("")
                            End If
                        ElseIf result = "LOGIN_REQUIRED" Then
                            AppendStatus("No valid cached login and service not logged in - showing login form", EventLogEntryType.Information)
                            Login("")
                        Else
                            AppendStatus(String.Format("Login response: {0} - showing login form", result), EventLogEntryType.Information)
                            Login("")
                        End If
                    Else
                        AppendStatus("Downloads in progress - skipping login requirement", EventLogEntryType.Information)

                        ' If downloads are in progress and user is logged in, unlock UI for WarehouseSync access
                        If Globals.isLoggedIn Then
                            AppendStatus("Downloads in progress and user is logged in - unlocking UI", EventLogEntryType.Information)
                            UnlockGUI()
                        Else
                            AppendStatus("Downloads in progress but user not logged in - keeping UI locked", EventLogEntryType.Information)
                        End If
                    End If

                    ' Check for active downloads after connection is established
                    CheckForActiveDownloads()
                Else

                    ' Handle reconnection case
                    If preserveDownloadState Then
                        AppendStatus("Reconnected - preserving download progress", EventLogEntryType.Information)

                        ' If download is active, just re-register the client without changing state
                        client.Register(My.Computer.Name)

                        ' If downloads are in progress and user is logged in, unlock UI for WarehouseSync access
                        If Globals.isLoggedIn Then
                            If InvokeRequired Then
                                SafeBeginInvoke(AddressOf UnlockGUI)
                            Else
                                UnlockGUI()
                            End If
                        Else
                            AppendStatus("Reconnected but user not logged in - keeping UI locked", EventLogEntryType.Information)
                        End If
                    Else
                        ' If user is logged in and no downloads are active, unlock the GUI
                        If Globals.isLoggedIn Then
                            If InvokeRequired Then
                                SafeBeginInvoke(AddressOf UnlockGUI)
                            Else
                                UnlockGUI()
                            End If
                        Else
                            AppendStatus("Reconnected but user not logged in - keeping UI locked", EventLogEntryType.Information)
                        End If
                    End If
                End If

                shouldRetry = False

            Catch ex As Exception
                ' Handle connection failure with smart retry logic
                If InvokeRequired Then
                    SafeBeginInvoke(Sub() Cursor = Cursors.Default)
                Else
                    Cursor = Cursors.Default
                End If

                retryCount += 1
                RecordConnectionFailure()

                ' For the first failure, don't immediately run RunRunAs - give service a chance to start
                If Not isDataWarehouseRunning() Then
                    ' Service is not running - only try RunRunAs after a few attempts
                    If retryCount = 1 OrElse retryCount Mod 3 = 0 Then
                        ' Try RunRunAs on first attempt and every 3rd attempt after that
                        If Not RunRunAs() Then
                            CannotConnect(ex)
                            shouldRetry = False
                        End If
                    ElseIf retryCount >= maxRetryAttempts Then
                        CannotConnect(ex)
                        shouldRetry = False
                    Else
                        ' Service might be starting up - wait before retrying
                        retryDelay = CInt(Math.Min(baseRetryDelayMs * Math.Pow(2, retryCount - 1), maxRetryDelayMs))
                        AppendStatus($"Service appears to be starting up. Waiting {retryDelay / 1000} seconds before retry...", EventLogEntryType.Information)
                    End If
                Else
                    ' Service is running but connection failed
                    If retryCount >= maxRetryAttempts Then
                        CannotConnect(ex)
                        shouldRetry = False
                    Else
                        ' Retry connection with exponential backoff
                        retryDelay = CInt(Math.Min(baseRetryDelayMs * Math.Pow(2, retryCount - 1), maxRetryDelayMs))
                        AppendStatus($"Connection attempt {retryCount} failed: {ex.Message}", EventLogEntryType.Information)
                        AppendStatus($"Retrying in {retryDelay / 1000} seconds...", EventLogEntryType.Information)
                    End If
                End If
            End Try

            ' Wait before retrying (if we should retry)
            If shouldRetry And retryDelay > 0 Then
                Await Task.Delay(retryDelay)
            End If

        End While
    End Sub
    ''' <summary>
    ''' Checks for deprecation information from the server asynchronously
    ''' </summary>
    Private Async Sub CheckDeprecationAsync()
        Try
            Dim deprecationJson As String = Await client.CheckDeprecationInfoAsync()

            If Not String.IsNullOrEmpty(deprecationJson) Then

                Try

                    Dim deprecationInfo As Globals.DeprecationInfo = JsonConvert.DeserializeObject(Of Globals.DeprecationInfo)(deprecationJson)

                    If deprecationInfo IsNot Nothing Then
                        ' Handle UI updates on the main thread
                        If InvokeRequired Then
                            BeginInvoke(New Action(Of Globals.DeprecationInfo)(AddressOf HandleDeprecationInfo), deprecationInfo)
                        Else
                            HandleDeprecationInfo(deprecationInfo)
                        End If
                    End If

                Catch ex As Exception
                    ' If JSON parsing fails, show simple message
                    If InvokeRequired Then
                        BeginInvoke(New Action(Of String)(AddressOf HandleDeprecationFallback), deprecationJson)
                    Else
                        HandleDeprecationFallback(deprecationJson)
                    End If
                    Globals.logger.Error($"Error parsing deprecation JSON: {ex.Message}", ex, True, "Error", Nothing)
                End Try
            End If
        Catch ex As Exception
            If InvokeRequired Then
                BeginInvoke(New Action(Of String)(AddressOf HandleDeprecationError), ex.Message)
            Else
                HandleDeprecationError(ex.Message)
            End If
            Globals.logger.Error($"Error checking deprecation status: {ex.Message}", ex, True, "Error", Nothing)
        End Try
    End Sub

End Class
End Namespace
