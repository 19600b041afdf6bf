Imports System.IO

''' <summary>
''' ProjectNotify's whole start (Program.Main, the application framework, frmMain) in its own process, through
''' ProjectNotify.Runner, which answers its message boxes and tells which forms opened and what the boxes said.
''' Each run has its own folder (program files plus any beta marker), settings, logs and temp folder.
''' </summary>
<TestFixture>
Public Class RunTests

    ''' <summary>A folder with the program's files beside the runner (and pnupdate.exe, msiexec.exe) and the given files.</summary>
    Private Shared Function ProgramFolder(ParamArray extra() As String) As String
        ' Each call gets a new folder under the system temp path named from a fresh GUID, so runs
        ' never share files; the tmp subfolder is made up front because TMPDIR points there.
        Dim folder As String = Path.Combine(Path.GetTempPath(), "pn-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Path.Combine(folder, "tmp"))
        ' Only files directly in the test directory are copied, and extensions are matched
        ' case-sensitively against the list.
        For Each f As String In Directory.GetFiles(TestContext.CurrentContext.TestDirectory)
            If {".exe", ".dll", ".config", ".so"}.Contains(Path.GetExtension(f)) Then File.Copy(f, Path.Combine(folder, Path.GetFileName(f)))
        Next
        ' Extra names become empty files because only their presence matters, as with the
        ' beta.test and betalocal.test markers.
        For Each name As String In extra
            File.WriteAllText(Path.Combine(folder, name), "")
        Next
        Return folder
    End Function

    ''' <summary>
    ''' One runner process whose standard output is captured line by line; tests query it with Said,
    ''' Seen and Ended and call Stop, usually in Finally.
    ''' </summary>
    Private Class Run
        Public ReadOnly Process As Process
        Private ReadOnly lines As New List(Of String)

        Public Sub New(folder As String, args As String)
            Dim info As New ProcessStartInfo("mono", "ProjectNotify.Runner.exe " & args) With {
                .UseShellExecute = False, .RedirectStandardOutput = True, .WorkingDirectory = folder}
            ' Each entry is "NAME|value"; the literal "all" is passed unchanged and every other
            ' value becomes a path inside the run folder, e.g. XDG_CONFIG_HOME becomes
            ' folder/config, which keeps settings, data, temp files and the msiexec log per run.
            For Each pair In {"MONO_IOMAP|all", "XDG_CONFIG_HOME|config", "XDG_DATA_HOME|data", "TMPDIR|tmp", "MSIEXEC_LOG|msiexec.log"}
                Dim value As String = pair.Split("|"c)(1)
                info.EnvironmentVariables(pair.Split("|"c)(0)) = If(value = "all", value, Path.Combine(folder, value))
            Next
            Process = Process.Start(info)
            ' The handler is attached before BeginOutputReadLine, which is what starts these
            ' events, so no early line is lost.
            AddHandler Process.OutputDataReceived, Sub(s, e)
                                                       ' Lines arrive on another thread, hence the lock;
                                                       ' the last event carries Nothing to mark the end of
                                                       ' output and is not stored.
                                                       If e.Data IsNot Nothing Then SyncLock lines : lines.Add(e.Data) : End SyncLock
                                                   End Sub
            Process.BeginOutputReadLine()
        End Sub

        ''' <summary>
        ''' True once the exact line has been captured, waiting up to the given seconds; tests pass
        ''' 0 to ask only about output already gathered.
        ''' </summary>
        Public Function Said(line As String, Optional seconds As Integer = 60) As Boolean
            Return DialogWatcher.WaitFor(Function()
                                             SyncLock lines : Return lines.Contains(line) : End SyncLock
                                         End Function, seconds)
        End Function

        ''' <summary>
        ''' Lines starting with "SEEN " carry message box text in the order written; a snapshot
        ''' array is returned under the lock.
        ''' </summary>
        Public Function Seen() As String()
            SyncLock lines : Return lines.Where(Function(l) l.StartsWith("SEEN ")).ToArray() : End SyncLock
        End Function

        Public Function Ended(Optional seconds As Integer = 60) As Boolean
            ' The timed wait does not wait for the redirected output to drain; the untimed call
            ' after a successful exit does, so Seen and Said then see every line.
            Ended = Process.WaitForExit(seconds * 1000)
            If Ended Then Process.WaitForExit()
        End Function

        Public Sub [Stop]()
            ' Kill throws if the process has already exited, hence the check; the wait makes sure
            ' it is gone before its folder is reused, as the first test does.
            If Not Process.HasExited Then Process.Kill()
            Process.WaitForExit()
        End Sub
    End Class

    <Test>
    Public Sub ServerAnswer911_ShowsTheMessageAndEnds()
        ' A first start without the beta marker passes the setup wizard, so the next start goes on to load the data.
        Dim folder As String = ProgramFolder()
        Dim first As New Run(folder, "")
        Assert.That(first.Said("OPEN frmFirstUse"), "setup wizard")
        ' Passes once a user.config under the run folder holds isFirstUse with value False; in
        ' text like isFirstUse" serializeAs="String"> then a line break and <value>False, [^>]*
        ' spans the attribute and \s* the break.
        Assert.That(DialogWatcher.WaitFor(Function() Directory.GetFiles(folder, "user.config", SearchOption.AllDirectories).Any(
                                              Function(f) Text.RegularExpressions.Regex.IsMatch(File.ReadAllText(f), "isFirstUse""[^>]*>\s*<value>False")), 60), "first use saved")
        first.Stop()
        ' Made only after the first run stopped, so the wizard pass happens without the marker and
        ' only the second start sees it.
        File.WriteAllText(Path.Combine(folder, "beta.test"), "")
        Dim pn As New Run(folder, "")
        Try
            Assert.That(pn.Ended(), "ended")
            Assert.That(pn.Seen(), [Is].EqualTo({"SEEN ProjectNotify: The beta program has ended. Please install the current release of ProjectNotify."}))
            ' With 0 seconds this checks only the output already drained by Ended.
            Assert.That(pn.Said("OPEN MainForm", 0), [Is].False, "no data load")
        Finally
            pn.Stop()
        End Try
    End Sub

    <Test>
    Public Sub NewerProgramDate_StartsPnupdateBesideTheProgram()
        Dim folder As String = ProgramFolder("betalocal.test")
        Dim pn As New Run(folder, "")
        Try
            Dim log As String = Path.Combine(folder, "msiexec.log")
            ' Waiting for the trailing line feed avoids reading the log while its line is still
            ' partly written.
            Assert.That(DialogWatcher.WaitFor(Function() File.Exists(log) AndAlso File.ReadAllText(log).EndsWith(vbLf), 60), "pnupdate ran and started msiexec")
            ' TMPDIR was set to the run's tmp folder, so the installer path must start there.
            Assert.That(File.ReadAllText(log), Does.StartWith("/fvomus " & Path.Combine(folder, "tmp")))
        Finally
            pn.Stop()
        End Try
    End Sub

    <Test>
    Public Sub MissingProgramDate_SaysSoAndExits()
        ' PMVersions.ini lies outside the run folder and is shared, so its text is kept and put
        ' back in Finally even when an assertion fails.
        Dim ini As String = Path.Combine(Machine.LanleVel, "PMVersions.ini")
        Dim kept As String = File.ReadAllText(ini)
        ' Every line starting with the test data's Date= entry is dropped, leaving the file
        ' without that date.
        File.WriteAllLines(ini, File.ReadAllLines(ini).Where(Function(l) Not l.StartsWith("Date=2026-12-01")))
        Dim pn As New Run(ProgramFolder(), "")
        Try
            Assert.That(pn.Ended(), "exited")
            ' The missing date is reported by message box, yet the process still exits with code
            ' 0.
            Assert.That(pn.Process.ExitCode, [Is].EqualTo(0))
            Assert.That(pn.Said("SEEN ProjectNotify: Date is missing from PMVersions.ini. Please reinstall ProjectNotify.", 0))
        Finally
            File.WriteAllText(ini, kept)
            pn.Stop()
        End Try
    End Sub

    <Test>
    Public Sub SlashT_FirstLaunchEndsAtOnce_LaunchWhileRunningReloadsAndShowsTheUpdatePopup()
        Dim folder As String = ProgramFolder()
        ' All runs here share one folder and so one settings store; a /t launch with nothing else
        ' running must end within 20 seconds without opening frmMain.
        Dim alone As New Run(folder, "/t")
        Assert.That(alone.Ended(20), "a first launch with /t ends")
        Assert.That(alone.Said("OPEN frmMain", 0), [Is].False)

        Dim first As New Run(folder, "")
        Try
            Assert.That(first.Said("OPEN frmFirstUse"), "first use: setup wizard, no load")
            ' Started while the first run sits on its setup wizard; it must end without frmMain
            ' while the first run reloads and shows frmPopup.
            Dim second As New Run(folder, "/t")
            Assert.That(second.Ended(30), "the second launch hands over and ends")
            Assert.That(second.Said("OPEN frmMain", 0), [Is].False)
            Assert.That(first.Said("OPEN frmPopup"), "reloaded and showed the update popup")
        Finally
            first.Stop()
        End Try
    End Sub
End Class
