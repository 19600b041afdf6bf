Imports System.IO

<TestFixture>
Public Class PnupdateTests
    Shared ReadOnly Software As String = Path.Combine(StandIns.Root, "stubs", "WebHost", "www", "www.lanlevel.example", "downloads", "software")

    ' Runs pnupdate.exe from folder with its own temp folder; returns that temp folder.
    Shared Function RunUpdate(folder As String, log As String) As String
        ' A fresh TMPDIR for each run means the msi found there can only have come from this run's
        ' download.
        Dim temp As String = StandIns.NewFolder()
        Using p As Process = StandIns.Start("mono", "pnupdate.exe", folder, "MSIEXEC_LOG", log, "TMPDIR", temp, "MONO_IOMAP", "all")
            Assert.That(p.WaitForExit(60000), "pnupdate.exe exits")
        End Using
        ' The log may appear shortly after pnupdate.exe exits. The wait's result is not asserted
        ' here, since each test checks the log itself.
        DialogWatcher.WaitFor(Function() File.Exists(log), 10)
        Return temp
    End Function

    <Test>
    Public Sub Pnupdate_StopsProjectNotifyDownloadsTheMsiAndStartsMsiexec()
        Dim folder As String = StandIns.NewFolder()
        ' A copy of /bin/sleep named ProjectNotify gives a running process by that name, living
        ' 120 seconds, for pnupdate.exe to stop.
        Using cp As Process = Process.Start("cp", "/bin/sleep " & folder & "/ProjectNotify")
            cp.WaitForExit()
        End Using
        Dim projectNotify As Process = Process.Start(folder & "/ProjectNotify", "120")
        Dim log As String = Path.Combine(folder, "msiexec.log")

        Dim temp As String = RunUpdate(TestContext.CurrentContext.TestDirectory, log)

        Assert.That(projectNotify.HasExited, "ProjectNotify stopped")
        Assert.That(File.ReadAllBytes(Path.Combine(temp, "ProjectNotify.msi")), [Is].EqualTo(File.ReadAllBytes(Path.Combine(Software, "ProjectNotify.msi"))))
        ' The expected line keeps the path just as it is built: the temp folder, then
        ' "/\ProjectNotify.msi".
        Assert.That(File.ReadAllText(log), [Is].EqualTo("/fvomus " & temp & "/\ProjectNotify.msi REINSTALL=ALL REINSTALLMODE=vomus MSIENFORCEUPGRADECOMPONENTRULES=1" & vbLf))
    End Sub

    <Test>
    Public Sub Pnupdate_WithBetaTestBesideItDownloadsTheBetaMsi()
        Dim folder As String = StandIns.NewFolder()
        ' A folder holding only these two programs lets beta.test sit beside pnupdate.exe, which
        ' then fetches the msi from Software\Beta.
        For Each name In {"pnupdate.exe", "msiexec.exe"}
            File.Copy(Path.Combine(TestContext.CurrentContext.TestDirectory, name), Path.Combine(folder, name))
        Next
        File.WriteAllText(Path.Combine(folder, "beta.test"), "")

        Dim temp As String = RunUpdate(folder, Path.Combine(folder, "msiexec.log"))

        Assert.That(File.ReadAllBytes(Path.Combine(temp, "ProjectNotify.msi")), [Is].EqualTo(File.ReadAllBytes(Path.Combine(Software, "Beta", "ProjectNotify.msi"))))
    End Sub

    <Test>
    Public Sub Pnupdate_WhenTheDownloadFailsSaysSoAndStartsNoMsiexec()
        Dim log As String = Path.Combine(StandIns.NewFolder(), "msiexec.log")
        ' The way to the web host is down.
        Dim proxy As String = "http://127.0.0.1:" & FreePort()
        Using p As Process = StandIns.Start("mono", "pnupdate.exe", TestContext.CurrentContext.TestDirectory, "MSIEXEC_LOG", log, "TMPDIR", StandIns.NewFolder(), "MONO_IOMAP", "all", "http_proxy", proxy, "https_proxy", proxy)
            ' The failed download raises a box titled pnupdate, and pnupdate.exe only exits once
            ' that box is answered.
            StandIns.Press("pnupdate", "Return")
            Assert.That(p.WaitForExit(60000), "pnupdate.exe exits once its message is answered")
        End Using
        ' The five-second wait must run out without the log appearing.
        Assert.That(DialogWatcher.WaitFor(Function() File.Exists(log), 5), [Is].False, "msiexec was started")
    End Sub
End Class
