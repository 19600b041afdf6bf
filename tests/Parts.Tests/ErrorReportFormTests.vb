Imports System.Net
Imports System.IO
Imports ErrorReporting

''' <summary>
''' These tests drive ErrorReportForm in two ways: in this process, with a DialogWatcher recording
''' each message box as "caption: text", and by running ErrorReportExample.exe and reading the log
''' and post files it leaves. The expected names, phone and email come from the registration values
''' that StandIns writes.
''' </summary>
<TestFixture>
Public Class ErrorReportFormTests

    <Test>
    Public Sub PHP_URLWithoutItsScheme_SaysItMustHaveHTTPAndAnswersERROR()
        Using watcher As New DialogWatcher(), form As New ErrorReportForm()
            ' A URL without a scheme is turned away before any request is made: PHP returns the
            ' string "ERROR", and only the one message box is seen.
            Assert.That(form.PHP("www.lanlevel.example/SELDALIA.php", "POST", "a=1"), [Is].EqualTo("ERROR"))
            Assert.That(watcher.Seen, [Is].EqualTo({"ErrorReporting: ERROR! Must have HTTP:// before the URL."}))
        End Using
    End Sub

    Shared Function Field(form As Form, name As String) As Control
        ' Find searches every nested control, and the first match is taken. A name that matches
        ' nothing gives an empty array, so the (0) then throws.
        Return form.Controls.Find(name, True)(0)
    End Function

    <Test>
    Public Sub ShowForm_DetailsHoldTheReportAndTheFieldsComeFilled()
        Dim windir As String = StandIns.NewFolder()
        ' The form looks up the catalog and symbol paths in the pointer ini files inside the
        ' folder that windir names, so a fresh folder lets the test choose them.
        File.WriteAllText(Path.Combine(windir, "PSInstalledPointer.ini"), "[PSCatalogsInstalledINI]" & vbCrLf & "PATH=C:\Catalogs" & vbCrLf)
        ' The Symbols pointer holds three sections, and the first one reuses the
        ' PSCatalogsInstalledINI name yet gives PSSymbolsInstalled:C:\Symbols. The Sylads line has
        ' spaces around "=", and the test still expects "Symbols:C:\Sylads" with none.
        File.WriteAllText(Path.Combine(windir, "PSSymbolsPointer.ini"), String.Join(vbCrLf, "[PSCatalogsInstalledINI]", "PATH=C:\Symbols",
                          "[MfgSupportFiles]", "PATH=C:\Mfg", "[SyladsSymbols]", "PATH = C:\Sylads"))
        Environment.SetEnvironmentVariable("windir", windir)
        Using form As New ErrorReportForm()
            form.ShowForm("Main", "Program.vb", "42", "ProjectNotify")
            Dim details As String = Field(form, "TextBox1").Text
            ' Each expected line ends in vbCrLf, so a value must match whole. For example,
            ' "Phone:555-0100" comes from the Business Phone registration value.
            For Each line In {"Product:ProjectNotify", "Error Message:Main in Program.vb at line 42", "64-Bit:" & Environment.Is64BitOperatingSystem,
                              "NET Ver:" & Environment.Version.ToString(), "Username:" & Environment.UserName, "System:" & Environment.MachineName,
                              "PSCatalogsInstalled:C:\Catalogs", "PSSymbolsInstalled:C:\Symbols", "MFGSupportFiles:C:\Mfg", "Symbols:C:\Sylads",
                              "First Name:Ada", "Last Name:Lovelace", "City:London", "Phone:555-0100", "Email:ada@example.org"}
                Assert.That(details, Does.Contain(line & vbCrLf))
            Next
            ' Values that differ by machine or by moment are only checked for their labels, and
            ' the details must open with the Date line.
            Assert.That(details, Does.StartWith("Date:").And.Contain("MAC:").And.Contain("Windows Ver:").And.Contain("Memory:").And.Contain("My Docs:"))
            ' TextBox3 joins the first and last names with one space, and TextBox4 holds the
            ' email.
            Assert.That(Field(form, "TextBox3").Text, [Is].EqualTo("Ada Lovelace"))
            Assert.That(Field(form, "TextBox4").Text, [Is].EqualTo("ada@example.org"))
        End Using
        ' Clears windir so that later forms don't read this test's ini folder.
        Environment.SetEnvironmentVariable("windir", Nothing)
    End Sub

    <Test>
    Public Sub ShowForm_WithoutTheRegistrationKey_ReportsNULLAndLeavesTheFieldsBlank()
        ' With the registration key gone, every registration field reads NULL. TextBox3 keeps only
        ' the joining space, and TextBox4 stays empty.
        Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree("Software\LanleVel\Registration")
        Try
            Using form As New ErrorReportForm()
                form.ShowForm("Main", "Program.vb", "42", "ProjectNotify")
                Assert.That(Field(form, "TextBox1").Text, Does.Contain("First Name:NULL" & vbCrLf).And.Contain("Email:NULL" & vbCrLf))
                Assert.That({Field(form, "TextBox3").Text, Field(form, "TextBox4").Text}, [Is].EqualTo({" ", ""}))
            End Using
        Finally
            ' Besides rewriting the key, SetUp also runs StartWebHost again.
            Call New StandIns().SetUp() ' the installer's values again
        End Try
    End Sub

    <Test>
    Public Sub ShowDetails_TogglesTheHeight()
        Using form As New ErrorReportForm()
            form.ShowForm("Main", "Program.vb", "42", "ProjectNotify")
            Dim button As Button = Field(form, "Button3")
            ' The form is 289 high with its details hidden. Each click switches it between 289 and
            ' 468 and flips the button's caption to match.
            Assert.That(form.Height, [Is].EqualTo(289))
            button.PerformClick()
            Assert.That({form.Height.ToString(), button.Text}, [Is].EqualTo({"468", "Hide Details"}))
            button.PerformClick()
            Assert.That({form.Height.ToString(), button.Text}, [Is].EqualTo({"289", "Show Details"}))
        End Using
    End Sub

    ' Runs the example program, which shows the dialog after its error, presses key in the dialog (and Return in
    ' the message box titled box, if any); returns the logs it wrote.
    Shared Function RunExample(key As String, Optional box As String = Nothing) As String()
        Dim logs As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "LanleVel", "Logs", "ProjectNotify")
        Directory.CreateDirectory(logs)
        ' The files that are already there are noted, so that only the logs this run writes are
        ' returned.
        Dim before As New HashSet(Of String)(Directory.GetFiles(logs))
        Application.DoEvents() ' the forms this process closed leave the screen, so only the example's dialog is found
        ' The example runs under mono from the test directory, with MONO_IOMAP set to all.
        Using p As Process = StandIns.Start("mono", "ErrorReportExample.exe", TestContext.CurrentContext.TestDirectory, "MONO_IOMAP", "all")
            StandIns.Press("Error", key)
            If box IsNot Nothing Then StandIns.Press(box, "Return")
            ' A run that hangs is killed after 30 seconds. In either case, exit code 1 is what the
            ' example must end with.
            If Not p.WaitForExit(30000) Then p.Kill() : p.WaitForExit()
            Assert.That(p.ExitCode, [Is].EqualTo(1))
        End Using
        Return Directory.GetFiles(logs).Where(Function(f) Not before.Contains(f)).ToArray()
    End Function

    <Test>
    Public Sub DontSend_WritesTheLogAndExits()
        Dim posts As Integer = Directory.GetFiles(StandIns.Posts).Length
        Dim logs() As String = RunExample("Escape")
        Assert.That(logs, Has.Length.EqualTo(1))
        ' The name is a four-digit number followed by five one- or two-digit numbers, all joined
        ' by dashes.
        Assert.That(Path.GetFileName(logs(0)), Does.Match("^\d{4}(-\d{1,2}){5}\.log$"))
        Assert.That(File.ReadAllText(logs(0)), Does.Contain("Product:ProjectNotify" & vbCrLf).And.Contain("Error Message:LoadSettings in "))
        ' Escape closes the dialog without sending, so the posts folder gains nothing.
        Assert.That(Directory.GetFiles(StandIns.Posts), Has.Length.EqualTo(posts))
    End Sub

    <Test>
    Public Sub Send_WritesTheLogPostsTheReportAndSaysSent()
        Dim before As New HashSet(Of String)(Directory.GetFiles(StandIns.Posts))
        ' Return in the dialog sends the report, and Return in the box titled LanleVel answers its
        ' reply.
        Dim logs() As String = RunExample("Return", "LanleVel")
        Dim posted() As String = Directory.GetFiles(StandIns.Posts).Where(Function(f) Not before.Contains(f)).ToArray()
        Assert.That(logs, Has.Length.EqualTo(1))
        Assert.That(posted, Has.Length.EqualTo(1))
        Assert.That(posted(0), Does.EndWith("-www.lanlevel.example-SELDALIA.php.txt"))
        ' Substring(2) skips a one-letter key and its "=", which holds for the keys a to e that
        ' are checked next.
        Dim form = File.ReadAllText(posted(0)).Split("&"c).ToDictionary(Function(kv) kv.Split("="c)(0), Function(kv) WebUtility.UrlDecode(kv.Substring(2)))
        Assert.That(form.Keys, [Is].EqualTo({"a", "b", "c", "d", "e"}))
        Assert.That({form("b"), form("c"), form("d")}, [Is].EqualTo({"Ada Lovelace", "ada@example.org", ""}))
        ' Field e is the log text, UTF-8 encoded and then base64 encoded.
        Assert.That(Text.Encoding.UTF8.GetString(Convert.FromBase64String(form("e"))), [Is].EqualTo(File.ReadAllText(logs(0))))
    End Sub

    <Test>
    Public Sub Send_WhenTheWebHostCannotBeReachedShowsTheError()
        Dim proxy As IWebProxy = WebRequest.DefaultWebProxy
        ' Every WebRequest now goes through a proxy at a local port from FreePort, and the test
        ' expects the resulting failure message to contain "refused".
        WebRequest.DefaultWebProxy = New WebProxy("127.0.0.1", FreePort()) ' the way to the web host is down
        Try
            Using watcher As New DialogWatcher(), form As New ErrorReportForm()
                form.ShowForm("Main", "Program.vb", "42", "ProjectNotify")
                form.SendLog()
                Assert.That(watcher.Seen, Has.Count.EqualTo(1))
                Assert.That(watcher.Seen(0), Does.Not.Contain("Report Sent").And.Contain("refused"))
            End Using
        Finally
            ' Puts the process-wide default proxy back for the tests that follow.
            WebRequest.DefaultWebProxy = proxy
        End Try
    End Sub

End Class
