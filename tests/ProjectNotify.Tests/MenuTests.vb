Imports System.IO
Imports MyDownloader.App
Imports MyDownloader.Core

''' <summary>
''' frmMain's menus, tray and dialogs on a loaded window, as the user runs them: the Edit, View, Tools and Help
''' items, the grid and tray context menus, Options, the shutdown query and the news feed.
''' </summary>
<TestFixture>
Public Class MenuTests

    ''' <summary>
    ''' This is the same shared Settings object as in other fixtures. Each test sets the values it
    ''' depends on and saves back anything it changes.
    ''' </summary>
    Private ReadOnly settings As Settings = Settings.Default
    Private frm As frmMain
    Private work As String
    ''' <summary>
    ''' These two INI paths point into the ProgramData folder that Machine fills. Tests edit them in
    ''' place, and Finish puts the originals back.
    ''' </summary>
    Private cats As String
    Private syms As String

    <SetUp>
    Public Sub Prepare()
        work = Path.Combine(Path.GetTempPath(), "MenuTests-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(work)
        settings.isFirstUse = False
        settings.AdminTools = False
        ' An empty Mode is none of Standard, Client or Server.
        settings.Mode = ""
        cats = Path.Combine(Machine.LanleVel, "Data", "Catalogs", "PSCatalogsInstalled.ini")
        syms = Path.Combine(Machine.LanleVel, "Data", "Catalogs", "PSSymbolsInstalled.ini")
    End Sub

    <TearDown>
    Public Sub Finish()
        Machine.Release(frm)
        frm?.Dispose()
        ' Opener moves the working directory into the work folder. It is restored here before that
        ' folder is deleted.
        Environment.CurrentDirectory = TestContext.CurrentContext.TestDirectory
        Directory.Delete(work, True)
        ' Rerunning Machine.SetUp copies the INI files again, overwriting them, so edits, sorts,
        ' removals and legacy conversions do not reach the next test.
        Call New Machine().SetUp()
    End Sub

    ''' <summary>Shows frmMain (its Load runs startpn) and waits for the grids.</summary>
    Private Sub Load()
        frm = New frmMain
        frm.Show()
        ' Unlike InstallTests, no DialogWatcher is open here, so startup is expected to raise no
        ' dialog.
        Assert.That(WaitLoaded(Nothing), "grids loaded")
    End Sub

    Private Function WaitLoaded(before As DataTable) As Boolean
        ' These are the same three conditions as InstallTests.Loaded: a new table object, an idle
        ' background loader and the tray text back to its idle value.
        Return DialogWatcher.WaitFor(Function() frmMain.maintable IsNot before AndAlso Not frm.bgwrkLoadData.IsBusy AndAlso frm.NotifyIcon1.Text = "ProjectNotify", 60)
    End Function

    ''' <summary>Clicks the item and waits until the grids are loaded again.</summary>
    Private Function ClickAndReload(item As ToolStripItem) As Boolean
        ' Capturing the table before the click makes the wait require a real reload.
        Dim before As DataTable = frmMain.maintable
        item.PerformClick()
        Return WaitLoaded(before)
    End Function

    ''' <summary>The rows the data grid shows, as "NAME|Category|Status".</summary>
    Private Function Shown() As String()
        ' The fields are joined with bars, for example "ACME SEATING|Catalogs|UPDATE REQUIRED", so
        ' tests can look up whole rows or match single fields.
        Return frm.MFGGrid.Rows.Cast(Of DataGridViewRow)().Select(Function(r) String.Join("|", r.Cells("Manufacturer").Value, r.Cells("Category").Value, r.Cells("Status").Value)).ToArray()
    End Function

    Private Function Ticked() As String()
        ' This reads the committed cell Value, so a tick still held as an edit in the current row
        ' is not counted here.
        Return frm.MFGGrid.Rows.Cast(Of DataGridViewRow)().Where(Function(r) CBool(r.Cells("Checkbox").Value)).Select(Function(r) CStr(r.Cells("Manufacturer").Value & "|" & r.Cells("Category").Value)).ToArray()
    End Function

    Private Sub Tick(ParamArray keys As String())
        For Each row As DataRow In frmMain.maintable.Rows
            ' Only the named rows are ticked. Called with no keys, as ConvertToLegacy does, it
            ' clears every tick.
            row("Checkbox") = keys.Contains(row("Manufacturer") & "|" & row("Category"))
        Next
    End Sub

    ''' <summary>Ticks the row with a mouse click, as the user does: the grid holds the tick of its current row as an edit.</summary>
    Private Sub ClickTick(key As String)
        ' The window is moved to the screen origin before any screen coordinates are taken.
        frm.Location = Point.Empty
        Dim row As DataGridViewRow = frm.MFGGrid.Rows.Cast(Of DataGridViewRow)().First(Function(r) r.Cells("Manufacturer").Value & "|" & r.Cells("Category").Value = key)
        Dim box As Rectangle = frm.MFGGrid.GetCellDisplayRectangle(frm.MFGGrid.Columns("Checkbox").Index, row.Index, False)
        ' This is the centre of the checkbox cell. A cell at (5,30) sized 20 by 22 gives (15,41)
        ' in grid coordinates, which is then mapped to the screen.
        Dim at As Point = frm.MFGGrid.PointToScreen(New Point(box.X + box.Width \ 2, box.Y + box.Height \ 2))
        ' An external process moves the real pointer and clicks the left button, so the grid
        ' receives a genuine mouse click.
        Using click As Process = Process.Start("xdotool", String.Format("mousemove {0} {1} click 1", at.X, at.Y))
            ' EditedFormattedValue is checked because the click leaves the tick as a pending edit,
            ' and the cell's Value may not have changed yet.
            Assert.That(DialogWatcher.WaitFor(Function() click.HasExited AndAlso CBool(row.Cells("Checkbox").EditedFormattedValue), 10), key & " ticked")
        End Using
    End Sub

    Private Shared Function Sections(ini As String) As String()
        ' Only section headers are returned, in file order, so tests can compare both the order
        ' and which sections remain.
        Return File.ReadAllLines(ini).Where(Function(l) l.StartsWith("[")).ToArray()
    End Function

    ''' <summary>Answers the Save dialog: types the file name and presses Save.</summary>
    Private Shared Function SaveAs(file As String) As Func(Of Form, Boolean)
        ' Returning False lets the watcher pass over dialogs that lack an editable combo box. The
        ' Save dialog's file-name box is the DropDown-style combo.
        Return Function(f)
                   Dim box As ComboBox = Controls(f).OfType(Of ComboBox)().FirstOrDefault(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown)
                   If box Is Nothing Then Return False
                   box.Text = file
                   CType(f.AcceptButton, Button).PerformClick()
                   Return True
               End Function
    End Function

    Private Shared Function Controls(parent As Control) As IEnumerable(Of Control)
        ' Each control is followed by all of its descendants, depth first, so controls nested
        ' inside panels are found.
        Return parent.Controls.Cast(Of Control)().SelectMany(Function(c) {c}.Concat(Controls(c)))
    End Function

    ''' <summary>
    ''' A stand-in for the browser or program that the shell opens: Mono starts a web address as a program path
    ''' relative to the working directory, so an executable there records what was opened.
    ''' </summary>
    Private Function Opener(target As String) As String
        Dim opened As String = Path.Combine(work, "opened.txt")
        Directory.CreateDirectory(Path.GetDirectoryName(target))
        ' The script appends its own invoked path, $0, to opened.txt. The tests compare that path
        ' with the address the program opened.
        File.WriteAllText(target, "#!/bin/sh" & vbLf & "echo ""$0"" >> '" & opened & "'" & vbLf)
        Process.Start("chmod", "+x """ & target & """").WaitForExit()
        Environment.CurrentDirectory = work
        Return opened
    End Function

    <Test>
    Public Sub EditAndContextMenus_TickTheRowsTheyName()
        Load()
        ' Every row key is captured before anything changes, for the final Select All check.
        Dim all As String() = frm.MFGGrid.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells("Manufacturer").Value & "|" & r.Cells("Category").Value)).ToArray()
        frm.mnuClearAll.PerformClick()
        Assert.That(Ticked(), [Is].Empty)
        frm.mnuSelectAllCats.PerformClick()
        ' Select all catalogs must tick exactly the four Catalogs rows.
        Assert.That(Ticked(), [Is].EquivalentTo({"ACME SEATING|Catalogs", "BOLT TABLES|Catalogs", "CRUX STORAGE|Catalogs", "OLDCO CABINETS|Catalogs"}))
        frm.cmsClearAll.PerformClick()
        frm.cmsSelectAllSyms.PerformClick()
        Assert.That(Ticked(), [Is].EquivalentTo({"ACME SEATING SYMBOLS|Symbols", "BOLT TABLES SYMBOLS|Symbols"}))
        frm.mnuClearAll.PerformClick()
        frm.SelectAllUpdateRequiredToolStripMenuItem1.PerformClick()
        ' Only ACME's catalog row is UPDATE REQUIRED.
        Assert.That(Ticked(), [Is].EqualTo({"ACME SEATING|Catalogs"}))
        frm.mnuClearAll.PerformClick()
        frm.cmsSelectAllNotInstalled.PerformClick()
        ' These two rows have nothing installed.
        Assert.That(Ticked(), [Is].EquivalentTo({"BOLT TABLES SYMBOLS|Symbols", "CRUX STORAGE|Catalogs"}))
        frm.cmsSelectAll.PerformClick()
        Assert.That(Ticked(), [Is].EquivalentTo(all))
    End Sub

    <Test>
    Public Sub ViewRefresh_ReloadsWhatIsInstalled()
        Load()
        ' BOLT's installed date drops from 2026-09-15 to 2026-01-01. That is older than the
        ' available date, so a refresh must mark it UPDATE REQUIRED.
        File.WriteAllText(cats, File.ReadAllText(cats).Replace("Date=2026-09-15", "Date=2026-01-01"))
        Assert.That(ClickAndReload(frm.mnuRefresh), "reloaded")
        Assert.That(Shown(), Has.Member("BOLT TABLES|Catalogs|UPDATE REQUIRED"))
    End Sub

    <Test>
    Public Sub ShowItems_HideAndShowTheirRows_AndAreRememberedAtTheNextStart()
        Load()
        ' Each menu item maps to a fragment of a Shown row. Appending "|" to a row gives every
        ' field bars on both sides, so "ACME SEATING|Catalogs|Legacy|" contains both "|Catalogs|"
        ' and "|Legacy".
        Dim items As New Dictionary(Of ToolStripMenuItem, String) From {
            {frm.mnuShowCats, "|Catalogs|"}, {frm.mnuShowSyms, "|Symbols|"}, {frm.mnuShowCurrent, "|Currently Updated"},
            {frm.mnuShowNotInstalled, "|Not Installed"}, {frm.mnuShowLegacy, "|Legacy"}}
        Try
            For Each item As KeyValuePair(Of ToolStripMenuItem, String) In items
                Dim count As Integer = Shown().Count(Function(r) (r & "|").Contains(item.Value))
                ' There must be at least one matching row first, or hiding and showing would prove
                ' nothing.
                Assert.That(count, [Is].GreaterThan(0), item.Key.Text)
                item.Key.PerformClick()
                Assert.That(Shown().Where(Function(r) (r & "|").Contains(item.Value)), [Is].Empty, item.Key.Text & " off")
                item.Key.PerformClick()
                Assert.That(Shown().Count(Function(r) (r & "|").Contains(item.Value)), [Is].EqualTo(count), item.Key.Text & " on")
            Next
            ' Legacy is left hidden, then the window is disposed and settings reloaded, as at a
            ' new start, to check the choice was saved.
            frm.mnuShowLegacy.PerformClick()
            Machine.Release(frm)
            frm.Dispose()
            settings.Reload()
            Load()
            Assert.That(frm.mnuShowLegacy.Checked, [Is].False)
            Assert.That(Shown(), Has.None.EndsWith("|Legacy"))
        Finally
            ' showlegacy is put back and saved even when an assertion fails.
            settings.showlegacy = True
            settings.Save()
        End Try
    End Sub

    <Test>
    Public Sub SortItems_SortTheInstalledCatalogFilesByName()
        ' ZED is prepended and AAA appended so that both files start out of alphabetical order.
        File.WriteAllText(cats, "[ZED]" & vbLf & "Name=Zed Lighting" & vbLf & "Date=2026-01-01" & vbLf & File.ReadAllText(cats))
        File.WriteAllText(syms, File.ReadAllText(syms) & vbLf & "[AAA]" & vbLf & "Name=Aaron Symbols" & vbLf)
        Load()
        Using w As New DialogWatcher()
            frm.mnuSortCats.PerformClick()
            frm.mnuSortSyms.PerformClick()
            Assert.That(w.Seen, [Is].EqualTo({"ProjectNotify: ProjectSpec Catalogs (A to Z) sorted.", "ProjectNotify: ProjectSymbols Catalogs (A to Z) sorted."}))
        End Using
        ' The sections come back in name order, and [ZED] moves to the end.
        Assert.That(Sections(cats), [Is].EqualTo({"[ACME]", "[BOLT]", "[OLDCO]", "[ZED]"}))
        Assert.That(Sections(syms), [Is].EqualTo({"[AAA]", "[ACME]"}))
        ' Each section's keys travel with it: ZED keeps its date.
        Assert.That(clsCommon.ReadINI(cats, "ZED", "Date", ""), [Is].EqualTo("2026-01-01"))
    End Sub

    <Test>
    Public Sub ExportCatalogItems_WriteTheInstalledCatalogsToCSV()
        Load()
        Dim catsCsv As String = Path.Combine(work, "cats.csv"), symsCsv As String = Path.Combine(work, "syms.csv")
        Using w As New DialogWatcher(SaveAs(catsCsv))
            frm.ExportCatalogListToolStripMenuItem.PerformClick()
        End Using
        Using w As New DialogWatcher(SaveAs(symsCsv))
            frm.ExportSymbolsCatalogListToolStripMenuItem.PerformClick()
        End Using
        ' The CSV header is Code,Name,Date. It is followed by one line per installed section in
        ' file order, holding the section code, its Name and its Date.
        Assert.That(File.ReadAllLines(catsCsv), [Is].EqualTo({"Code,Name,Date", "ACME,Acme Seating,2026-10-01", "BOLT,Bolt Tables,2026-09-15", "OLDCO,Oldco Cabinets,2019-05-01"}))
        Assert.That(File.ReadAllLines(symsCsv), [Is].EqualTo({"Code,Name,Date", "ACME,Acme Seating Symbols,2026-11-20"}))
    End Sub

    <Test>
    Public Sub ExportGrid_WritesTheShownGridToCSV()
        Load()
        Dim csv As String = Path.Combine(work, "grid.csv")
        Using w As New DialogWatcher(SaveAs(csv))
            frm.mnuExportGrid.PerformClick()
        End Using
        Dim lines As String() = File.ReadAllLines(csv)
        ' The header's first field is empty because the checkbox column has no header text.
        Assert.That(lines(0), [Is].EqualTo(",Manufacturer,Category,Installed,New,Status,Notes"))
        ' One line is expected per grid row, plus the header.
        Assert.That(lines, Has.Length.EqualTo(frm.MFGGrid.Rows.Count + 1))
        ' The tick exports as True, and the Notes cell comes out as "Notes".
        Assert.That(lines, Has.Member("True,ACME SEATING,Catalogs,2026-10-01,2026-11-20,UPDATE REQUIRED,Notes"))
    End Sub

    <Test>
    Public Sub ConvertToLegacy_KeepsTheTickedCatalogsAsLegacyCatalogs()
        Load()
        ' The committed ticks are cleared first, so only the two mouse clicks select rows.
        Tick()
        ClickTick("ACME SEATING|Catalogs")
        ClickTick("BOLT TABLES|Catalogs")
        Using w As New DialogWatcher()
            frm.ConvertToLegacyCatalogToolStripMenuItem.PerformClick()
            ' The message counts both clicked catalogs.
            Assert.That(w.Seen, [Is].EqualTo({"ProjectNotify: 2 catalog(s) converted to legacy."}))
        End Using
        ' Converted sections get a _LEGACY suffix, and OLDCO is untouched.
        Assert.That(Sections(cats), [Is].EqualTo({"[ACME_LEGACY]", "[BOLT_LEGACY]", "[OLDCO]"}))
        ' The legacy row appears straight away, before any refresh.
        Assert.That(Shown(), Has.Member("ACME SEATING - LEGACY|Catalogs|Legacy"))
        Assert.That(ClickAndReload(frm.mnuRefresh), "reloaded")
        ' After a refresh, ACME is listed twice: as a new, not-installed row and as its legacy
        ' row.
        Assert.That(Shown(), Has.Member("ACME SEATING|Catalogs|Not Installed").And.Member("ACME SEATING - LEGACY|Catalogs|Legacy"))
    End Sub

    <Test>
    Public Sub RemoveSelectedManufacturers_AsksThenDropsThemFromTheInstalledFiles()
        Load()
        Tick("BOLT TABLES|Catalogs")
        ' One row is ticked in the table and one by a mouse click. The prompt counts 2, so both
        ' the committed tick and the current row's pending edit are counted.
        ClickTick("ACME SEATING SYMBOLS|Symbols")
        Using w As New DialogWatcher()
            Assert.That(ClickAndReload(frm.cmsRemoveMfgs), "reloaded")
            Assert.That(w.Seen, [Is].EqualTo({"ProjectNotify: Remove the 2 selected manufacturer(s) from ProjectSpec?"}))
        End Using
        Assert.That(Sections(cats), [Is].EqualTo({"[ACME]", "[OLDCO]"}))
        ' ACME was the only symbols section, so the file is left with no sections.
        Assert.That(Sections(syms), [Is].Empty)
        Assert.That(Shown(), Has.Member("BOLT TABLES|Catalogs|Not Installed").And.Member("ACME SEATING SYMBOLS|Symbols|Not Installed"))
    End Sub

    ''' <summary>Runs Tools > Options, sets the dialog's fields and presses OK.</summary>
    Private Sub Options(fill As Action(Of frmOptions))
        ' Only the Options dialog is handled. The fill action runs first, then OK is pressed.
        Using w As New DialogWatcher(Function(f)
                                         If TypeOf f IsNot frmOptions Then Return False
                                         fill(CType(f, frmOptions))
                                         CType(f, frmOptions).btnOK.PerformClick()
                                         Return True
                                     End Function)
            Assert.That(ClickAndReload(frm.OptionsToolStripMenuItem), "reloaded")
        End Using
    End Sub

    <Test>
    Public Sub Options_OKWritesThePointerFilesAndSettingsAndReloadsFromThere()
        ' A snapshot of the four settings the dialog changes, restored in Finally.
        Dim before = New With {settings.dllocation, settings.maxrate, settings.startupdelay, settings.enablelimit}
        Dim newCats As String = Path.Combine(work, "Catalogs")
        Directory.CreateDirectory(newCats)
        ' The new catalogs folder holds only ACME, dated 2026-11-20.
        File.WriteAllText(Path.Combine(newCats, "PSCatalogsInstalled.ini"), "[ACME]" & vbLf & "Name=Acme Seating" & vbLf & "Date=2026-11-20" & vbLf)
        Load()
        Try
            Options(Sub(f)
                        Assert.That(f.txtCatsLoc.Text, [Is].EqualTo(clsVars.pscat))
                        ' The dialog shows maxrate divided by 1024, using integer division.
                        Assert.That(f.txtMaxRate.Text, [Is].EqualTo(CStr(CInt(settings.maxrate) \ 1024)))
                        f.txtCatsLoc.Text = newCats
                        f.txtSymCatsLoc.Text = newCats
                        f.txtMfgLoc.Text = Path.Combine(work, "Mfg")
                        f.txtSymsLoc.Text = Path.Combine(work, "Symbols")
                        f.txtTempLoc.Text = Path.Combine(work, "Temp")
                        f.txtMaxRate.Text = "100"
                        f.txtStartupDelay.Text = "250"
                        f.chkEnableLimit.Checked = True
                    End Sub)
            Assert.That(clsCommon.ReadINI(clsVars.pspointer, "PSCatalogsInstalledINI", "PATH", ""), [Is].EqualTo(newCats))
            Assert.That({clsVars.pscad, clsVars.psmfg, clsVars.pssym}, [Is].EqualTo({newCats, Path.Combine(work, "Mfg"), Path.Combine(work, "Symbols")}))
            ' Entering 100 stores "102400", which is 100 times 1024.
            Assert.That({settings.dllocation, settings.maxrate, CStr(settings.startupdelay), CStr(settings.enablelimit)}, [Is].EqualTo({Path.Combine(work, "Temp"), "102400", "250", "True"}))
            ' The reload reads the new folder. ACME there is current, and BOLT, absent from it,
            ' shows Not Installed.
            Assert.That(Shown(), Has.Member("ACME SEATING|Catalogs|Currently Updated").And.Member("BOLT TABLES|Catalogs|Not Installed"))
        Finally
            ' The pointer files written by Options are deleted, so later tests no longer read the
            ' test folder through them.
            File.Delete(clsVars.pspointer)
            File.Delete(clsVars.sympointer)
            settings.dllocation = before.dllocation
            settings.maxrate = before.maxrate
            settings.startupdelay = before.startupdelay
            settings.enablelimit = before.enablelimit
            settings.Save()
        End Try
    End Sub

    <Test>
    Public Sub Options_ClientTempFolderEqualToTheServerFolder_IsRefused()
        ' The original value is kept to prove the refused dialog changed nothing.
        Dim before As String = settings.dllocation
        settings.AdminTools = True
        settings.Mode = "Client"
        settings.Server = Path.Combine(work, "server")
        Load()
        Try
            Using w As New DialogWatcher()
                ' The temp folder is set to the same path as the server folder.
                Options(Sub(f) f.txtTempLoc.Text = settings.Server)
                Assert.That(w.Said("Temp Location cannot be the same as download location. Please select another folder location."))
            End Using
            Assert.That(settings.dllocation, [Is].EqualTo(before))
        Finally
            File.Delete(clsVars.pspointer)
            File.Delete(clsVars.sympointer)
            settings.AdminTools = False
            settings.Mode = ""
            settings.Save()
        End Try
    End Sub

    <Test>
    Public Sub ToolsAndHelpItems_OpenWhatTheyName()
        Load()
        Dim shown As New List(Of String)
        Using w As New DialogWatcher(Function(f)
                                         shown.Add(f.GetType().Name)
                                         ' Each dialog is cancelled as soon as it opens, and only
                                         ' its type name is recorded.
                                         f.DialogResult = DialogResult.Cancel
                                         Return True
                                     End Function)
            frm.ClientServerSettingsToolStripMenuItem.PerformClick()
            frm.BasicSettingsToolStripMenuItem.PerformClick()
            frm.mnuAbout.PerformClick()
        End Using
        Assert.That(shown, [Is].EqualTo({"frmAdmin", "frmFirstUse", "frmAbout"}))

        ' The tech-tools program is looked for beside the program's assembly, so the script goes
        ' there. Finally removes it, because it lies outside the work folder.
        Dim techTools As String = Path.Combine(Path.GetDirectoryName(GetType(frmMain).Assembly.Location), "Tech Tools.exe")
        Dim opened As String = Opener(techTools)
        Try
            Opener(Path.Combine(work, "http:", "www.lanlevel.example", "downloads", "documents", "ProjectNotify%20Manual.pdf"))
            frm.mnuGuide.PerformClick()
            frm.TechToolsToolStripMenuItem.PerformClick()
            ' This waits until both scripts have appended their lines.
            Assert.That(DialogWatcher.WaitFor(Function() File.Exists(opened) AndAlso File.ReadAllLines(opened).Length = 2, 10))
            ' The two programs start at once, so their lines may come in either order.
            Assert.That(File.ReadAllLines(opened), [Is].EquivalentTo({Path.Combine(work, "http://www.lanlevel.example/downloads/documents/ProjectNotify%20Manual.pdf"), techTools}))
        Finally
            File.Delete(techTools)
        End Try

        Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\LanleVel\Registration").Close()
        frm.SendErrorLogToolStripMenuItem.PerformClick()
        ' Single requires exactly one error-report window to be open.
        Dim report As ErrorReporting.ErrorReportForm = Application.OpenForms.OfType(Of ErrorReporting.ErrorReportForm)().Single()
        Assert.That(Controls(report).OfType(Of TextBox)().Any(Function(t) t.Text.Contains("Product:ProjectNotify")))
        report.Dispose()
    End Sub

    <Test>
    Public Sub Tray_OpensHidesRefreshesAndAsksBeforeExit()
        Load()
        frm.Close()
        ' Closing must hide the window, not dispose it.
        Assert.That(frm.Visible Or frm.IsDisposed, [Is].False, "closing hides to the tray")
        ' OnMouseDoubleClick is not public, so it is invoked through reflection to raise the tray
        ' icon's double-click.
        GetType(NotifyIcon).GetMethod("OnMouseDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(frm.NotifyIcon1, {New MouseEventArgs(MouseButtons.Left, 2, 0, 0, 0)})
        Assert.That(frm.Visible And frm.WindowState = FormWindowState.Normal, "double-click shows it")
        frm.Close()
        frm.cmsOpen.PerformClick()
        Assert.That(frm.Visible, "Open shows it")
        Assert.That(ClickAndReload(frm.cmsRefresh), "Refresh reloads")
        ' This answers No to the exit confirmation.
        Using w As New DialogWatcher(answers:={DialogResult.No})
            frm.cmsExit.PerformClick()
            Assert.That(w.Said("Are you sure you want to close?"))
        End Using
        Assert.That(frm.IsDisposed, [Is].False, "No keeps it running")
    End Sub

    <Test>
    Public Sub ShutdownQuery_WithDownloadsRunning_CancelsThemOnYesAndLetsTheWindowClose()
        Load()
        Dim url As String = "http://www.lanlevel.example/downloads/software/ProjectNotify.msi"
        ' A download is added directly to the manager so that one is listed when the query
        ' arrives.
        DownloadManager.Instance.Add(ResourceLocation.FromURL(url), {ResourceLocation.FromURL(url)}, Path.Combine(work, "ProjectNotify.msi"), 1, False)
        Using w As New DialogWatcher()
            ' Message 17 is delivered straight to WndProc through reflection. The test treats it
            ' as the session's shutdown query.
            GetType(frmMain).GetMethod("WndProc", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(frm, {Message.Create(frm.Handle, 17, IntPtr.Zero, IntPtr.Zero)})
            Assert.That(w.Seen, [Is].EqualTo({"ProjectNotify: ProjectNotify is still downloading updates. Do you want to cancel downloads?"}))
        End Using
        ' The watcher's answer leaves the download list empty.
        Assert.That(DownloadManager.Instance.Downloads, [Is].Empty)
        frm.Close()
        ' Once downloads are gone, Close disposes the window instead of hiding it.
        Assert.That(frm.IsDisposed, "the session may end")
    End Sub

    <Test>
    Public Sub ImportantInformation_ShowsTheNewestFeedTitle_OKOpensItsLink()
        ' Clearing msgq makes the newest feed title count as not yet shown.
        settings.msgq = ""
        Load()
        Dim opened As String = Opener(Path.Combine(work, "http:", "www.lanlevel.example", "news", "maintenance.html"))
        Dim title As String = Nothing
        Using w As New DialogWatcher(Function(f)
                                         If TypeOf f IsNot frmMsgPopup Then Return False
                                         title = CType(f, frmMsgPopup).lblRSSTitle.Text
                                         f.DialogResult = DialogResult.OK
                                         Return True
                                     End Function)
            frm.mnuRSS.PerformClick()
        End Using
        ' The popup shows the newest feed title.
        Assert.That(title, [Is].EqualTo("Server maintenance on Saturday: downloads paused from 8 to 10 PM"))
        Assert.That(DialogWatcher.WaitFor(Function() File.Exists(opened), 10), "link opened")
        ' The shown title is saved in msgq, which is what keeps the same item from popping up
        ' again.
        Assert.That(settings.msgq, [Is].EqualTo(title), "shown once")
    End Sub
End Class
