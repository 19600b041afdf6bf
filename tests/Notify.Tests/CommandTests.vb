Imports System.ServiceModel
Imports System.Reflection
Imports ProjectNotify
Imports ProjectNotify.ServiceReference1

''' <summary>
''' Ribbon and menu commands of Notify.exe's window. The window is opened as its start opens it; its
''' own connection fails under Mono (and its close after that is held off), so each test then hands
''' it a DataSyncClient over NetTcp to a service in the test, which records the requests it gets.
''' </summary>
<TestFixture>
Public Class CommandTests

    ''' <summary>The service's part: records each request; GetSettings answers from Settings.</summary>
    <ServiceBehavior(InstanceContextMode:=InstanceContextMode.Single, ConcurrencyMode:=ConcurrencyMode.Multiple)>
    Friend Class RecordingService
        Implements IDataSync
        ''' <summary>
        ''' Requests arrive on service threads, possibly several at once because the single instance
        ''' allows concurrent calls, so a concurrent queue keeps them in arrival order for Requests
        ''' and the assertions to read from the test thread. Synchronous operations record their
        ''' arguments, while the Async ones record only a bare name, so an expected entry such as
        ''' the RemoveCatalogs text with its ids shows which path the window used.
        ''' </summary>
        Public ReadOnly Calls As New Concurrent.ConcurrentQueue(Of String)
        ''' <summary>
        ''' GetSettings and GetSettingsAsync return this dictionary as it is, and it stays empty
        ''' unless a test fills it. The settings test later points it at Saved so the dialog reads
        ''' back exactly what it sent.
        ''' </summary>
        Public Settings As New Dictionary(Of String, String)
        ''' <summary>
        ''' Stays Nothing until the synchronous SaveSettings runs; SaveSettingsAsync records the
        ''' call but leaves this field unset.
        ''' </summary>
        Public Saved As Dictionary(Of String, String)
        ''' <summary>
        ''' Only the synchronous Download sets this: index 0 holds the data XML and index 1 its
        ''' schema, in the same order as the arguments.
        ''' </summary>
        Public Downloaded As String()

        ''' <summary>
        ''' Shared body of the Async operations that return no result. It records the name, drops
        ''' the arguments and returns an already completed task, so an awaiting caller continues at
        ''' once.
        ''' </summary>
        Private Function Done(name As String) As Threading.Tasks.Task
            Calls.Enqueue(name)
            Return Threading.Tasks.Task.CompletedTask
        End Function
        Public Sub GetData() Implements IDataSync.GetData
            Calls.Enqueue("GetData")
        End Sub
        ''' <summary>
        ''' The arguments are stored before the name is queued. Once "Download" is visible in Calls,
        ''' a waiting test can read Downloaded without racing the service thread.
        ''' </summary>
        Public Sub Download(status As String, status_schema As String) Implements IDataSync.Download
            Downloaded = {status, status_schema}
            Calls.Enqueue("Download")
        End Sub
        Public Sub CancelDownload() Implements IDataSync.CancelDownload
            Calls.Enqueue("CancelDownload")
        End Sub
        Public Sub RemoveCatalogs(catalogs As String, force As Boolean) Implements IDataSync.RemoveCatalogs
            Calls.Enqueue($"RemoveCatalogs {catalogs} {force}")
        End Sub
        Public Sub RepairData(data As String) Implements IDataSync.RepairData
            Calls.Enqueue("RepairData " & data)
        End Sub
        Public Sub SetCatalogStatus(catalog_ids As String, status_number As Integer) Implements IDataSync.SetCatalogStatus
            Calls.Enqueue($"SetCatalogStatus {catalog_ids} {status_number}")
        End Sub
        ''' <summary>
        ''' Each registration is recorded with the system name, and the reply is always the fixed
        ''' text shown. After a reconnecting action, tests expect "Register " plus the machine name
        ''' just before "GetData".
        ''' </summary>
        Public Function Register(systemName As String) As String Implements IDataSync.Register
            Calls.Enqueue("Register " & systemName)
            Return "LOGIN_REQUIRED"
        End Function
        Public Sub CachedRefresh() Implements IDataSync.CachedRefresh
            Calls.Enqueue("CachedRefresh")
        End Sub
        Public Sub Disconnect(systemName As String) Implements IDataSync.Disconnect
            Calls.Enqueue("Disconnect " & systemName)
        End Sub
        ''' <summary>
        ''' As with Download, Saved is assigned before the name is queued, so a test that waited for
        ''' "SaveSettings" already sees the dictionary.
        ''' </summary>
        Public Sub SaveSettings(settings As Dictionary(Of String, String)) Implements IDataSync.SaveSettings
            Saved = settings
            Calls.Enqueue("SaveSettings")
        End Sub
        Public Function GetSettings() As Dictionary(Of String, String) Implements IDataSync.GetSettings
            Calls.Enqueue("GetSettings")
            Return Settings
        End Function
        Public Sub MakeBusy() Implements IDataSync.MakeBusy
            Calls.Enqueue("MakeBusy")
        End Sub
        Public Sub Logout() Implements IDataSync.Logout
            Calls.Enqueue("Logout")
        End Sub
        ''' <summary>
        ''' The deprecation checks answer with empty text and record nothing, so they never count
        ''' toward the totals that Requests waits for.
        ''' </summary>
        Public Function CheckDeprecation() As String Implements IDataSync.CheckDeprecation
            Return ""
        End Function
        Public Function CheckDeprecationInfo() As String Implements IDataSync.CheckDeprecationInfo
            Return ""
        End Function
        Public Function GetDataAsync() As Threading.Tasks.Task Implements IDataSync.GetDataAsync
            Return Done("GetData")
        End Function
        Public Function DownloadAsync(status As String, status_schema As String) As Threading.Tasks.Task Implements IDataSync.DownloadAsync
            Return Done("Download")
        End Function
        Public Function CancelDownloadAsync() As Threading.Tasks.Task Implements IDataSync.CancelDownloadAsync
            Return Done("CancelDownload")
        End Function
        Public Function RemoveCatalogsAsync(catalogs As String, force As Boolean) As Threading.Tasks.Task Implements IDataSync.RemoveCatalogsAsync
            Return Done("RemoveCatalogs")
        End Function
        Public Function RepairDataAsync(data As String) As Threading.Tasks.Task Implements IDataSync.RepairDataAsync
            Return Done("RepairData")
        End Function
        Public Function SetCatalogStatusAsync(catalog_ids As String, status_number As Integer) As Threading.Tasks.Task Implements IDataSync.SetCatalogStatusAsync
            Return Done("SetCatalogStatus")
        End Function
        ''' <summary>
        ''' Unlike the other Async operations, this goes through Register. The recorded entry
        ''' therefore keeps the system name, and the same reply comes back.
        ''' </summary>
        Public Function RegisterAsync(systemName As String) As Threading.Tasks.Task(Of String) Implements IDataSync.RegisterAsync
            Return Threading.Tasks.Task.FromResult(Register(systemName))
        End Function
        Public Function DisconnectAsync(systemName As String) As Threading.Tasks.Task Implements IDataSync.DisconnectAsync
            Return Done("Disconnect")
        End Function
        Public Function SaveSettingsAsync(settings As Dictionary(Of String, String)) As Threading.Tasks.Task Implements IDataSync.SaveSettingsAsync
            Return Done("SaveSettings")
        End Function
        ''' <summary>
        ''' Delegates to GetSettings, so the call is recorded once under the same name whichever
        ''' path the dialog takes.
        ''' </summary>
        Public Function GetSettingsAsync() As Threading.Tasks.Task(Of Dictionary(Of String, String)) Implements IDataSync.GetSettingsAsync
            Return Threading.Tasks.Task.FromResult(GetSettings())
        End Function
        Public Function MakeBusyAsync() As Threading.Tasks.Task Implements IDataSync.MakeBusyAsync
            Return Done("MakeBusy")
        End Function
        ''' <summary>
        ''' Login always fails and is not recorded.
        ''' </summary>
        Public Function LoginAsync(data As String) As Threading.Tasks.Task(Of Boolean) Implements IDataSync.LoginAsync
            Return Threading.Tasks.Task.FromResult(False)
        End Function
        Public Function LogoutAsync() As Threading.Tasks.Task Implements IDataSync.LogoutAsync
            Return Done("Logout")
        End Function
        Public Function CheckDeprecationAsync() As Threading.Tasks.Task(Of String) Implements IDataSync.CheckDeprecationAsync
            Return Threading.Tasks.Task.FromResult("")
        End Function
        Public Function CheckDeprecationInfoAsync() As Threading.Tasks.Task(Of String) Implements IDataSync.CheckDeprecationInfoAsync
            Return Threading.Tasks.Task.FromResult("")
        End Function
    End Class

    ''' <summary>
    ''' The application's shared settings object. Values a test writes, and any it saves, are seen
    ''' by later tests, so each test sets the values it depends on.
    ''' </summary>
    Private ReadOnly settings As MyDownloader.App.Settings = MyDownloader.App.Settings.Default
    Private frm As frmMain
    Private service As RecordingService
    Private host As ServiceHost
    ''' <summary>
    ''' Read by the FormClosing handler added in OpenWindow. While True, every close of the window
    ''' is cancelled, which holds off the close the program starts after its failed connection.
    ''' Tests clear it just before an action that must really close the window.
    ''' </summary>
    Private keepOpen As Boolean

    ''' <summary>Opens the window as the program does; the failed connection's two questions are answered No.</summary>
    <SetUp>
    Public Sub OpenWindow()
        ' Set and saved before the window exists, so the start finds the agreement already given.
        settings.isLicenseAgreed = True
        settings.Save()
        ' Every test starts logged out; tests that need the logged-in command paths set the flag
        ' after Push.
        Globals.isLoggedIn = False
        keepOpen = True
        ' This is the VB default instance. TearDown disposes the window and the next access
        ' creates a new one, so each test gets a fresh window.
        frm = Global.My.MyProject.Forms.frmMain
        ' Keeps any cancel already requested by other handlers and adds one while keepOpen is set.
        AddHandler frm.FormClosing, Sub(s, e) e.Cancel = e.Cancel OrElse keepOpen
        ' Setup fails unless the window reaches its support question, which follows the failed
        ' connection, so every test starts from that same point.
        Using w As New DialogWatcher(answers:={DialogResult.No, DialogResult.No})
            frm.Show()
            Assert.That(DialogWatcher.WaitFor(Function() w.Said("Do you want to contact support?")))
        End Using
    End Sub

    <TearDown>
    Public Sub CloseWindow()
        ' Cleared first so the close below is no longer cancelled. ds is dropped so data pushed by
        ' one test cannot show in the next.
        keepOpen = False
        Globals.ds = Nothing
        Globals.isLoggedIn = False
        ' A watcher stays open during the close so any question the close raises is handled.
        ' Dispose follows only if the close did not finish within the wait.
        Using w As New DialogWatcher()
            If Not frm.IsDisposed Then frm.Close()
            DialogWatcher.WaitFor(Function() frm.IsDisposed, 5)
        End Using
        If Not frm.IsDisposed Then frm.Dispose()
        ' Abort, unlike Close, ends the host at once without a graceful shutdown of open channels.
        ' host stays Nothing in tests that never connect.
        If host IsNot Nothing Then host.Abort()
        host = Nothing
    End Sub

    ''' <summary>Gives the window a client connected to the recording service, as ConnectToService would.</summary>
    Private Sub Connect()
        ' Each connection gets a fresh port, service and host, so calls from an earlier test
        ' cannot reach this one.
        Dim port As Integer = FreePort()
        service = New RecordingService
        ' Passing an instance to ServiceHost requires InstanceContextMode.Single, which
        ' RecordingService declares.
        host = New ServiceHost(service)
        Dim address As String = $"net.tcp://localhost:{port}/clp/server"
        ' Security is off on this endpoint and on the client's binding below; the two bindings
        ' must match or the connection fails.
        host.AddServiceEndpoint(GetType(IDataSync), New NetTcpBinding(SecurityMode.None), address)
        host.Open()
        ' The client is duplex: its InstanceContext wraps a CallbackHandler for calls that come
        ' from the service side.
        Dim client As New DataSyncClient(New InstanceContext(New CallbackHandler()), New NetTcpBinding(SecurityMode.None), New EndpointAddress(address))
        client.Open()
        ' The window's non-public client property is replaced by reflection, so every later
        ' command in the window talks to the recording service.
        GetType(frmMain).GetProperty("client", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(frm, client)
    End Sub

    ''' <summary>Clicks a ribbon item as the ribbon does.</summary>
    Private Shared Sub Click(item As Object)
        ' PerformClick is non-public on ribbon items, so it is invoked by reflection. An exception
        ' thrown by the click handler therefore comes out wrapped in TargetInvocationException,
        ' which OpenFails relies on.
        item.GetType().GetMethod("PerformClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(item, Nothing)
    End Sub

    ''' <summary>The requests the service got, once count of them have arrived.</summary>
    Private Function Requests(count As Integer) As List(Of String)
        ' Waits, with a limit of 10, for at least count requests, then returns a snapshot of all
        ' of them, which may hold more than count. After a timeout, the shorter list makes the
        ' following equality assertion show what did arrive.
        DialogWatcher.WaitFor(Function() service.Calls.Count >= count, 10)
        Return service.Calls.ToList()
    End Function

    ''' <summary>Clicks the dialog's button of that name or text.</summary>
    Private Shared Function Closes(f As Form, button As String) As Boolean
        ' Matches by control name anywhere below the form first, then by text, and clicks the
        ' first match, so a name beats a caption. With no match, First throws. The function
        ' returns True so a watcher callback can end with it.
        Dim all = f.Controls.Find(button, True).Concat(Descendants(f).Where(Function(c) c.Text = button))
        CType(all.First(), Button).PerformClick()
        Return True
    End Function

    Private Shared Function Descendants(c As Control) As IEnumerable(Of Control)
        ' Depth-first over the whole tree, each control before its children.
        Return c.Controls.Cast(Of Control)().SelectMany(Function(x) {x}.Concat(Descendants(x)))
    End Function

    <Test>
    Public Sub Server_DefaultsFillTheBoxes_SaveStoresThePortsAndReconnects()
        settings.svr_address = "10.1.2.3"
        settings.svr_port = 1
        settings.client_port = 2
        Dim boxes As String = Nothing
        ' The callback returns False for forms other than the server dialog. The answers No, No
        ' cover the two questions of the reconnection that follows the save.
        Using w As New DialogWatcher(Function(f)
                                         If TypeOf f IsNot frmServer Then Return False
                                         Dim s = DirectCast(f, frmServer)
                                         s.btnDefaultIP.PerformClick() : s.btnDefaultSvrPort.PerformClick() : s.btnDefaultClientPort.PerformClick()
                                         boxes = $"{s.txtAddress.Text} {s.txtSvrPort.Text} {s.txtClientPort.Text}"
                                         Return Closes(f, "btnSave")
                                     End Function, {DialogResult.No, DialogResult.No})
            Click(frm.ribServer)
            ' The support question only appears after a new connection attempt fails, so seeing it
            ' shows that the save reconnected.
            Assert.That(DialogWatcher.WaitFor(Function() w.Said("contact support"), 10))
        End Using
        ' Both the boxes and the stored settings must hold the defaults, which shows that Save
        ' wrote all three values back.
        Assert.That(boxes, [Is].EqualTo("127.0.0.1 8730 8731"))
        Assert.That($"{settings.svr_address} {settings.svr_port} {settings.client_port}", [Is].EqualTo("127.0.0.1 8730 8731"))
    End Sub

    <Test>
    Public Sub Server_SavingTheAddressOfARunningService_RetriesWithoutAskingToStartIt()
        ' The start's early connection check (a second after Load) has passed.
        DialogWatcher.WaitFor(Function() False, 2)
        ' A copy of /bin/sleep named DataWarehouse runs with argument 300, giving a process of
        ' that name while the test lasts. This step needs a system with /bin/sleep.
        Dim dir As String = IO.Path.Combine(IO.Path.GetTempPath(), "notify-service")
        IO.Directory.CreateDirectory(dir)
        IO.File.Copy("/bin/sleep", IO.Path.Combine(dir, "DataWarehouse"), True)
        Dim running As Process = Process.Start(New ProcessStartInfo(IO.Path.Combine(dir, "DataWarehouse"), "300") With {.UseShellExecute = False})
        ' A plain listener on a free loopback port accepts the connection to the saved address, so
        ' the address answers like a running service.
        Dim port As Integer = FreePort()
        Dim listening As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, port)
        listening.Start()
        Try
            Using w As New DialogWatcher(Function(f)
                                             If TypeOf f IsNot frmServer Then Return False
                                             Dim s = DirectCast(f, frmServer)
                                             s.txtAddress.Text = "127.0.0.1"
                                             s.txtSvrPort.Text = port.ToString
                                             Return Closes(f, "btnSave")
                                         End Function, {DialogResult.No, DialogResult.No})
                Click(frm.ribServer)
                Assert.That(DialogWatcher.WaitFor(Function() w.Said("contact support"), 40))
                ' Exactly one message may appear; any extra prompt, such as one asking to start
                ' the service, would make the count two.
                Assert.That(w.Seen, Has.Count.EqualTo(1))
            End Using
        Finally
            ' Killed and stopped in Finally so a failed assertion leaves no process or open port
            ' behind.
            running.Kill()
            listening.Stop()
        End Try
    End Sub

    <Test>
    Public Sub RefreshLogos_ExtractsTheServedLogosAndSavesTheirVersion()
        StartWebHost()
        Dim logos As String = Globals.images_path
        ' The logo folder is removed first, so any files found afterwards come from this click.
        If IO.Directory.Exists(logos) Then IO.Directory.Delete(logos, True)
        Connect()
        Using w As New DialogWatcher()
            Click(frm.ribRefreshLogos)
            ' No message may be shown during the refresh.
            Assert.That(w.Seen, [Is].Empty)
        End Using
        ' Exactly these two images are expected. "logos" is a plain file in the same folder that
        ' holds the served version.
        Assert.That(IO.Directory.GetFiles(logos, "*.png").Select(AddressOf IO.Path.GetFileName), [Is].EquivalentTo({"ACME.png", "BOLT.png"}))
        Assert.That(IO.File.ReadAllText(IO.Path.Combine(logos, "logos")), [Is].EqualTo("2026.12.01"))
    End Sub

    <Test>
    Public Sub SetDataPath_OkStoresThePathAndRefreshesFromTheService()
        Connect()
        Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), "NotifyData")
        ' The pointer file's contents are remembered so that the earlier data path can be put back
        ' after the check.
        Dim pointer As String = IO.Path.Combine(Configura.Lib.PMPointer.GetPMFolder(), "DataPath.txt")
        Dim before As String = If(IO.File.Exists(pointer), IO.File.ReadAllText(pointer), Nothing)
        ' The path dialog's first text box gets the new path, and its OK button is found by
        ' caption.
        Using w As New DialogWatcher(Function(f)
                                         If TypeOf f IsNot Configura.Lib.UI.frmProjectSpec Then Return False
                                         f.Controls.OfType(Of TextBox)().First().Text = path
                                         Return Closes(f, "OK")
                                     End Function)
            Click(frm.ribPath)
        End Using
        Assert.That(Configura.Lib.PMPointer.GetDataPath(), [Is].EqualTo(path))
        ' Writes back the earlier pointer, or deletes the file if there was none before.
        If before Is Nothing Then IO.File.Delete(pointer) Else IO.File.WriteAllText(pointer, before)
        ' A registration and then a data request are expected: the window reconnects and refreshes
        ' after the path changes.
        Assert.That(Requests(2), [Is].EqualTo({"Register " & My.Computer.Name, "GetData"}))
    End Sub

    <Test>
    Public Sub Server_AddFirewallRunsPortConfigWithTheClientPort_NonNumericTextStartsNothing()
        ' The log path reaches the port configuration command through the environment, and the
        ' working directory is the test binaries' folder during the click. Both are put back in
        ' Finally.
        Dim log As String = IO.Path.GetTempFileName()
        Dim dir As String = Environment.CurrentDirectory
        Environment.SetEnvironmentVariable("PORTCONFIG_LOG", log)
        Environment.CurrentDirectory = AppDomain.CurrentDomain.BaseDirectory
        settings.client_port = 8731
        Dim stillOpen As String = Nothing
        Try
            Using w As New DialogWatcher(Function(f)
                                             ' stillOpen makes the callback act only once; after
                                             ' it is set, later calls return False.
                                             If TypeOf f IsNot frmServer OrElse stillOpen IsNot Nothing Then Return False
                                             Dim s = DirectCast(f, frmServer)
                                             s.txtClientPort.Text = "8800"
                                             ' A valid port is sent first, then non-numeric text;
                                             ' only the first may reach the log.
                                             Closes(f, "Button1")
                                             s.txtClientPort.Text = "88x0"
                                             Closes(f, "Button1")
                                             ' Pending messages are processed before Visible is
                                             ' read, so a close posted by the button would already
                                             ' have taken effect.
                                             Application.DoEvents()
                                             stillOpen = f.Visible.ToString
                                             f.Close()
                                             Return True
                                         End Function)
                Click(frm.ribServer)
            End Using
        Finally
            Environment.CurrentDirectory = dir
            Environment.SetEnvironmentVariable("PORTCONFIG_LOG", Nothing)
        End Try
        ' The dialog must still be open after the firewall button.
        Assert.That(stillOpen, [Is].EqualTo("True"))
        Assert.That(IO.File.ReadAllLines(log), [Is].EqualTo({"8800"}))
        ' The dialog closed without Save, so the stored client port is unchanged.
        Assert.That(settings.client_port, [Is].EqualTo(8731))
    End Sub

    ''' <summary>Pushes the service's data to the window as its PushData callback does: two enterprises,
    ''' Acme (12) with two installed catalogues of version 1, Birch (40); a data row each; queue rows as given.</summary>
    Private Sub Push(ParamArray queue As String())
        ' The tables are gathered into one DataSet so its XML and schema can be passed to
        ' BindData, the pair the service's callback carries.
        Dim data As New clsDataSet
        Dim sent As New DataSet
        For Each t In {data.cat_local, data.cat_remote, data.ent_local, data.ent_remote, data.data_local, data.data_remote, data.data_updates, data.cat_updates, data.status, data.main_dt}
            sent.Tables.Add(t)
        Next
        For Each ent In {data.ent_local, data.ent_remote}
            ' The local and remote enterprise tables hold the same two enterprises.
            ent.Rows.Add("12", "Acme", "AC", True, True, True, True, True)
            ent.Rows.Add("40", "Birch", "BI", True, True, True, True, True)
        Next
        ' The two Acme catalogues go into both cat_local and main_dt; only Birch has a remote
        ' catalogue.
        For Each cat In {data.cat_local, data.main_dt}
            cat.Rows.Add(False, "345", "12", "Chairs", "345", "1", "CH", "AC", "Acme", "2020-01-01", "", "0", "", "Installed", "")
            cat.Rows.Add(False, "346", "12", "Desks", "346", "1", "DE", "AC", "Acme", "2020-01-01", "", "0", "", "Installed", "")
        Next
        data.cat_remote.Rows.Add(False, "347", "40", "Tables", "347", "2", "TA", "BI", "Birch", "2020-01-01", "", "0", "", "New", "")
        data.data_local.Rows.Add(False, "0", "12", "Acme Data", "0", "1", "", "AC", "Acme", "", "", "0", "", "Installed", "")
        data.data_local.Rows.Add(False, "0", "40", "Birch Data", "0", "1", "", "BI", "Birch", "", "", "0", "", "Installed", "")
        ' Each queue text is split on semicolons as CAT_ID;ENT_ID;name;enterprise;progress;status.
        ' For example, "347;40;Tables;Birch;40;Downloading" makes a Birch Tables row at progress
        ' 40 with status Downloading, and an empty field gives empty text. Fewer than six fields
        ' makes the indexing throw.
        For Each q In queue
            Dim f = q.Split(";"c)
            data.status.Rows.Add(False, f(0), f(1), f(2), f(0), "2", "", "", f(3), "", "", "0", f(4), f(5), "")
        Next
        ' Data and schema are passed as strings, the way BindData receives them from the service.
        frm.BindData(sent.GetXml, sent.GetXmlSchema)
    End Sub

    <Test, SetCulture("ko-KR")>
    Public Sub Settings_ShowsTheServiceValues_SendsTheEditedOnesAndKeepsThemeAndDebugLocally()
        Connect()
        Push()
        ' These are the values the service returns. The schedule is written in a fixed format,
        ' while the test culture writes dates its own way.
        For Each kv In {"EnableSpeedLimit=False", "SpeedLimit=500", "ManualProxyConfig=False", "HttpProxy=proxy.local", "ProxyPort=3128",
                        "ProxyUsername=u", "ProxyPassword=p", "isScheduleEnabled=True", "Schedule=12/15/2026 02:30:00", "EnterpriseExceptions=40",
                        "CatalogRetention=3", "IncludeMaterials=True", "useInitialZips=False", "useTestServers=False", "isAnalyticsLocal=False"}
            service.Settings(kv.Split("="c)(0)) = kv.Split("="c)(1)
        Next
        ' Theme and debug start off, so a saved True can only come from the checkboxes.
        settings.isDarkTheme = False
        settings.isDebug = False
        Dim seen As New List(Of String)
        Using w As New DialogWatcher(Function(f)
                                         ' The exceptions list starts with Birch checked, matching
                                         ' EnterpriseExceptions 40. Checking item 0 adds Acme, so
                                         ' the value sent becomes "12|40".
                                         If TypeOf f Is frmEnterpriseExceptions Then
                                             Dim x = DirectCast(f, frmEnterpriseExceptions)
                                             seen.Add(String.Join(",", x.lstEnterprises.CheckedItems.Cast(Of String)()))
                                             x.lstEnterprises.SetItemChecked(0, True)
                                             Return Closes(f, "btnOK")
                                         End If
                                         ' The settings dialog is left alone while the exceptions
                                         ' dialog is open.
                                         If TypeOf f IsNot frmSettings OrElse Application.OpenForms.OfType(Of frmEnterpriseExceptions).Any() Then Return False
                                         Dim s = DirectCast(f, frmSettings)
                                         ' On the first pass, the service values are recorded,
                                         ' then the two enable boxes are ticked and -4 is typed.
                                         ' Expected: 500 disabled, proxy.local disabled, retention
                                         ' 3, 02:30 and materials on; then all three boxes enabled
                                         ' and the retention shown as 0.
                                         If seen.Count = 0 Then
                                             seen.Add($"{s.C1NumericEdit2.Text} {s.C1NumericEdit2.Enabled} {s.HttpProxy.Text} {s.HttpProxy.Enabled} {s.C1NumericEdit1.Text} {s.dtpSchedule2.Value:HH:mm} {s.chkMaterials.Checked}")
                                             s.EnableSpeedLimit.Checked = True
                                             s.ManualProxyConfig.Checked = True
                                             s.C1NumericEdit1.Text = "-4"
                                             seen.Add($"{s.C1NumericEdit2.Enabled} {s.HttpProxy.Enabled} {s.ProxyPort.Enabled} {s.C1NumericEdit1.Text}")
                                             ' BeginInvoke runs the click after the callback
                                             ' returns, so the modal exceptions dialog opens
                                             ' outside the callback where the watcher can handle
                                             ' it.
                                             s.BeginInvoke(New Action(AddressOf s.btnExceptions.PerformClick))
                                         ElseIf seen.Count = 3 Then
                                             s.chkDarkTheme.Checked = True
                                             s.chkDebug.Checked = True
                                             Return Closes(f, "btnSave")
                                         End If
                                         Return True
                                     End Function)
            Click(frm.ribSettings)
        End Using
        Assert.That(seen, [Is].EqualTo({"500 False proxy.local False 3 02:30 True", "True True True 0", "Birch"}))
        ' Four calls in this order. The save here is the synchronous SaveSettings, since Saved is
        ' filled.
        Dim sent = Requests(4)
        Assert.That(sent, [Is].EqualTo({"GetSettings", "SaveSettings", "Register " & My.Computer.Name, "GetData"}))
        Assert.That(service.Saved("EnterpriseExceptions"), [Is].EqualTo("12|40"))
        ' The -4 typed into the retention box is sent as 0.
        Assert.That(service.Saved("CatalogRetention"), [Is].EqualTo("0"))
        Assert.That(service.Saved("EnableSpeedLimit") & service.Saved("SpeedLimit") & service.Saved("ManualProxyConfig"), [Is].EqualTo("True500True"))
        ' The dialog sends these keys even though the service never supplied them.
        Assert.That(service.Saved.Keys, Has.Member("MemoryCacheSize").And.Member("MaxDownloads").And.Member("CleanupSchedule"))
        ' Theme and debug end up in the local settings.
        Assert.That(settings.isDarkTheme And settings.isDebug)
        ' Reset and saved so later tests start with both off.
        settings.isDarkTheme = False
        settings.isDebug = False
        settings.Save()
        ' Opened again, the dialog reads back the schedule it sent, though this culture writes dates its own way.
        service.Settings = service.Saved
        ' On the second pass, only the schedule's time is read and the dialog is closed without
        ' saving.
        Dim schedule As String = Nothing
        Using w As New DialogWatcher(Function(f)
                                         If TypeOf f IsNot frmSettings Then Return False
                                         schedule = DirectCast(f, frmSettings).dtpSchedule2.Value.ToString("HH:mm")
                                         f.Close()
                                         Return True
                                     End Function)
            Click(frm.ribSettings)
        End Using
        Assert.That(schedule, [Is].EqualTo("02:30"))
    End Sub

    <Test>
    Public Sub InstalledCatalogs_RemoveLegacyRevertAndRepair_SendTheTickedIds()
        Connect()
        Push()
        Globals.isLoggedIn = True
        ' Takes the first level-1 node in the advanced grid. Checking it ticks Acme's catalogues
        ' 345 and 346, as the expected requests show.
        Dim node = frm.fgAdvanced.Rows.Cast(Of C1.Win.C1FlexGrid.Row)().First(Function(r) r.IsNode AndAlso r.Node.Level = 1).Node
        node.Checked = C1.Win.C1FlexGrid.CheckEnum.Checked
        ' Ticks Birch's data row, so repair sends its enterprise id 40.
        Globals.ds.data_local.Select("ENT_ID='40'")(0)("checkbox") = True
        Using w As New DialogWatcher()
            frm.C1DockingTab1.SelectedTab = frm.tabData
            ' Repair switches the view to the Basic tab.
            frm.btnRepairData.PerformClick()
            Assert.That(frm.C1DockingTab1.SelectedTab, [Is].SameAs(frm.tabBasic))
            frm.C1DockingTab1.SelectedTab = frm.tabAdvanced
            ' The two legacy items are expected to send status numbers 4 and then 0 for the ticked
            ' ids, joined by a semicolon.
            frm.SetToLegacyToolStripMenuItem.PerformClick()
            frm.RevertLegacyToolStripMenuItem.PerformClick()
            frm.btnRemove.PerformClick()
            ' The ribbon is locked while the removal runs.
            Assert.That(frm.c1Ribbon1.Enabled, [Is].False)
            ' Four messages appear, one for each command.
            Assert.That(w.Seen, Has.Count.EqualTo(4))
        End Using
        ' Removal sends enterprise;catalogue;name for each ticked row, joined by "|", followed by
        ' force False.
        Assert.That(Requests(4), [Is].EqualTo({"RepairData 40", "SetCatalogStatus 345;346 4", "SetCatalogStatus 345;346 0", "RemoveCatalogs 12;345;Chairs|12;346;Desks False"}))
    End Sub

    <Test>
    Public Sub InstalledCatalogs_RemoveWithTheServiceGone_ReportsItAndUnlocks()
        Connect()
        Push()
        Globals.isLoggedIn = True
        frm.fgAdvanced.Rows.Cast(Of C1.Win.C1FlexGrid.Row)().First(Function(r) r.IsNode AndAlso r.Node.Level = 1).Node.Checked = C1.Win.C1FlexGrid.CheckEnum.Checked
        ' Both ends are aborted so the removal call fails at once instead of waiting for a
        ' timeout.
        host.Abort()
        CType(GetType(frmMain).GetProperty("client", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(frm), DataSyncClient).Abort()
        ' Answers Yes then No to the questions that follow the failure.
        Using w As New DialogWatcher(answers:={DialogResult.Yes, DialogResult.No})
            frm.C1DockingTab1.SelectedTab = frm.tabAdvanced
            frm.btnRemove.PerformClick()
            Assert.That(w.Seen.Last(), Does.StartWith("Error: Error contacting service to delete catalogues: "))
        End Using
        ' After the error, the ribbon is enabled again.
        Assert.That(frm.c1Ribbon1.Enabled)
    End Sub

    <Test>
    Public Sub UpdateQueue_StartSendsTheQueueWithItsSchema_CancelStopsAndClearsTheProgress()
        Connect()
        Push("347;40;Tables;Birch;;New")
        Globals.isLoggedIn = True
        Using w As New DialogWatcher()
            frm.btnStart2.PerformClick()
            ' Starting the queue turns the button into Cancel, locks the ribbon and shows the
            ' progress bar. The button texts begin with a space.
            Assert.That(frm.btnStart2.Text & frm.c1Ribbon1.Enabled.ToString & frm.SmoothProgressBar1.Visible.ToString, [Is].EqualTo(" CancelFalseTrue"))
            Assert.That(Requests(1), [Is].EqualTo({"Download"}))
            Dim got As New DataSet
            ' The schema is read before the data, so the STATUS table's columns come from the
            ' schema instead of being inferred from the XML.
            got.ReadXmlSchema(New IO.StringReader(service.Downloaded(1)))
            got.ReadXml(New IO.StringReader(service.Downloaded(0)))
            ' The sent queue holds only the Birch row with status New.
            Assert.That(got.Tables("STATUS").Rows.Cast(Of DataRow)().Select(Function(r) $"{r("CAT_ID")} {r("ENT_ID")} {r("status")}"), [Is].EqualTo({"347 40 New"}))

            ' A copy marked Downloading at 40 is fed through ReadStatus, as a pushed status would
            ' be; the second click then cancels.
            Dim status = Globals.ds.status.Copy()
            status.Rows(0)("status") = "Downloading"
            status.Rows(0)("PROGRESS") = "40"
            frm.ReadStatus(status)
            frm.btnStart2.PerformClick()
            ' Two messages are expected.
            Assert.That(w.Seen, Has.Count.EqualTo(2))
        End Using
        Assert.That(Requests(2)(1), [Is].EqualTo("CancelDownload"))
        ' Cancel restores Start, unlocks the ribbon and hides the progress bar.
        Assert.That(frm.btnStart2.Text & frm.c1Ribbon1.Enabled.ToString & frm.SmoothProgressBar1.Visible.ToString, [Is].EqualTo(" StartTrueFalse"))
    End Sub

    <Test>
    Public Sub UpdateQueue_StartWithTheServiceGone_ReportsItAndUnlocks()
        Connect()
        Push("347;40;Tables;Birch;;New")
        Globals.isLoggedIn = True
        host.Abort()
        ' Mono's channel does not see the service go; it is dropped as a failed channel is.
        CType(GetType(frmMain).GetProperty("client", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(frm), DataSyncClient).Abort()
        Using w As New DialogWatcher(answers:={DialogResult.Yes, DialogResult.No})
            frm.btnStart2.PerformClick()
            Assert.That(w.Seen.Last(), Does.StartWith("Error: Error contacting service to start the download: "))
        End Using
        ' After the failure, the button shows " Update Now", the ribbon is unlocked and the
        ' progress bar is hidden.
        Assert.That(frm.btnStart2.Text & frm.c1Ribbon1.Enabled.ToString & frm.SmoothProgressBar1.Visible.ToString, [Is].EqualTo(" Update NowTrueFalse"))
    End Sub

    ''' <summary>Puts a recording stand-in for mmc first on PATH; returns the file it writes its command lines to.</summary>
    Private Shared Function RecordMmc() As String
        ' The script written below appends all of its arguments, as one line, to the log.
        Dim dir As String = IO.Path.Combine(IO.Path.GetTempPath(), "notify-mmc")
        Dim log As String = IO.Path.Combine(dir, "mmc.log")
        IO.Directory.CreateDirectory(dir)
        IO.File.WriteAllText(IO.Path.Combine(dir, "mmc"), $"#!/bin/sh{vbLf}printf '%s\n' ""$*"" >> ""{log}""{vbLf}")
        ' Waits for chmod to finish so the script is executable before any click runs it.
        Process.Start("chmod", "+x " & IO.Path.Combine(dir, "mmc")).WaitForExit()
        ' The log is emptied so lines from earlier runs do not count.
        IO.File.WriteAllText(log, "")
        ' The folder is prepended with the ':' separator of Unix paths. The StartsWith check stops
        ' it being added again when a later test calls this.
        If Not Environment.GetEnvironmentVariable("PATH").StartsWith(dir) Then Environment.SetEnvironmentVariable("PATH", dir & ":" & Environment.GetEnvironmentVariable("PATH"))
        Return log
    End Function

    ''' <summary>Clicks an item whose code opens a web page or document with Process.Start. Mono here has no desktop
    ''' opener that takes it, so the start throws; returns the method that made the call.</summary>
    Private Shared Function OpenFails(item As Object) As String
        ' Assert.Throws catches the wrapper produced by the reflection in Click; the inner
        ' exception must be a Win32Exception.
        Dim ex = Assert.Throws(Of TargetInvocationException)(Sub() Click(item))
        Assert.That(ex.InnerException, [Is].TypeOf(Of ComponentModel.Win32Exception))
        ' The regular expression takes the first frmMain method named in the inner stack trace,
        ' for example "ribContact_Click". If no frame matches, it returns an empty string.
        Return Text.RegularExpressions.Regex.Match(ex.InnerException.StackTrace, "ProjectNotify\.frmMain\.(\w+)").Groups(1).Value
    End Function

    <Test>
    Public Sub Logs_OpenEmailAndTheLoggingTab()
        ' A known line is logged first so the logging tab's text can be checked for it.
        Globals.logger.Info("a line for the logs")
        Dim outbox As String = IO.Path.Combine(Configura.Lib.PMPointer.GetPMFolder(), "Outbox")
        ' Existing outbox files are counted, so exactly one new mail must appear.
        Dim before = If(IO.Directory.Exists(outbox), IO.Directory.GetFiles(outbox).Length, 0)
        Assert.That(OpenFails(frm.ribOpenLogs), [Is].EqualTo("ribOpenLogs_Click"))

        Click(frm.ribEmailLogs)
        ' The last file name in sorted order is taken as the new mail.
        Dim mail = IO.Directory.GetFiles(outbox).OrderBy(Function(f) f).Last()
        Assert.That(IO.Directory.GetFiles(outbox).Length, [Is].EqualTo(before + 1))
        Dim zip As String = IO.Path.GetTempPath & "\ConfiguraLogs.zip"
        ' The mail must carry the expected recipient line and name the zip as its attachment, and
        ' the zip must contain Notify.log.
        Assert.That(IO.File.ReadAllLines(mail), Has.Member("To: support@vendor.example").And.Member("X-Attachment: " & zip))
        Using archive = IO.Compression.ZipFile.OpenRead(zip)
            Assert.That(archive.Entries.Select(Function(e) e.FullName), Has.Member("Notify.log"))
        End Using

        ' Selecting the logging tab fills the log box.
        frm.C1DockingTab1.SelectedTab = frm.tabLogging
        Assert.That(frm.txtLogs.Text, Does.Contain("a line for the logs"))
    End Sub

    <Test>
    Public Sub Help_AboutSupportVideosLicenceEventViewerAndTray()
        ' mmc calls made by the event viewer item are written to the returned log.
        Dim mmc As String = RecordMmc()
        settings.svr_address = "127.0.0.1"
        Dim dialogs As New List(Of String)
        Using w As New DialogWatcher(Function(f)
                                         ' Each dialog is closed after About's version label, or
                                         ' the licence title and OK state, is recorded.
                                         If TypeOf f Is frmAbout Then dialogs.Add(DirectCast(f, frmAbout).Label2.Text)
                                         If TypeOf f Is frmLicenseAgreement Then dialogs.Add($"{f.Text} OK enabled: {DirectCast(f, frmLicenseAgreement).Button1.Enabled}")
                                         f.Close()
                                         Return True
                                     End Function)
            ' Of these four items, only the tray one shows a message: the missing-file one.
            For Each item In {frm.ribAbout, frm.ribLicense, frm.ribEventViewer, frm.ribOpenTray}
                Click(item)
            Next
            ' ribYouTube2 is expected to run the handler named ribHelp21_Click.
            Assert.That(OpenFails(frm.ribContact) & " " & OpenFails(frm.ribYouTube2), [Is].EqualTo("ribContact_Click ribHelp21_Click"))
            Assert.That(w.Seen, Has.Count.EqualTo(1))
            Assert.That(w.Seen(0), Does.Contain("File Missing: ").And.Contain("DataWarehouseTray.exe. Verify you are on the correct computer."))
        End Using
        Assert.That(dialogs, [Is].EqualTo({"Version: " & GetType(frmMain).Assembly.GetName().Version.ToString(), "License Agreement OK enabled: False"}))
        ' The event viewer starts mmc as a separate process, so the log is polled until it has a
        ' line.
        DialogWatcher.WaitFor(Function() IO.File.ReadAllText(mmc) <> "", 10)
        ' Exactly one call is expected, pointed at the configured server address.
        Assert.That(IO.File.ReadAllLines(mmc), Has.Length.EqualTo(1).And.All.EndsWith("eventvwr.msc /computer:127.0.0.1 /c:Application"))
    End Sub

    <Test>
    Public Sub Layout_StatusPanelFollowsItsToggleAndCloseButton_DefaultSizeRibbonAndSavedSize_ExitCloses()
        frm.C1DockingTab1.SelectedTab = frm.tabAdvanced
        ' The Advanced tab hides the status panel and releases the toggle.
        Assert.That(frm.C1SplitterPanel4.Visible Or frm.ribStatus.Pressed, [Is].False, "the Advanced tab hides the queue")
        frm.C1DockingTab1.SelectedTab = frm.tabBasic
        Assert.That(frm.C1SplitterPanel4.Visible And frm.ribStatus.Pressed, "the Basic tab shows it")
        ' Clicks the panel's only button; Single throws if there is none or more than one.
        frm.C1SplitterPanel4.Controls.OfType(Of Button)().Single().PerformClick()
        Assert.That(frm.C1SplitterPanel4.Visible Or frm.ribStatus.Pressed Or settings.ShowStatus, [Is].False, "its close button")
        Click(frm.ribStatus)
        Assert.That(frm.C1SplitterPanel4.Visible And frm.ribStatus.Pressed And settings.ShowStatus, "the toggle")

        ' The default window item resets the size to 875x730 with a splitter of 375.
        Click(frm.ribDefaultWindow)
        Assert.That($"{frm.Width}x{frm.Height} {frm.C1SplitterPanel3.Height}", [Is].EqualTo("875x730 375"))

        ' Expand and Minimize swap visibility as the ribbon's minimized state changes.
        Click(frm.ExpandRibbonButton)
        Assert.That($"{frm.c1Ribbon1.Minimized} {frm.MinimizeRibbonButton.Visible} {frm.ExpandRibbonButton.Visible}", [Is].EqualTo("False True False"))
        Click(frm.MinimizeRibbonButton)
        Assert.That($"{frm.c1Ribbon1.Minimized} {frm.MinimizeRibbonButton.Visible} {frm.ExpandRibbonButton.Visible}", [Is].EqualTo("True False True"))

        frm.Size = New Size(900, 760)
        ' Setting Size in code does not raise ResizeEnd, so OnResizeEnd is invoked by reflection
        ' to make the window store its size.
        GetType(Form).GetMethod("OnResizeEnd", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frm, {EventArgs.Empty})
        Assert.That(settings.WindowSize, [Is].EqualTo(New Size(900, 760)))
        ' This size and splitter change get no ResizeEnd, so the values checked after Exit must be
        ' stored by the close itself.
        frm.Size = New Size(950, 780)
        frm.C1SplitterPanel3.Height = 320
        ' Lets the Exit below really close the window.
        keepOpen = False
        Click(frm.ribExit)
        Assert.That(frm.IsDisposed)
        Assert.That($"{settings.WindowSize.Width}x{settings.WindowSize.Height} {settings.SplitterSize}", [Is].EqualTo("950x780 320"))
    End Sub

    <Test>
    Public Sub SleepCancelsTheDownloadAndClearsTheProgress_ResumeResetsAndReconnects()
        Connect()
        Push("347;40;Tables;Birch;40;Downloading")
        Globals.isLoggedIn = True
        Assert.That(frm.btnStart2.Text, [Is].EqualTo(" Cancel"))
        ' The non-public power handler is invoked directly with Suspend and then Resume.
        Dim power = GetType(frmMain).GetMethod("OnPowerModeChanged", BindingFlags.NonPublic Or BindingFlags.Instance)
        ' The service answers a cancel by pushing the queue's new status.
        Using answer As New Timer With {.Interval = 50}
            ' A Windows Forms timer ticks on the UI thread, so this answer arrives only while that
            ' thread processes messages during the suspend handling. It answers once, after
            ' CancelDownload has been recorded.
            AddHandler answer.Tick, Sub()
                                        If Not service.Calls.Contains("CancelDownload") Then Return
                                        answer.Stop()
                                        Dim status = Globals.ds.status.Copy()
                                        status.Rows(0)("status") = "Not Installed"
                                        frm.ReadStatus(status)
                                    End Sub
            answer.Start()
            ' Suspend must cancel the running download before the assertions below.
            power.Invoke(frm, {Nothing, New Microsoft.Win32.PowerModeChangedEventArgs(Microsoft.Win32.PowerModes.Suspend)})
        End Using
        Assert.That(service.Calls, Has.Member("CancelDownload"))
        ' After the cancel, the button shows " Update Now", the progress bar is hidden and the
        ' ribbon is unlocked.
        Assert.That(frm.btnStart2.Text & frm.SmoothProgressBar1.Visible.ToString & frm.c1Ribbon1.Enabled.ToString, [Is].EqualTo(" Update NowFalseTrue"))

        Using w As New DialogWatcher(answers:={DialogResult.No, DialogResult.No})
            ' Resume reconnects; the failed connection's support question shows that it did.
            power.Invoke(frm, {Nothing, New Microsoft.Win32.PowerModeChangedEventArgs(Microsoft.Win32.PowerModes.Resume)})
            Assert.That(DialogWatcher.WaitFor(Function() w.Said("contact support"), 10), "reconnects")
        End Using
    End Sub

    ''' <summary>The reply of CheckDeprecationInfoAsync (a Task operation, which Mono's client cannot carry: the call
    ''' times out) handed to what CheckDeprecationAsync does with it: parsed text to HandleDeprecationInfo, else HandleDeprecationFallback.</summary>
    Private Sub Deprecated(reply As String)
        ' Stays Nothing if parsing fails; the Catch then hands over the raw text.
        Dim info As Globals.DeprecationInfo = Nothing
        Try
            info = Newtonsoft.Json.JsonConvert.DeserializeObject(Of Globals.DeprecationInfo)(reply)
        Catch ex As Newtonsoft.Json.JsonException
            ' Unparsable text such as "Notify 1.0 is retired {" goes to the fallback exactly as it
            ' came.
            GetType(frmMain).GetMethod("HandleDeprecationFallback", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frm, {reply})
            Return
        End Try
        ' Both handlers are invoked by reflection, so an exception inside them reaches the test
        ' wrapped in TargetInvocationException.
        GetType(frmMain).GetMethod("HandleDeprecationInfo", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frm, {info})
    End Sub

    <Test>
    Public Sub Deprecation_PopupWithTitleAndMessage_DisableEndsTheProgram_UnparsableShownAsItCame()
        Using w As New DialogWatcher()
            ' A reply with both Title and Message shows them as "Title: Message".
            Deprecated("{""Title"":""Old version"",""Message"":""Please update""}")
            Deprecated("Notify 1.0 is retired {")
            Assert.That(frm.Visible)
            ' Cleared before the disabling reply, since that reply ends the program.
            keepOpen = False
            Deprecated("{""Message"":""Gone"",""DisableSoftware"":true}")
            ' A missing Title gives the heading "Software Deprecated", and DisableSoftware adds
            ' two further messages before the window closes.
            Assert.That(w.Seen, [Is].EqualTo({"Old version: Please update", "Software Deprecated: Notify 1.0 is retired {", "Software Deprecated: Gone",
                                              "Software Disabled: Software disabled by deprecation policy",
                                              "Software Disabled: This software has been disabled by the administrator. The application will now close."}))
        End Using
        ' The disabling reply must leave the window disposed.
        Assert.That(frm.IsDisposed)
    End Sub
End Class
