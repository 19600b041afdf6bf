Imports MyDownloader.App

''' <summary>frmMain as the application framework opens it: Load reads the paths and runs startpn on the test thread.</summary>
<TestFixture>
Public Class StartTests

    ''' <summary>
    ''' Settings.Default is one shared instance, so values set by a test or by frmMain stay visible
    ''' to the next test unless reset.
    ''' </summary>
    Private ReadOnly settings As Settings = Settings.Default

    ''' <summary>Saved settings, as startpn's upgradeusersettings may reload them.</summary>
    <SetUp>
    Public Sub FreshSettings()
        ' Reset restores the stored values as well as the in-memory ones, so a reload by startpn
        ' cannot bring back an earlier test's values.
        settings.Reset()
    End Sub

    ''' <summary>Status and the colour CellFormatting gives it, per row, as "NAME|Category|Status|Colour".</summary>
    Private Shared Function Rows(grid As DataGridView, name As String, category As String) As String()
        ' The handler copies the fore colour each time CellFormatting fires; reading a cell's
        ' FormattedValue raises that event, so the status is read before the string is built.
        Dim colour As Color
        Dim look As DataGridViewCellFormattingEventHandler = Sub(s, e) colour = e.CellStyle.ForeColor
        AddHandler grid.CellFormatting, look
        Rows = grid.Rows.Cast(Of DataGridViewRow)().Select(Function(r)
                                                               ' Cleared per row so a row never reports the colour
                                                               ' left by the previous one.
                                                               colour = Color.Empty
                                                               Dim status As Object = r.Cells("Status").FormattedValue
                                                               ' An empty category name leaves the middle field
                                                               ' empty, e.g. "SPACE PLANNER||UPDATE REQUIRED|Red"
                                                               ' for the software grid.
                                                               Return String.Join("|", r.Cells(name).Value, If(category = "", "", r.Cells(category).Value), status, colour.Name)
                                                           End Function).ToArray()
        ' Detached so later formatting of the grid no longer writes into the captured variable.
        RemoveHandler grid.CellFormatting, look
    End Function

    <Test>
    Public Sub Start_ShowsLoadingInTheTrayThenListsDataAndSoftwareWithStatusesAndColours()
        ' Saved as not first use so Load goes straight to the data load instead of the setup
        ' wizard.
        settings.isFirstUse = False
        settings.Save()
        Using w As New DialogWatcher(), main As New frmMain()
            main.Show()
            ' Checked right after Show while the load is still running; the wait below ends when
            ' the tray text turns to "ProjectNotify" and on failure reports every dialog seen.
            Assert.That(main.NotifyIcon1.Text, [Is].EqualTo("Loading..."))
            Assert.That(main.NotifyIcon1.Visible)
            Assert.That(DialogWatcher.WaitFor(Function() main.NotifyIcon1.Text = "ProjectNotify", 60), String.Join(vbLf, w.Seen))

            Assert.That(Rows(main.MFGGrid, "Manufacturer", "Category"), [Is].EquivalentTo({
                "ACME SEATING|Catalogs|UPDATE REQUIRED|Red", "ACME SEATING SYMBOLS|Symbols|Currently Updated|Green",
                "BOLT TABLES|Catalogs|Currently Updated|Green", "BOLT TABLES SYMBOLS|Symbols|Not Installed|ControlText",
                "CRUX STORAGE|Catalogs|Not Installed|ControlText", "OLDCO CABINETS|Catalogs|Legacy|Gray"}))
            ' The set comparison above ignores order, so this separately checks that the row
            ' needing an update comes first.
            Assert.That(main.MFGGrid.Rows(0).Cells("Manufacturer").Value, [Is].EqualTo("ACME SEATING"), "updates first, ticked")
            Assert.That(Rows(main.SWGrid, "Name", ""), [Is].EquivalentTo({
                "SPACE PLANNER||UPDATE REQUIRED|Red", "PROJECTNOTIFY||Currently Updated|Green", "TECH TOOLS||Not Installed|ControlText"}))
            ' Each tab's count equals its number of UPDATE REQUIRED rows, one in each grid.
            Assert.That({main.DataTab.Text, main.SWTab.Text}, [Is].EqualTo({"Manufacturer Data (1)", "Software (1)"}))
            Assert.That(w.Seen, [Is].Empty)
            Machine.Release(main)
        End Using
    End Sub

    <Test>
    Public Sub FirstUse_ShowsTheSetupWizardAndSkipsTheLoad_TheNextStartLoads()
        settings.isFirstUse = True
        settings.Save()
        Dim wizards As Integer = 0
        ' The callback claims only frmFirstUse, counting it and closing it with OK; it returns
        ' False for any other form.
        Using w As New DialogWatcher(Function(f)
                                         If TypeOf f IsNot frmFirstUse Then Return False
                                         wizards += 1
                                         f.DialogResult = DialogResult.OK
                                         Return True
                                     End Function)
            Using first As New frmMain()
                first.Show()
                Assert.That(wizards, [Is].EqualTo(1))
                ' Expected to time out: after three seconds the grid still has no data source,
                ' which shows the load was skipped.
                Assert.That(DialogWatcher.WaitFor(Function() first.MFGGrid.DataSource IsNot Nothing, 3), [Is].False, "no load")
                ' Closing the wizard with OK has cleared isFirstUse, which is why the second
                ' frmMain loads without a wizard.
                Assert.That(settings.isFirstUse, [Is].False)
                Machine.Release(first)
            End Using
            Using nextStart As New frmMain()
                nextStart.Show()
                Assert.That(DialogWatcher.WaitFor(Function() nextStart.MFGGrid.RowCount > 0, 60), "loads")
                Machine.Release(nextStart)
            End Using
            ' Still 1, so the next start did not open the wizard again.
            Assert.That(wizards, [Is].EqualTo(1))
        End Using
    End Sub

    <Test>
    Public Sub FirstUse_ClientModeWithoutServerFolder_IsRefusedAndTheWizardStaysOpen()
        settings.isFirstUse = True
        settings.Save()
        ' Only compared with the saved Server setting at the end.
        Dim server As String = IO.Path.GetTempPath() & "server"
        Dim presses As Integer = 0, pressing As Boolean
        ' OK is pressed from the wizard's own message loop, so the message box it may show is answered as usual.
        Using w As New DialogWatcher(Function(f)
                                         Dim wizard As frmFirstUse = TryCast(f, frmFirstUse)
                                         ' The pressing flag keeps the callback from queuing a
                                         ' second click while one is still pending; calls made
                                         ' meanwhile are not claimed.
                                         If wizard Is Nothing Or pressing Then Return False
                                         pressing = True
                                         wizard.BeginInvoke(Sub()
                                                                wizard.cboMode.SelectedItem = "Client"
                                                                ' The first press leaves the folder empty and is
                                                                ' refused with one message box; the second gives the
                                                                ' path, so exactly two presses are expected.
                                                                wizard.txtServer.Text = If(presses = 0, "", server)
                                                                presses += 1
                                                                wizard.btnOK.PerformClick()
                                                                ' Cleared after PerformClick returns, so while the
                                                                ' wizard stays open a later callback can queue the
                                                                ' next press.
                                                                pressing = False
                                                            End Sub)
                                         Return True
                                     End Function), main As New frmMain()
            main.Show()
            ' Only the refusal appears; the successful second press shows no message.
            Assert.That(w.Seen, [Is].EqualTo({"ProjectNotify: Please enter the server folder."}))
            Assert.That(presses, [Is].EqualTo(2), "the wizard stayed open for the folder")
            Machine.Release(main)
        End Using
        ' The wizard saved Client mode, the given folder and the end of first use; CStr turns the
        ' Boolean into "False" so all three compare as strings.
        Assert.That({settings.Mode, settings.Server, CStr(settings.isFirstUse)}, [Is].EqualTo({"Client", server, "False"}))
    End Sub
End Class
