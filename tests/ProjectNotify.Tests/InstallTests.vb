Imports System.IO
Imports MyDownloader.App
Imports MyDownloader.Core

''' <summary>
''' Update (btnUpdate) on a loaded frmMain, as the user runs it: downloads from the web host stand-in,
''' installs through the msiexec stand-in (its log holds each command line), server-folder copies,
''' Dates.ini, pause, cancel and the daily data cap.
''' </summary>
<TestFixture>
Public Class InstallTests

    Private ReadOnly settings As Settings = Settings.Default
    Private frm As frmMain
    Private work As String
    Private msilog As String
    Private seen As New List(Of String)

    <SetUp>
    Public Sub Prepare()
        seen.Clear()
        ' Each test gets its own folder under the temp path. Finish deletes it recursively, so
        ' downloads, the server folder and the install log never leak into the next test.
        work = Path.Combine(Path.GetTempPath(), "InstallTests-" & Guid.NewGuid().ToString("N"))
        ' Installs reads this file. The installer process appends one line per install to it, so
        ' lines here mean an install actually ran.
        msilog = Path.Combine(work, "msiexec.log")
        ' Server and Client modes use this folder. It exists before any test writes Dates.ini or
        ' MSI files into it.
        Directory.CreateDirectory(Path.Combine(work, "server"))
        ' Process.Start("msiexec.exe") runs the stand-in (copied beside the tests) from the working directory.
        Environment.CurrentDirectory = TestContext.CurrentContext.TestDirectory
        ' The variable is set on this process and is inherited by every installer process the form
        ' starts, so all of them log to this test's file.
        Environment.SetEnvironmentVariable("MSIEXEC_LOG", msilog)
        ' Deleting the download log starts each test at zero data used for the day.
        ' DataCapExceeded writes its own log afterwards.
        If File.Exists(PNDLLog.Log.LogFile) Then File.Delete(PNDLLog.Log.LogFile)
        ' Settings.Default is shared by every fixture. Reset clears whatever an earlier test
        ' saved, and the lines below then set only what these tests depend on.
        settings.Reset()
        settings.UpdateRequired = False
        settings.isFirstUse = False
        settings.Mode = "Standard"
        settings.AdminTools = False
        settings.autoinstall = False
        settings.askminimize = True
        settings.enablelimit = False
        ' Keeping downloads inside the work folder lets Files compare against exactly the MSIs
        ' this test fetched.
        settings.dllocation = Path.Combine(work, "downloads")
        settings.Server = Path.Combine(work, "server")
    End Sub

    <TearDown>
    Public Sub Finish()
        ' This empties the shared DownloadManager so no download from this test is still listed
        ' when the next one starts.
        For Each d As Downloader In DownloadManager.Instance.Downloads
            DownloadManager.Instance.RemoveDownload(d)
        Next
        ' installQueue is shared rather than per form, so it must be cleared by hand, or the next
        ' form would install this test's leftovers.
        frmMain.installQueue.Clear()
        ' Release runs before Dispose so the disposed form stops receiving download manager
        ' events.
        Machine.Release(frm)
        frm?.Dispose()
        Directory.Delete(work, True)
    End Sub

    ''' <summary>Shows frmMain (its Load runs startpn) and waits for the grids.</summary>
    Private Sub Load()
        frm = New frmMain
        Using w As New DialogWatcher()
            frm.Show()
            ' Passing Nothing means any loaded table counts. On failure, the message lists every
            ' dialog the watcher saw, which shows what blocked startup.
            Assert.That(DialogWatcher.WaitFor(Function() Loaded(Nothing), 60), String.Join(vbLf, w.Seen))
        End Using
    End Sub

    Private Function Loaded(before As DataTable) As Boolean
        ' All three must hold. The grid table must be a different object from before, the
        ' background loader must be idle, and the tray text must be back to its idle value. For
        ' the first load, before is Nothing, so any table passes.
        Return frmMain.maintable IsNot before AndAlso Not frm.bgwrkLoadData.IsBusy AndAlso frm.NotifyIcon1.Text = "ProjectNotify"
    End Function

    ''' <summary>
    ''' Data-grid rows are keyed as manufacturer plus category, for example "ACME SEATING Catalogs".
    ''' The software table has no Category column, so its rows are keyed by Name, for example "TECH
    ''' TOOLS".
    ''' </summary>
    Private Shared Function Key(row As DataRow) As String
        If row.Table.Columns.Contains("Category") Then Return row("Manufacturer").ToString & " " & row("Category").ToString
        Return row("Name").ToString
    End Function

    ''' <summary>Ticks exactly the named rows and records every later status change as "key: status".</summary>
    Private Sub Tick(table As DataTable, ParamArray keys As String())
        For Each row As DataRow In table.Rows
            ' Every row is assigned, so rows that are not named get False and earlier ticks are
            ' cleared.
            row("Checkbox") = keys.Contains(Key(row))
        Next
        ' The handler sits on this table object only. After a reload replaces maintable, a test
        ' must Tick the new table to keep recording. ProposedValue holds the status being set.
        AddHandler table.ColumnChanged, Sub(s, e)
                                            If e.Column.ColumnName = "Status" Then seen.Add(Key(e.Row) & ": " & e.ProposedValue.ToString)
                                        End Sub
    End Sub

    Private Function StatusesOf(rowKey As String) As String()
        ' The prefix includes ": ", so "BOLT TABLES" does not match "BOLT TABLES SYMBOLS Symbols".
        ' For "ACME SEATING Catalogs: INSTALLED", cutting Length+2 characters leaves "INSTALLED".
        Return seen.Where(Function(s) s.StartsWith(rowKey & ": ")).Select(Function(s) s.Substring(rowKey.Length + 2)).ToArray()
    End Function

    ''' <summary>Clicks Update on the given tab, answers Yes, and waits until the program has loaded its grids again.</summary>
    Private Function Update(tab As TabPage) As Boolean
        ' The current table is captured first, so Loaded waits for the reload's new table and not
        ' the one already shown.
        Dim before As DataTable = frmMain.maintable
        frm.TabControl1.SelectedTab = tab
        ' The handler is called directly. Its confirmation is answered by the DialogWatcher the
        ' caller holds open.
        frm.btnUpdate_Click(frm.btnUpdate, EventArgs.Empty)
        Return DialogWatcher.WaitFor(Function() Loaded(before), 60)
    End Function

    Private Function Files(folder As String) As String()
        ' A missing folder yields an empty array, so the "nothing downloaded" checks compare
        ' cleanly instead of throwing.
        If Not Directory.Exists(folder) Then Return {}
        Return Directory.GetFiles(folder).Select(Function(f) Path.GetFileName(f)).ToArray()
    End Function

    Private Function Installs() As String()
        ' No log file means no install process ran.
        If Not File.Exists(msilog) Then Return {}
        Return File.ReadAllLines(msilog)
    End Function

    <Test>
    Public Sub StandardMode_TickedRowsAreDownloadedInstalledByKindAndTheGridsReload()
        Load()
        Tick(frmMain.maintable, "ACME SEATING Catalogs", "CRUX STORAGE Catalogs", "BOLT TABLES SYMBOLS Symbols")
        Using w As New DialogWatcher()
            Assert.That(Update(frm.DataTab), "reloaded")
        End Using

        Dim dl As String = settings.dllocation
        ' The one symbols row brings two files, the main MSI and a _Part2 MSI. EquivalentTo
        ' ignores the order they finished in.
        Assert.That(Files(dl), [Is].EquivalentTo({"ACME_Catalogs.msi", "CRUX_Catalogs.msi", "BOLT_Symbols.msi", "BOLT_Symbols_Part2.msi"}))
        ' Both symbols installs share this tail: symbols folder, catalogs folder and the parent of
        ' the manufacturer folder. Catalog installs pass only INSTALLDIR.
        Dim symbols As String = String.Format(" /q INSTALLDIR={0} DIRPROPERTY2={1} DIRPROPERTY3={2}", clsVars.pssym, clsVars.pscat, New DirectoryInfo(clsVars.psmfg).Parent.FullName)
        Assert.That(Installs(), [Is].EquivalentTo({
            String.Format("/i {0}\ACME_Catalogs.msi /q INSTALLDIR={1}", dl, clsVars.pscat),
            String.Format("/i {0}\CRUX_Catalogs.msi /q INSTALLDIR={1}", dl, clsVars.pscat),
            String.Format("/i {0}\BOLT_Symbols.msi", dl) & symbols,
            String.Format("/i {0}\BOLT_Symbols_Part2.msi", dl) & symbols}))
        ' A catalog row must pass through exactly these three states, in this order.
        Assert.That(StatusesOf("ACME SEATING Catalogs"), [Is].EqualTo({"DOWNLOADING", "INSTALLING", "INSTALLED"}))
        ' Only the final state of the two-file symbols row is checked.
        Assert.That(StatusesOf("BOLT TABLES SYMBOLS Symbols").Last(), [Is].EqualTo("INSTALLED"))
        Assert.That(frm.lblProgress.Text, [Is].EqualTo("Done: 100%"))
    End Sub

    ''' <summary>Answers two requests on port from the web host's www.lanlevel.example files; the first gets 503 Service Unavailable.</summary>
    Private Sub ServeFailingOnce(port As Integer)
        Dim listener As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, port)
        listener.Start()
        Dim server As New Threading.Thread(
            Sub()
                ' Exactly two connections are served, then the listener stops.
                For i As Integer = 1 To 2
                    Using client = listener.AcceptTcpClient(), stream = client.GetStream(), reader As New StreamReader(stream)
                        ' For a request line "GET /downloads/ACME_Catalogs.msi HTTP/1.1", field 1
                        ' with the slash trimmed becomes "downloads/ACME_Catalogs.msi" under the
                        ' site's folder.
                        Dim data As String = Path.Combine(Machine.Root, "stubs", "WebHost", "www", "www.lanlevel.example", reader.ReadLine().Split(" "c)(1).TrimStart("/"c))
                        ' The request headers are read up to the blank line and ignored.
                        Do Until reader.ReadLine() = ""
                        Loop
                        ' The first request always gets 503. The second gets 200 only if the file
                        ' exists, otherwise another 503 with an empty body.
                        Dim found As Boolean = i > 1 AndAlso File.Exists(data)
                        Dim body() As Byte = If(found, File.ReadAllBytes(data), {})
                        ' Content-Length and Connection: close let the client read the body to its
                        ' end before the socket closes.
                        Dim head() As Byte = Text.Encoding.ASCII.GetBytes($"HTTP/1.1 {If(found, "200 OK", "503 Service Unavailable")}{vbCrLf}Content-Length: {body.Length}{vbCrLf}Connection: close{vbCrLf}{vbCrLf}")
                        stream.Write(head, 0, head.Length)
                        stream.Write(body, 0, body.Length)
                    End Using
                Next
                listener.Stop()
            End Sub) With {.IsBackground = True}
        server.Start()
    End Sub

    <Test>
    Public Sub StandardMode_ADownloadWhoseLocationFailsOnceComesFromItsMirror()
        Load()
        Dim port As Integer = FreePort()
        ServeFailingOnce(port)
        ' The first fetch from this address fails. The file can only arrive through the retry,
        ' which the listener's second answer serves.
        clsVars.serverurl = $"http://127.0.0.1:{port}/downloads" ' as if PNServer.php named this download server
        Tick(frmMain.maintable, "ACME SEATING Catalogs")
        Using w As New DialogWatcher()
            Assert.That(Update(frm.DataTab), "reloaded")
        End Using

        ' Exactly one file is expected, so the failed attempt must not leave a second file behind.
        Assert.That(Files(settings.dllocation), [Is].EqualTo({"ACME_Catalogs.msi"}))
        Assert.That(Installs(), [Is].EqualTo({String.Format("/i {0}\ACME_Catalogs.msi /q INSTALLDIR={1}", settings.dllocation, clsVars.pscat)}))
    End Sub

    <Test>
    Public Sub SoftwareTab_TickedRowIsDownloadedAndInstalled()
        Load()
        Tick(frmMain.swmaintable, "TECH TOOLS")
        Using w As New DialogWatcher()
            Assert.That(Update(frm.SWTab), "reloaded")
        End Using

        Assert.That(Files(settings.dllocation), [Is].EqualTo({"TechTools.msi"}))
        ' Software rows install with /q alone and no target folder.
        Assert.That(Installs(), [Is].EqualTo({String.Format("/i {0}\TechTools.msi /q", settings.dllocation)}))
        Assert.That(StatusesOf("TECH TOOLS"), [Is].EqualTo({"DOWNLOADING", "INSTALLING", "INSTALLED"}))
    End Sub

    ''' <summary>Update on two ticked catalogs, slowed by the speed limit so they are seen downloading, then Pause.</summary>
    Private Sub UpdateAndPause()
        settings.enablelimit = True
        ' The speed limit keeps both downloads running long enough to be seen working and paused.
        settings.maxrate = "20"
        Load()
        Tick(frmMain.maintable, "ACME SEATING Catalogs", "CRUX STORAGE Catalogs")
        ' The helper does not wait for a reload here, because the pause must come while downloads
        ' are still running.
        frm.btnUpdate_Click(frm.btnUpdate, EventArgs.Empty)
        Assert.That(DialogWatcher.WaitFor(Function() DownloadManager.Instance.Downloads.Any(Function(d) d.IsWorking)), "downloading")
        frm.btnPause.PerformClick()
        Assert.That(frm.btnPause.Text, [Is].EqualTo("Resume"))
    End Sub

    <Test>
    Public Sub PauseStopsTheDownloads_CancelEmptiesTheListAndReloads()
        Using w As New DialogWatcher()
            UpdateAndPause()
            ' Pausing must leave no download in the Working state.
            Assert.That(DownloadManager.Instance.Downloads.Select(Function(d) d.State), [Is].All.Not.EqualTo(DownloaderState.Working))
            ' The condition is never true, so this simply waits three seconds while paused.
            DialogWatcher.WaitFor(Function() False, 3)
            Assert.That(DownloadManager.Instance.Downloads.Count, [Is].EqualTo(2), "nothing ends while paused")

            Dim before As DataTable = frmMain.maintable
            frm.btnCancel.PerformClick()
            Assert.That(DialogWatcher.WaitFor(Function() Loaded(before), 60), "reloaded")
            Assert.That(w.Said("Are you sure you want to cancel the update process?"))
            Assert.That(DownloadManager.Instance.Downloads, [Is].Empty)
            Assert.That(Installs(), [Is].Empty)

            ' The reload replaced maintable, so the tick goes on the new table.
            Tick(frmMain.maintable, "CRUX STORAGE Catalogs")
            frm.btnUpdate_Click(frm.btnUpdate, EventArgs.Empty)
            ' A fresh update shows the Pause button reset, so the earlier pause state is not
            ' carried over.
            Assert.That({frm.btnPause.Visible, frm.btnPause.Text}, [Is].EqualTo({True, "Pause"}), "the next update")
        End Using
    End Sub

    <Test>
    Public Sub ResumeAfterPause_FinishesAndInstallsThePausedDownloads()
        Using w As New DialogWatcher()
            UpdateAndPause()
            Dim before As DataTable = frmMain.maintable
            ' A second click on the same button resumes.
            frm.btnPause.PerformClick()
            Assert.That(frm.btnPause.Text, [Is].EqualTo("Pause"))
            Assert.That(DialogWatcher.WaitFor(Function() Loaded(before), 60), "finished and reloaded")
        End Using
        ' One install line is expected per paused catalog.
        Assert.That(Installs(), Has.Length.EqualTo(2))
    End Sub

    <Test>
    Public Sub ClientMode_CatalogIsCopiedFromTheServerFolderAndInstalled()
        settings.Mode = "Client"
        settings.AdminTools = True
        ' The ini has a [Data] section whose NUMENTRIES counts the numbered entries. Each entry
        ' names a section holding that catalog's name, date and file.
        File.WriteAllLines(Path.Combine(settings.Server, "Dates.ini"), {"[Data]", "NUMENTRIES=1", "1=ACME",
            "[ACME]", "CatalogName=Acme Seating", "CatalogDate=2026-11-20", "CatalogFile=ACME_Catalogs.msi"})
        ' The marker text proves the file in the downloads folder was copied from the server
        ' folder and not fetched from the web.
        File.WriteAllText(Path.Combine(settings.Server, "ACME_Catalogs.msi"), "server copy")
        Load()
        ' In Client mode the row is named from CatalogName, so the key is mixed case.
        Tick(frmMain.maintable, "Acme Seating Catalogs")
        Using w As New DialogWatcher()
            Assert.That(Update(frm.DataTab), "reloaded")
        End Using

        Assert.That(File.ReadAllText(Path.Combine(settings.dllocation, "ACME_Catalogs.msi")), [Is].EqualTo("server copy"))
        Assert.That(Installs(), [Is].EqualTo({String.Format("/i {0}\ACME_Catalogs.msi /q INSTALLDIR={1}", settings.dllocation, clsVars.pscat)}))
    End Sub

    <Test>
    Public Sub ServerMode_FilesGoToTheServerFolderAndDatesIniListsThem()
        settings.Mode = "Server"
        settings.AdminTools = True
        Load()
        Tick(frmMain.maintable, "CRUX STORAGE Catalogs", "BOLT TABLES SYMBOLS Symbols")
        Using w As New DialogWatcher()
            Assert.That(Update(frm.DataTab), "reloaded")
        End Using

        ' Server mode leaves the files in the server folder and writes Dates.ini beside them.
        Assert.That(Files(settings.Server), [Is].EquivalentTo({"CRUX_Catalogs.msi", "BOLT_Symbols.msi", "BOLT_Symbols_Part2.msi", "Dates.ini"}))
        ' Server mode installs nothing.
        Assert.That(Installs(), [Is].Empty)
        Dim dates As String = Path.Combine(settings.Server, "Dates.ini")
        ' NUMENTRIES counts manufacturers, not files: CRUX and BOLT give 2, although three MSIs
        ' were stored.
        Assert.That(clsCommon.ReadINI(dates, "Data", "NUMENTRIES", ""), [Is].EqualTo("2"))
        Assert.That(clsCommon.ReadINI(dates, "CRUX", "CatalogFile", ""), [Is].EqualTo("CRUX_Catalogs.msi"))
        ' A symbols row's second file is recorded as SymbolsFile2.
        Assert.That(clsCommon.ReadINI(dates, "BOLT", "SymbolsFile2", ""), [Is].EqualTo("BOLT_Symbols_Part2.msi"))
        ' The reload reads the server's dates back from Dates.ini.
        Dim bolt As DataRow = frmMain.maintable.Rows.Cast(Of DataRow)().First(Function(r) Key(r) = "BOLT TABLES SYMBOLS Symbols")
        Assert.That(bolt("Status"), [Is].EqualTo("Currently Updated"))
    End Sub

    <Test>
    Public Sub DataCapExceeded_TellsTheUserAndDownloadsNothing()
        Directory.CreateDirectory(Path.GetDirectoryName(PNDLLog.Log.LogFile))
        ' The log line is "date total", and the total is DailyCap+1. For a cap of N, today already
        ' shows N+1 used, which is over the limit before anything is fetched.
        File.WriteAllText(PNDLLog.Log.LogFile, Date.Now.ToString("yyyy-MM-dd") & " " & (PNDLLog.Log.DailyCap + 1))
        Load()
        Tick(frmMain.maintable, "ACME SEATING Catalogs")
        Using w As New DialogWatcher()
            frm.btnUpdate_Click(frm.btnUpdate, EventArgs.Empty)
            Assert.That(w.Said("You have exceeded the amount of data for the day. Please try later."))
        End Using
        Assert.That(DownloadManager.Instance.Downloads, [Is].Empty)
        ' Nothing is queued and no file is written once the cap is passed.
        Assert.That(Files(settings.dllocation), [Is].Empty)
    End Sub

End Class
