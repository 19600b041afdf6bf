Imports System.IO
Imports System.IO.Compression
Imports System.Security.Cryptography
Imports ProjectNotify

''' <summary>
''' Notify.exe's self-update at start (Globals.UpdateApp). Runs that end the process (the update's
''' restart, the install and uninstall arguments) start a copy of Notify.exe laid out as Squirrel
''' installs it (root\Notify.exe, root\app-1.0.0\Notify.exe and its dlls) as its own process, with its
''' own home folder (desktop, settings), ProgramData (log) and temp folder (single-instance pipe).
''' </summary>
<TestFixture>
Public Class UpdateTests

    Private root, home As String
    ''' <summary>Where the start menu shortcut lands: the program's path with Mono's empty StartMenu folder.</summary>
    Private ReadOnly startMenuLink As String = Environment.GetFolderPath(Environment.SpecialFolder.StartMenu) & "/Programs/Configura/Notify.lnk"

    <SetUp>
    Public Sub Install()
        root = Path.Combine(Path.GetTempPath(), "NotifyUpdate" & Guid.NewGuid.ToString("N"))
        home = Path.Combine(root, "home")
        Directory.CreateDirectory(Path.Combine(home, "Desktop"))
        Directory.CreateDirectory(Path.Combine(root, "tmp"))
        Directory.CreateDirectory(Path.Combine(root, "app-1.0.0"))
        For Each f In ProgramFiles()
            File.Copy(f, Path.Combine(root, "app-1.0.0", Path.GetFileName(f)))
        Next
        File.Copy(Path.Combine(root, "app-1.0.0", "Notify.exe"), Path.Combine(root, "Notify.exe"))
    End Sub

    <TearDown>
    Public Sub Remove()
        If File.Exists(startMenuLink) Then File.Delete(startMenuLink)
        Directory.Delete(root, True)
    End Sub

    ''' <summary>Notify.exe and the dlls beside it in the test's output folder.</summary>
    Private Shared Function ProgramFiles() As IEnumerable(Of String)
        Dim dir = Path.GetDirectoryName(GetType(frmMain).Assembly.Location)
        Return Directory.GetFiles(dir).Where(Function(f) f.EndsWith(".dll") AndAlso Not Path.GetFileName(f).StartsWith("nunit") AndAlso Not Path.GetFileName(f).StartsWith("Notify.Tests") OrElse Path.GetFileName(f).StartsWith("Notify.exe"))
    End Function

    ''' <summary>The per-user settings file that Mono's ConfigurationManager names (the one the program backs up), and the backup.</summary>
    Private Function UserConfig() As String
        Return Path.Combine(home, ".local", "share", "Notify_evidencehere", GetType(frmMain).Assembly.GetName.Version.ToString, "user.config")
    End Function
    Private Function Backup() As String
        Return Path.Combine(home, ".config", "ProjectMatrix", "Notify.config")
    End Function

    ''' <summary>A user's settings file: the licence agreement accepted.</summary>
    Private Const userSettings = "<configuration><configSections><sectionGroup name=""userSettings"" type=""System.Configuration.UserSettingsGroup, System""><section name=""MyDownloader.App.Settings"" type=""System.Configuration.ClientSettingsSection, System"" /></sectionGroup></configSections>" &
        "<userSettings><MyDownloader.App.Settings><setting name=""isLicenseAgreed"" serializeAs=""String""><value>True</value></setting></MyDownloader.App.Settings></userSettings></configuration>"

    Private Function Start(exe As String, args As String) As Process
        Dim info As New ProcessStartInfo("mono", $"""{exe}"" {args}") With {.UseShellExecute = False, .WorkingDirectory = root}
        info.EnvironmentVariables("HOME") = home
        info.EnvironmentVariables("TMPDIR") = Path.Combine(root, "tmp")
        info.EnvironmentVariables("ProgramData") = Path.Combine(root, "ProgramData")
        info.EnvironmentVariables("MONO_IOMAP") = "all"
        Return Process.Start(info)
    End Function

    ''' <summary>A releases folder holding version 2.0.0: a package of the program's files (with the SquirrelURL file it ships) and its RELEASES line.</summary>
    Private Sub Releases(Optional url As String = Nothing)
        Dim folder = Path.Combine(root, "releases")
        Directory.CreateDirectory(folder)
        File.WriteAllText(Path.Combine(root, "app-1.0.0", "SquirrelURL"), If(url, folder))
        Dim package = Path.Combine(folder, "Notify-2.0.0-full.nupkg")
        Using zip As New ZipArchive(File.Create(package), ZipArchiveMode.Create)
            For Each f In Directory.GetFiles(Path.Combine(root, "app-1.0.0"))
                Using s = zip.CreateEntry("lib/net48/" & Path.GetFileName(f)).Open()
                    Dim bytes As Byte() = File.ReadAllBytes(f)
                    s.Write(bytes, 0, bytes.Length)
                End Using
            Next
        End Using
        Dim sha = BitConverter.ToString(SHA1.Create().ComputeHash(File.ReadAllBytes(package))).Replace("-", "")
        File.WriteAllText(Path.Combine(folder, "RELEASES"), $"{sha} Notify-2.0.0-full.nupkg {New FileInfo(package).Length}" & vbLf)
    End Sub

    ''' <summary>The names of the X windows (also the controls' windows) that xdotool's search finds.</summary>
    Private Shared Function WindowNames(search As String) As String()
        Using x = Process.Start(New ProcessStartInfo("xdotool", $"search {search} getwindowname %@") With {.UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True})
            Dim names = x.StandardOutput.ReadToEnd().Split({vbLf}, StringSplitOptions.RemoveEmptyEntries)
            x.WaitForExit()
            Return names
        End Using
    End Function

    ''' <summary>The text of a link file's Unicode strings (at either byte alignment).</summary>
    Private Shared Function LinkText(link As String) As String
        Dim b = File.ReadAllBytes(link)
        Return Text.Encoding.Unicode.GetString(b) & Text.Encoding.Unicode.GetString(b, 1, b.Length - 1)
    End Function

    ''' <summary>The process running the given exe path (the restarted program, started by the program itself).</summary>
    Private Shared Function ProcessOf(exe As String) As Process
        For Each proc In Directory.GetDirectories("/proc").Where(Function(d) Path.GetFileName(d).All(AddressOf Char.IsDigit))
            Try
                If File.ReadAllText(Path.Combine(proc, "cmdline")).Contains(exe) Then Return Process.GetProcessById(CInt(Path.GetFileName(proc)))
            Catch ex As IOException
            End Try
        Next
        Return Nothing
    End Function

    ''' <summary>Serves the releases folder over HTTP, each file in twenty slow parts, so the upgrade window stays up long enough to be seen.</summary>
    Private Function Serve(folder As String, url As String) As Net.HttpListener
        Dim listener As New Net.HttpListener()
        listener.Prefixes.Add(url)
        listener.Start()
        Dim answer As AsyncCallback = Nothing
        answer = Sub(result)
                     Try
                         Dim ctx = listener.EndGetContext(result)
                         listener.BeginGetContext(answer, Nothing)
                         Dim data = File.ReadAllBytes(Path.Combine(folder, Path.GetFileName(ctx.Request.Url.AbsolutePath)))
                         Dim part = Math.Max(1, data.Length \ 20)
                         ctx.Response.ContentLength64 = data.Length
                         For i = 0 To data.Length - 1 Step part
                             ctx.Response.OutputStream.Write(data, i, Math.Min(part, data.Length - i))
                             Threading.Thread.Sleep(100)
                         Next
                         ctx.Response.Close()
                     Catch
                     End Try
                 End Sub
        listener.BeginGetContext(answer, Nothing)
        Return listener
    End Function

    <Test>
    Public Sub Start_WithANewerReleaseAtTheSquirrelUrl_UpdatesBacksUpSettingsWritesShortcutsAndRestartsIntoIt()
        Dim url = $"http://127.0.0.1:{FreePort()}/"
        Releases(url)
        Directory.CreateDirectory(Path.GetDirectoryName(UserConfig()))
        File.WriteAllText(UserConfig(), userSettings)
        Dim seen As New Concurrent.ConcurrentDictionary(Of String, Boolean)
        Dim restarted As Process = Nothing
        Dim backedUp, done As Boolean
        Using host = Serve(Path.Combine(root, "releases"), url), first = Start(Path.Combine(root, "app-1.0.0", "Notify.exe"), "")
            ' The upgrade window lives for a moment: its names are gathered on a thread of their own.
            Dim watch As New Threading.Thread(Sub()
                                                  While Not done
                                                      For Each n In WindowNames($"--pid {first.Id} --name ""Updating|%|^[0-9.]+$""")
                                                          seen(n) = True
                                                      Next
                                                  End While
                                              End Sub)
            watch.Start()
            Try
                Dim until = Date.Now.AddSeconds(60)
                While (restarted Is Nothing OrElse Not backedUp) AndAlso Date.Now < until
                    If Not backedUp AndAlso File.Exists(Backup()) AndAlso File.ReadAllText(Backup()) = userSettings Then
                        ' A new version reads its own settings file (the version is part of its path); both
                        ' versions here are one build, so the file is emptied for the restore to fill.
                        File.Delete(UserConfig())
                        backedUp = True
                    End If
                    restarted = If(restarted, ProcessOf(Path.Combine(root, "app-2.0.0", "Notify.exe")))
                End While
                done = True
                watch.Join()
                Assert.That(first.WaitForExit(10000) AndAlso first.ExitCode = 0, "the first start ends after the update")
                Assert.That(restarted, [Is].Not.Null, "restarted into app-2.0.0")
                Assert.That(backedUp, "settings backed up")
                Assert.That(seen.Keys, Has.Member("Updating Notify").And.Member("2.0.0").And.Member("1.0.0"))
                Assert.That(seen.Keys, Has.Some.Match("^(Downloading|Applying|Updating): \d+%$"))
                Assert.That(DialogWatcher.WaitFor(Function() File.Exists(startMenuLink) AndAlso File.Exists(Path.Combine(home, "Desktop", "Notify.lnk")) AndAlso LinkText(Path.Combine(home, "Desktop", "Notify.lnk")).Contains(root & "\app-2.0.0")), "shortcuts written for app-2.0.0")
                ' The restarted program finds nothing newer and restores the backup, once: the backup is gone afterwards.
                Assert.That(DialogWatcher.WaitFor(Function() Not File.Exists(Backup())), "backup restored")
                Assert.That(File.ReadAllText(UserConfig()), [Is].EqualTo(userSettings))
            Finally
                done = True
                For Each p In {first, restarted}.Where(Function(x) x IsNot Nothing AndAlso Not x.HasExited)
                    p.Kill()
                    p.WaitForExit()
                Next
            End Try
        End Using
    End Sub

    <Test>
    Public Sub Start_WithoutSquirrelUrl_LogsItIsMissingAndOpensTheWindow()
        ' The user accepted the licence before: Mono keeps the settings in a folder named after the exe's address.
        Dim exe = Path.Combine(root, "app-1.0.0", "Notify.exe")
        Dim hash = BitConverter.ToString(SHA1.Create().ComputeHash(Text.Encoding.UTF8.GetBytes("file://" & exe))).Replace("-", "").ToLower()
        Dim settings = Path.Combine(home, ".local", "share", "Notify", "Notify.exe_Url_" & hash, "user.config")
        Directory.CreateDirectory(Path.GetDirectoryName(settings))
        File.WriteAllText(settings, userSettings)
        Dim log = Path.Combine(root, "ProgramData", "LanLevel", "ProjectNotify", "Logs", "Notify.log")
        Using notify = Start(exe, "")
            Try
                Assert.That(DialogWatcher.WaitFor(Function() File.Exists(log) AndAlso WindowNames($"--onlyvisible --pid {notify.Id} --name ""^Enterprises$|^Connecting to CI Library Warehouse service$""").Any(), 60), "the main window opens")
                Assert.That(File.ReadAllText(log), Does.Contain(root & "/app-1.0.0\SquirrelURL missing from the directory. Cannot update application."))
                Assert.That(notify.HasExited, [Is].False)
            Finally
                notify.Kill()
            End Try
        End Using
    End Sub

    <Test>
    Public Sub InstallAndUninstallArguments_WriteAndRemoveTheShortcuts_UninstallRemovesTheSettingsAndTheirBackup()
        File.WriteAllText(Path.Combine(root, "app-1.0.0", "SquirrelURL"), Path.Combine(root, "releases"))
        Dim exe = Path.Combine(root, "app-1.0.0", "Notify.exe")
        Dim desktopLink = Path.Combine(home, "Desktop", "Notify.lnk")
        Using install = Start(exe, "--squirrel-install 1.0.0")
            Assert.That(install.WaitForExit(60000) AndAlso install.ExitCode = 0)
        End Using
        Assert.That(LinkText(desktopLink), Does.Contain(root & "\app-1.0.0"))
        Assert.That(File.Exists(startMenuLink))

        For Each f In {UserConfig(), Backup()}
            Directory.CreateDirectory(Path.GetDirectoryName(f))
            File.WriteAllText(f, "<configuration/>")
        Next
        Using uninstall = Start(exe, "--squirrel-uninstall 1.0.0")
            Assert.That(uninstall.WaitForExit(60000) AndAlso uninstall.ExitCode = 0)
        End Using
        Assert.That({desktopLink, startMenuLink, UserConfig(), Backup()}.Where(AddressOf File.Exists), [Is].Empty)
    End Sub
End Class
