Imports ProjectNotify

''' <summary>
''' Runs Notify.exe's own start (its Main, the application framework and frmMain) on the test
''' thread; the DialogWatcher answers the licence agreement and the message boxes.
''' </summary>
<TestFixture>
Public Class NotifyStartTests

    ''' <summary>
    ''' Shared settings object of the program; each test writes its starting values here before
    ''' RunNotify saves them.
    ''' </summary>
    Private ReadOnly settings As MyDownloader.App.Settings = MyDownloader.App.Settings.Default

    ''' <summary>Starts the program as its Main does and returns when its main window has closed.</summary>
    Private Sub RunNotify()
        ' Saving first lets the program's own start read the values the test has just set.
        settings.Save()
        ' The assembly's entry point is its Shared Main, so Invoke gets Nothing as target; the
        ' empty String() is wrapped as Main's single argument, and the call blocks until Main
        ' returns.
        Dim main As Reflection.MethodInfo = GetType(frmMain).Assembly.EntryPoint
        main.Invoke(Nothing, {New String() {}})
    End Sub

    ''' <summary>
    ''' Clicks the named button when the form is the licence agreement and reports True; any other
    ''' form gets False and is not touched here.
    ''' </summary>
    Private Shared Function Answer(f As Form, button As String) As Boolean
        If TypeOf f IsNot frmLicenseAgreement Then Return False
        CType(f.Controls(button), Button).PerformClick()
        Return True
    End Function

    <Test>
    Public Sub FirstStart_DecliningTheLicenceAgreementEndsTheProgram()
        ' A False flag makes the start show the licence agreement; Button2 is its decline button.
        settings.isLicenseAgreed = False
        Dim shown As Boolean = False
        Dim frm As frmMain = Global.My.MyProject.Forms.frmMain
        Using w As New DialogWatcher(Function(f) Answer(f, "Button2"))
            ' shown ends True only if the main window is shown while not yet disposed.
            AddHandler frm.Shown, Sub() shown = Not frm.IsDisposed
            RunNotify()
            ' An empty Seen list means no message box appeared after the refusal.
            Assert.That(w.Seen, [Is].Empty)
        End Using
        Assert.That(shown, [Is].False)
        Assert.That(frm.IsDisposed)
        Assert.That(settings.isLicenseAgreed, [Is].False)
    End Sub

    <Test>
    Public Sub FirstStart_AcceptingOpensTheRibbonWindowSizedFromTheSettings()
        ' Starting unagreed makes the accept path run; WindowSize and SplitterSize are the values
        ' the snapshot is expected to show.
        settings.isLicenseAgreed = False
        settings.WindowSize = New Size(900, 700)
        settings.SplitterSize = 300
        Dim seen As String = Nothing
        Dim frm As frmMain = Global.My.MyProject.Forms.frmMain
        ' The timer ticks on the UI thread during the program's message loop, so it can read the
        ' live window every 10 ms.
        Using look As New Timer With {.Interval = 10}
            AddHandler look.Tick, Sub()
                                      ' Only the first tick after the window is visible with the
                                      ' agreement saved records a snapshot; later ticks leave it
                                      ' unchanged.
                                      If seen Is Nothing AndAlso frm.Visible AndAlso settings.isLicenseAgreed Then
                                          seen = String.Format("{0}x{1} tabs:{2} tiles:{3} queue:{4} split:{5}", frm.Width, frm.Height,
                                              String.Join(",", frm.C1DockingTab1.Controls.Cast(Of Control)().Select(Function(c) c.Text)),
                                              frm.tcBasic.Parent.Text, frm.fgStatus.Parent.Text, frm.C1SplitterPanel3.Height)
                                      End If
                                  End Sub
            look.Start()
            ' Button1 accepts; the two No answers decline the service start and the support
            ' questions that follow.
            Using w As New DialogWatcher(Function(f) Answer(f, "Button1"), {DialogResult.No, DialogResult.No})
                RunNotify()
            End Using
        End Using
        Assert.That(settings.isLicenseAgreed, [Is].True)
        ' 900x700 and split:300 come straight from the settings set above.
        Assert.That(seen, [Is].EqualTo("900x700 tabs:Enterprises,Installed Catalogs,Data,Legacy Catalogs,Recently Added,Logging tiles:Enterprises queue:Update Queue split:300"))
    End Sub

    <Test>
    Public Sub Start_ConnectionFailsUnderMono_AsksToStartTheServiceThenClosesTheWindow()
        settings.isLicenseAgreed = True
        Dim frm As frmMain = Global.My.MyProject.Forms.frmMain
        ' Answering No to starting the service and then No to contacting support closes the
        ' window.
        Using w As New DialogWatcher(answers:={DialogResult.No, DialogResult.No})
            RunNotify()
            Assert.That(w.Seen, Has.Count.EqualTo(2))
            Assert.That(w.Seen(0), Does.Contain("The CI Library Warehouse service is not running. Do you want to start it?"))
            Assert.That(w.Seen(1), Does.Contain("Cannot connect to the CI Library Warehouse service. Do you want to contact support?"))
        End Using
        Assert.That(frm.IsDisposed)
    End Sub

    <Test>
    Public Sub Start_ServiceStartedTwiceButNeverListening_TheLastAttemptSaysItCannotConnect()
        settings.isLicenseAgreed = True
        ' The loopback address points the connection at this machine, where nothing listens.
        settings.svr_address = "127.0.0.1"
        ' The service's starter where the program looks for it (Mono's Program Files folder is "").
        Dim root As String = Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles) & "/Configura Library Platform"
        ' Remembers whether the folder was new, so cleanup deletes only what this test added.
        Dim made As Boolean = Not IO.Directory.Exists(root)
        IO.Directory.CreateDirectory(root & "/Data Warehouse")
        ' The starter is an empty shell script: it runs and exits, so the service never listens.
        IO.File.WriteAllText(root & "/Data Warehouse/PMRunAs.exe", "#!/bin/sh" & vbLf)
        Process.Start("chmod", $"+x ""{root}/Data Warehouse/PMRunAs.exe""").WaitForExit()
        Dim frm As frmMain = Global.My.MyProject.Forms.frmMain
        Try
            ' Closing the window after 60 seconds keeps a stalled start from blocking the test
            ' run.
            Using deadline As New Timer With {.Interval = 60000}
                AddHandler deadline.Tick, Sub() frm.Close()
                deadline.Start()
                ' Yes twice starts the service twice; the third box, the support question, is
                ' declined.
                Using w As New DialogWatcher(answers:={DialogResult.Yes, DialogResult.Yes, DialogResult.No})
                    RunNotify()
                    Assert.That(w.Seen, Has.Count.EqualTo(3))
                    Assert.That(w.Seen(2), Does.Contain("Cannot connect to the CI Library Warehouse service. Do you want to contact support?"))
                End Using
            End Using
        Finally
            If made Then IO.Directory.Delete(root, True) Else IO.File.Delete(root & "/Data Warehouse/PMRunAs.exe")
        End Try
    End Sub
End Class
