Imports System.IO
Imports System.Reflection
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1Tile
Imports ProjectNotify

''' <summary>
''' Plays the service: calls CallbackHandler on the window's own thread, as the WCF dispatcher does,
''' with tables shaped like the service's, and reads the window's tiles, grids and labels.
''' </summary>
<TestFixture>
Public Class CallbackTests

    ''' <summary>
    ''' Settings.Default is one shared object, so every grouping a test clicks is saved into it;
    ''' OpenWindow resets and saves the flags before each window is built, so that no test starts
    ''' from the previous test's grouping.
    ''' </summary>
    Private ReadOnly settings As MyDownloader.App.Settings = MyDownloader.App.Settings.Default
    Private frm As frmMain
    Private cb As CallbackHandler
    Private oldProgramData As String
    ''' <summary>
    ''' Collects every exception reported through Application.ThreadException during a test.
    ''' CloseWindow asserts that the list is empty, so a fault in a paint or click handler fails the
    ''' test even when its own asserts pass.
    ''' </summary>
    Private ReadOnly crashes As New List(Of String)

    ''' <summary>An exception in a message handler (paint, click): on Mono it ends the program.</summary>
    Private Sub Crashed(sender As Object, e As Threading.ThreadExceptionEventArgs)
        crashes.Add(e.Exception.ToString())
    End Sub

    ''' <summary>The window as it stands once connected: Shown (which connects) is left out, Mono has no client.</summary>
    Private Class ConnectedForm
        Inherits frmMain
        ''' <summary>
        ''' Form.OnShown raises the Shown event, so leaving out the MyBase call means no Shown
        ''' handler of frmMain runs.
        ''' </summary>
        Protected Overrides Sub OnShown(e As EventArgs)
        End Sub
    End Class

    <OneTimeSetUp>
    Public Sub UseOwnDataFolder()
        ' Fixture-wide: the old value, which may be Nothing, is kept so that RestoreDataFolder can
        ' put it back. Setting Nothing removes the variable again.
        oldProgramData = Environment.GetEnvironmentVariable("ProgramData")
        Environment.SetEnvironmentVariable("ProgramData", Path.Combine(Path.GetTempPath(), "notify-callbacks"))
    End Sub

    <OneTimeTearDown>
    Public Sub RestoreDataFolder()
        Environment.SetEnvironmentVariable("ProgramData", oldProgramData)
    End Sub

    <SetUp>
    Public Sub OpenWindow()
        crashes.Clear()
        AddHandler Application.ThreadException, AddressOf Crashed
        ' The flags are saved before the window is constructed so that the form reads them as it
        ' builds its tiles and grids.
        settings.isLicenseAgreed = True
        settings.group_installed = False
        settings.group_data_bycat = False
        settings.isDebug = False
        settings.Save()
        Globals.isLoggedIn = True
        frm = New ConnectedForm
        ' Makes the default instance that My.Forms hands out for frmMain be this window, so code
        ' that reaches the form through the default instance talks to the one under test.
        Global.My.MyProject.Forms.m_frmMain = frm
        frm.Show()
        ' Pumps messages until the window is actually shown. CallbackHandler is created only after
        ' that, once the window exists.
        DialogWatcher.WaitFor(Function() frm.Visible)
        cb = New CallbackHandler
    End Sub

    <TearDown>
    Public Sub CloseWindow()
        ' A watcher answers any box that closing the login form or the window might raise, so that
        ' the teardown cannot hang.
        Using w As New DialogWatcher()
            If frm.frmLogin IsNot Nothing Then
                frm.isLoginFormClosingProgrammatically = True
                frm.frmLogin.Close()
            End If
            If Not frm.IsDisposed Then
                frm.HideLoading()
                frm.Close()
                frm.Dispose()
            End If
        End Using
        ' Resets the shared globals so the next test starts with no data set, logged out and
        ' online.
        Globals.ds = Nothing
        Globals.isLoggedIn = False
        Globals.isOfflineMode = False
        ' The handler is detached before the assert, so it is gone even when the assert throws.
        RemoveHandler Application.ThreadException, AddressOf Crashed
        Assert.That(crashes, [Is].Empty)
    End Sub

#Region "Service data"
    ''' <summary>
    ''' Enterprise id to {name, code}. It is shared, and tests add entries to it (4, 101 and up) by
    ''' index assignment, which overwrites rather than throws on a second run. Added entries persist
    ''' for later tests.
    ''' </summary>
    Private Shared ReadOnly Enterprises As New Dictionary(Of Integer, String()) From {
        {1, {"Acme", "ACM"}}, {2, {"Birch", "BIR"}}, {3, {"Zenith", "ZEN"}}}

    ''' <summary>
    ''' Row 0 is the Boolean checkbox column, followed by 14 columns. Only CAT_ID, ENT_ID and
    ''' ORIGIN_CAT_ID end in _ID and are Integer; all the others, including VER, PROGRESS and
    ''' DISABLE, hold strings.
    ''' </summary>
    Private Shared Function CatalogTable(name As String) As DataTable
        Dim t As New DataTable(name)
        t.Columns.Add("checkbox", GetType(Boolean))
        For Each c In {"CAT_ID", "ENT_ID", "CAT_NAME", "ORIGIN_CAT_ID", "VER", "CAT_CODE", "ENT_CODE", "ENT_NAME", "START_DATE", "END_DATE", "DISABLE", "PROGRESS", "status", "downloadspeed"}
            t.Columns.Add(c, If(c.EndsWith("_ID"), GetType(Integer), GetType(String)))
        Next
        Return t
    End Function

    Private Shared Function EnterpriseTable(name As String) As DataTable
        Dim t As New DataTable(name)
        t.Columns.Add("ID", GetType(Integer))
        t.Columns.Add("ENT_NAME")
        t.Columns.Add("ENT_CODE")
        For Each c In {"HasSymbols", "HasFiles", "HasLayers", "HasSwatches", "HasMaterials"}
            t.Columns.Add(c, GetType(Boolean))
        Next
        Return t
    End Function

    Private Shared Sub AddCat(t As DataTable, ent As Integer, cat As Integer, name As String, code As String, ver As String, status As String, Optional endDate As String = "", Optional disable As String = "0")
        ' The values follow the column order of CatalogTable, with ORIGIN_CAT_ID set equal to
        ' CAT_ID and PROGRESS and downloadspeed left empty. For example, AddCat(dt, 1, 11,
        ' "Chairs", "CHR", "2024", "Installed") gives {False, 11, 1, "Chairs", 11, "2024", "CHR",
        ' "ACM", "Acme", "2020-01-01", "", "0", "", "Installed", ""}.
        t.Rows.Add(False, cat, ent, name, cat, ver, code, Enterprises(ent)(1), Enterprises(ent)(0), "2020-01-01", endDate, disable, "", status, "")
    End Sub

    Private Shared Sub AddEnt(t As DataTable, ent As Integer, Optional symbols As Boolean = False)
        ' The order is HasSymbols, HasFiles, HasLayers, HasSwatches, HasMaterials. HasFiles is
        ' always True and HasSwatches always False; the other three follow symbols.
        t.Rows.Add(ent, Enterprises(ent)(0), Enterprises(ent)(1), symbols, True, symbols, False, symbols)
    End Sub

    ''' <summary>
    ''' The tables of PushData (ids are numbers). Acme has three catalogs and its data installed and
    ''' a new one (Desks) to get; Birch has one to get; Zenith only an expired legacy catalog; more
    ''' enterprises (Corp, Dorp, ...) have one to get each. Without online, ENT_REMOTE is empty.
    ''' </summary>
    Private Shared Function ServiceData(Optional online As Boolean = True, Optional moreEnterprises As Integer = 0) As DataSet
        Dim data As New DataSet("DATA")
        For Each n In {"CAT_LOCAL", "CAT_REMOTE", "DATA_LOCAL", "DATA_REMOTE", "DATA_UPDATES", "CAT_UPDATES", "STATUS", "MAIN"}
            data.Tables.Add(CatalogTable(n))
        Next
        data.Tables.Add(EnterpriseTable("ENT_LOCAL"))
        data.Tables.Add(EnterpriseTable("ENT_REMOTE"))
        Dim t = data.Tables
        ' Acme's three installed catalogs go into the local, remote and MAIN tables alike. Chairs
        ' appears twice with versions 2024 and 2025, which is what splits the installed grid into
        ' two version nodes.
        For Each dt In {t("CAT_LOCAL"), t("CAT_REMOTE"), t("MAIN")}
            AddCat(dt, 1, 11, "Chairs", "CHR", "2024", "Installed")
            AddCat(dt, 1, 13, "Chairs", "CHR", "2025", "Installed")
            AddCat(dt, 1, 14, "Lamps", "LMP", "2025", "Installed")
        Next
        ' These rows are remote only. Zenith's Sofas ends on 2020-12-31 with DISABLE "4", which
        ' makes it the expired legacy catalog.
        For Each dt In {t("CAT_REMOTE"), t("MAIN")}
            AddCat(dt, 1, 12, "Desks", "DSK", "2025", "New")
            AddCat(dt, 2, 21, "Tables", "TBL", "2025", "Not Installed")
            AddCat(dt, 3, 31, "Sofas", "SOF", "2019", "Not Installed", "2020-12-31", "4")
        Next
        ' Data rows use CAT_ID 0 and an empty code.
        AddCat(t("DATA_LOCAL"), 1, 0, "Acme Data", "", "2025", "Installed")
        AddEnt(t("ENT_LOCAL"), 1, True)
        If online Then
            AddEnt(t("ENT_REMOTE"), 1, True)
            AddEnt(t("ENT_REMOTE"), 2)
            For i = 1 To moreEnterprises
                ' For i = 1 to 8 this gives Corp, Dorp, … Jorp, with enterprise ids 101 to 108 and
                ' catalog ids 1001 to 1008.
                Dim name = ChrW(AscW("C"c) + i - 1) & "orp"
                Enterprises(100 + i) = {name, name.ToUpper()}
                AddEnt(t("ENT_REMOTE"), 100 + i)
                AddCat(t("CAT_REMOTE"), 100 + i, 1000 + i, "Cat " & i, "C" & i, "2025", "Not Installed")
            Next
            ' Zenith is added after the extra enterprises, so the rows of ENT_REMOTE are not in
            ' name order.
            AddEnt(t("ENT_REMOTE"), 3)
        End If
        Return data
    End Function

    ''' <summary>A STATUS table as the service pushes it: the queued rows of the given catalogs.</summary>
    Private Shared Function StatusData(ParamArray cats As Integer()) As DataSet
        ' The rows come from a fresh ServiceData and are copied in MAIN's row order (11, 13, 14,
        ' 12, 21, 31), not in the order of the arguments. StatusData(21, 12) therefore queues 12
        ' before 21.
        Dim all = ServiceData().Tables("MAIN")
        Dim data As New DataSet("DATA")
        Dim status = CatalogTable("STATUS")
        data.Tables.Add(status)
        For Each r As DataRow In all.Rows
            If cats.Contains(CInt(r("CAT_ID"))) Then status.ImportRow(r)
        Next
        Return data
    End Function

    Private Sub PushData(data As DataSet)
        ' The data set travels as its XML and schema strings, the form the callback receives them
        ' in.
        cb.PushData(data.GetXml(), data.GetXmlSchema())
    End Sub

    Private Sub PushStatus(data As DataSet)
        cb.PushStatus(data.GetXml(), data.GetXmlSchema())
    End Sub
#End Region

#Region "Helpers"
    Private Function TileOf(ent As Integer) As Tile
        ' The tile's Name is the enterprise id as text. First throws when no tile carries that id.
        Return frm.tcBasic.Groups.SelectMany(Function(g) g.Tiles).First(Function(x) x.Name = ent.ToString())
    End Function

    Private Function Queue() As List(Of String)
        ' Deleted rows are skipped because reading a field of a deleted DataRow throws. Each entry
        ' is "CAT_ID:status", for example "21:Not Installed".
        Return Globals.ds.status.Rows.Cast(Of DataRow)().Where(Function(r) r.RowState <> DataRowState.Deleted).
            Select(Function(r) $"{r("CAT_ID")}:{r("status")}").ToList()
    End Function

    ''' <summary>Calls a member the user reaches with the mouse (Friend or Protected on the control).</summary>
    Private Shared Sub Perform(target As Object, method As String, ParamArray args As Object())
        ' GetMethod is given only a name, so the member must not be overloaded on the target's
        ' type; otherwise it throws an ambiguous-match error.
        target.GetType().GetMethod(method, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).Invoke(target, args)
    End Sub

    Private Shared Sub Paint()
        ' The condition is never true, so this simply pumps messages for 0.3 s, letting pending
        ' layout and paint run before tiles are located by position or scroll.
        DialogWatcher.WaitFor(Function() False, 0.3)
    End Sub
#End Region

    <Test>
    Public Sub PushData_BuildsTilesAndGridsFromTheServiceTables()
        Using w As New DialogWatcher()
            PushData(ServiceData())
            Paint()
            Assert.That(w.Seen, [Is].Empty)
        End Using
        ' There is one group per initial letter of the enterprises pushed: Acme, Birch and Zenith.
        Assert.That(frm.tcBasic.Groups.Select(Function(g) g.Text), [Is].EqualTo({"A", "B", "Z"}))
        Dim acme = TileOf(1)
        ' Acme has three installed catalogs (11, 13, 14) and one installed data row. Text3 is "0"
        ' while nothing of Acme is queued.
        Assert.That({acme.Text, acme.Text1, acme.Text2, acme.Text3}, [Is].EqualTo({"Acme (ACM)", "Catalogs Installed: 3 ", "Data Installed: 1 ", "0"}))
        Assert.That(acme.Template.Name, [Is].EqualTo("Installed"))
        Assert.That(TileOf(2).Template.Name, [Is].EqualTo("Default"))
        ' Installed grid: Acme, split into its versions 2024 and 2025.
        Dim nodes = frm.fgAdvanced.Rows.Where(Function(r) r.IsNode).Select(Function(r) $"{r.Node.Level}:{r.Node.Data}").ToList()
        Assert.That(nodes, [Is].EqualTo({"0:1", "1:2024", "1:2025"}))
        ' Row 0 of each grid is the header, so the data rows are Count - 1, here just the Acme
        ' Data row.
        Assert.That(frm.fgData.Rows.Count - 1, [Is].EqualTo(1))
        Assert.That(frm.fgData.Cols("CAT_NAME")(1), [Is].EqualTo("Acme Data"))
        ' Legacy grid holds the remote catalogs: enterprise nodes 1, 2, 3.
        Assert.That(frm.fgLegacy.Nodes.Select(Function(n) n.Data.ToString()), [Is].EqualTo({"1", "2", "3"}))
        Assert.That(Globals.isOfflineMode, [Is].False)
        Assert.That(frm.tcBasic.Enabled AndAlso frm.btnStart2.Enabled)
    End Sub

    <Test>
    Public Sub PushData_WithoutRemoteEnterprises_WorksOffline()
        Using w As New DialogWatcher()
            ' Without remote enterprises only ENT_LOCAL's Acme remains, so there is one tile, and
            ' the window reports offline mode in a box and in its title.
            PushData(ServiceData(online:=False))
            Assert.That(w.Seen, [Is].EqualTo({"Notify: Working in Offline Mode"}))
        End Using
        Assert.That(Globals.isOfflineMode)
        Assert.That(frm.Text, Does.EndWith(" - Offline Mode"))
        Assert.That(frm.tcBasic.Groups.SelectMany(Function(g) g.Tiles).Select(Function(x) x.Text), [Is].EqualTo({"Acme (ACM)"}))
        Assert.That(frm.btnStart2.Enabled, [Is].False)
    End Sub

    <Test>
    Public Sub PushData_Unreadable_ReportsItKeepsTheTilesAndUnlocks()
        Using w As New DialogWatcher()
            PushData(ServiceData())
            ' The window is locked first so the test can show that the failed push releases the
            ' lock.
            cb.isBusy(True)
            ' The XML is cut off after two open tags, so reading it fails.
            cb.PushData("<DATA><MAIN>", ServiceData().GetXmlSchema())
            Assert.That(w.Seen, Has.Count.EqualTo(1))
            Assert.That(w.Seen(0), Does.StartWith("Error: Error reading dataset from service."))
        End Using
        ' The three letter groups from the good push are still there.
        Assert.That(frm.tcBasic.Groups.Count, [Is].EqualTo(3))
        Assert.That(frm.tcBasic.Enabled)
    End Sub

    <Test>
    Public Sub PushStatus_FillsTheUpdateQueue()
        Using w As New DialogWatcher()
            PushData(ServiceData())
            PushStatus(StatusData(12, 21))
            Assert.That(w.Seen, [Is].Empty)
        End Using
        ' The queue follows StatusData's MAIN order: Desks (12) first, then Tables (21).
        Assert.That(Queue(), [Is].EqualTo({"12:New", "21:Not Installed"}))
        Assert.That(frm.fgStatus.Rows.Count - 1, [Is].EqualTo(2))
        ' Row 2 is the second data row, Tables.
        Assert.That(frm.fgStatus.Cols("CAT_NAME")(2), [Is].EqualTo("Tables"))
        Assert.That({frm.fgStatus.Cols(1).Caption, frm.fgStatus.Cols("CAT_ID").Visible}, [Is].EqualTo({"Status", False}))
        ' Clear Queue drops the pushed rows, which the window has not accepted yet.
        frm.ClearAllToolStripMenuItem.PerformClick()
        Assert.That(Queue(), [Is].Empty)
    End Sub

    <Test>
    Public Sub Tiles_CheckQueuesTheEnterprise_UncheckDropsIt_ClickOnInstalledAsksToRemove()
        ' The single queued answer, No, goes to the delete question that clicking Acme's installed
        ' tile raises. Later boxes would get OK or Yes.
        Using w As New DialogWatcher(answers:={DialogResult.No})
            PushData(ServiceData())
            Paint()
            ' The first tile of the first group (Acme, installed) sits at the top left.
            Perform(frm.tcBasic, "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, 30, 60, 0))
            Assert.That(w.Seen, Has.Count.EqualTo(1))
            Assert.That(w.Seen(0), Does.Contain("Are you sure you want to delete Acme"))
            Assert.That(TileOf(1).Checked, [Is].False)
            TileOf(2).Checked = True
            ' Birch has one catalog to get, so checking its tile queues exactly 21.
            Assert.That(Queue(), [Is].EqualTo({"21:Not Installed"}))
            Assert.That({TileOf(2).IntValue2, TileOf(2).IntValue5}, [Is].EqualTo({1, 1}))
            ' In these tests Text3 follows the number of the enterprise's catalogs in the queue: 1
            ' here, back to 0 for Acme in UpdateQueue_RemoveSelected….
            Assert.That(TileOf(2).Text3, [Is].EqualTo("1"))
            TileOf(2).Checked = False
            Assert.That(Queue(), [Is].Empty)
            Assert.That(TileOf(2).IntValue5, [Is].EqualTo(0))
            ' Checking and unchecking Birch raised no further box; the only one is the delete
            ' question.
            Assert.That(w.Seen, Has.Count.EqualTo(1))
        End Using
    End Sub

    <Test>
    Public Sub Tiles_OnlyExpiredCatalogs_OfferTheLegacyCatalog_LegacyChecksQueueAndDrop()
        ' The answers go out in turn: OK to Delta's "nothing to install" box, then Yes to Zenith's
        ' expired-catalog question, which is what queues 31.
        Using w As New DialogWatcher(answers:={DialogResult.OK, DialogResult.Yes})
            ' Delta has its data installed and only a data update (CAT_ID 0) to get, and no catalog to offer.
            Dim data = ServiceData()
            ' This adds to the shared Enterprises table as well as to this data set.
            Enterprises(4) = {"Delta", "DEL"}
            AddEnt(data.Tables("ENT_REMOTE"), 4)
            AddCat(data.Tables("DATA_LOCAL"), 4, 0, "Delta Data", "", "2024", "Installed")
            AddCat(data.Tables("MAIN"), 4, 0, "Delta Data", "", "2025", "Update Required")
            PushData(data)
            TileOf(4).Checked = True
            ' Checking the tile of an enterprise with nothing to offer leaves it unchecked and the
            ' queue empty.
            Assert.That({TileOf(4).Checked, Queue().Any()}, [Is].EqualTo({False, False}), "nothing to install: nothing queued")
            TileOf(3).Checked = True
            Assert.That(w.Seen, Has.Count.EqualTo(2))
            Assert.That(w.Seen(0), Does.Contain("No Catalogs/Data available to install for Delta"))
            Assert.That(w.Seen(1), Does.Contain("Catalogs are EXPIRED for Zenith"))
        End Using
        Assert.That(Queue(), [Is].EqualTo({"31:Not Installed"}))
        ' The queued legacy row keeps the DISABLE value "4" that it had in MAIN.
        Assert.That(Globals.ds.status.Rows(0)("DISABLE"), [Is].EqualTo("4"))
        Dim col = frm.fgLegacy.Cols("CAT_NAME").Index
        ' The test takes the last enterprise node of the legacy grid as Zenith and its last child
        ' as the version node.
        Dim zenith = frm.fgLegacy.Nodes.Last()
        Assert.That(frm.fgLegacy.GetCellCheck(zenith.LastChild.Row.Index, col), [Is].EqualTo(CheckEnum.Checked))
        ' Unchecking the version node in the legacy grid drops its catalogs again.
        Dim version = zenith.LastChild.Row.Index
        ' StartEditing then FinishEditing on the checkbox cell toggles its check, as a click
        ' would. Each pair flips it, so the first pair drops 31 and the second queues it again.
        Assert.That(frm.fgLegacy.StartEditing(version, col) AndAlso frm.fgLegacy.FinishEditing())
        Assert.That(Queue(), [Is].Empty)
        Assert.That(frm.fgLegacy.StartEditing(version, col) AndAlso frm.fgLegacy.FinishEditing())
        Assert.That(Queue(), [Is].EqualTo({"31:Not Installed"}))
        ' Clear Queue takes the legacy checks off too.
        frm.ClearAllToolStripMenuItem.PerformClick()
        Assert.That(Queue(), [Is].Empty)
        Assert.That(frm.fgLegacy.GetCellCheck(version, col), [Is].EqualTo(CheckEnum.Unchecked))
    End Sub

    <Test>
    Public Sub UpdateQueue_RemoveSelectedFixesTheTile_ClearQueueEmptiesIt()
        Using w As New DialogWatcher()
            ' The service has Acme's new Desks queued.
            Dim data = ServiceData()
            ' Desks (12) is already queued when the data arrives, so Acme's tile starts checked
            ' with Text3 "1".
            data.Tables("STATUS").ImportRow(data.Tables("MAIN").Select("CAT_ID=12")(0))
            ' Chairs 2023 (id 10) exists only in CAT_REMOTE, so it appears among the legacy rows
            ' but not among the installed ones.
            AddCat(data.Tables("CAT_REMOTE"), 1, 10, "Chairs", "CHR", "2023", "Not Installed")
            PushData(data)
            Assert.That({TileOf(1).Checked, TileOf(1).Text3 = "1"}, [Is].EqualTo({True, True}))
            TileOf(2).Checked = True
            Assert.That(Queue(), [Is].EqualTo({"12:New", "21:Not Installed"}))
            ' Row 1 is the first data row under the header, here Desks (12).
            frm.fgStatus.Select(1, 1)
            frm.RemoveToolStripMenuItem.PerformClick()
            Assert.That(Queue(), [Is].EqualTo({"21:Not Installed"}))
            ' Removing Acme's only queued row unchecks its tile and sets Text3 back to "0".
            Assert.That({TileOf(1).Checked, TileOf(1).Text3 = "0"}, [Is].EqualTo({False, True}))
            frm.ClearAllToolStripMenuItem.PerformClick()
            Assert.That(Queue(), [Is].Empty)
            ' Only the header row is left.
            Assert.That(frm.fgStatus.Rows.Count, [Is].EqualTo(1))
            Assert.That(TileOf(2).Checked, [Is].False)
            ' Grouped by installed, Acme's legacy Chairs 2023 (its tile sits in Installed) is removed too.
            Perform(frm.ribGroupByInstalled, "PerformClick")
            ' With the tiles grouped by installed, the test expects the first child of the first
            ' legacy node to be Acme's Chairs 2023.
            Dim acme2023 = frm.fgLegacy.Nodes.First().Nodes.First().Row.Index
            Assert.That(frm.fgLegacy.StartEditing(acme2023, frm.fgLegacy.Cols("CAT_NAME").Index) AndAlso frm.fgLegacy.FinishEditing())
            Assert.That(Queue(), [Is].EqualTo({"10:Not Installed"}))
            frm.fgStatus.Select(1, 1)
            frm.RemoveToolStripMenuItem.PerformClick()
            Assert.That(Queue(), [Is].Empty)
            Assert.That(w.Seen, [Is].Empty)
        End Using
    End Sub

    <Test>
    Public Sub Progress_CallbacksMoveTheRowTheBarAndTheTexts()
        ' PushStatus puts 12 before 21, so row 21 is looked up by its id rather than by position.
        Using w As New DialogWatcher()
            PushData(ServiceData())
            PushStatus(StatusData(21, 12))
            cb.PreparingDownloads()
            Assert.That(frm.lblStatus.Text, [Is].EqualTo("Preparing Downloads"))
            Assert.That(frmMain.loadingStatus.Text, [Is].EqualTo("Preparing Downloads"))
            Assert.That(frm.tcBasic.Enabled, [Is].False)
            ' What StartDownload shows before it asks the service.
            frm.lblStatus.Visible = True
            frm.SmoothProgressBar1.Visible = True
            cb.DownloadProgress("2", "21", 45, "tables.zip", "120 kbps")
            Dim row = Globals.ds.status.Select("CAT_ID='21'")(0)
            ' PROGRESS is a string column, so the 45 is stored as "45". The texts use the
            ' catalog's name, Tables.
            Assert.That({row("status"), row("PROGRESS"), row("downloadspeed")}, [Is].EqualTo({"Downloading", "45", "120 kbps"}))
            Assert.That(frm.SmoothProgressBar1.Value, [Is].EqualTo(45))
            Assert.That(frmMain.loadingStatus.Text, [Is].EqualTo("Downloading Tables (45%) - 120 kbps"))
            Assert.That(frm.lblStatus.Text, [Is].EqualTo("Downloading... 45%"))
            cb.ExtractingProgress("2", "21", 50, "tables.zip")
            Assert.That({row("status"), row("PROGRESS")}, [Is].EqualTo({"Extracting", "50"}))
            Assert.That(frm.lblStatus.Text, [Is].EqualTo("Extracting: tables.zip (50%)"))
            cb.ImportProgress("2", "21", 10, "tables.zip")
            Assert.That(row("status"), [Is].EqualTo("Importing"))
            Assert.That(frmMain.loadingStatus.Text, [Is].EqualTo("Importing Tables"))
            cb.TotalProgress(1, 2, "tables.zip", "2", "21", "Imported")
            Assert.That(frm.lblStatus.Text, [Is].EqualTo("Imported: Tables (1/2)"))
            ' One of two items done gives the bar 1 * 100 / 2 = 50.
            Assert.That(frm.SmoothProgressBar1.Value, [Is].EqualTo(50))
            Assert.That(frmMain.loadingStatus.Text, [Is].EqualTo("Overall Progress: 50% (1/2)"))
            cb.ImportsComplete(2)
            Assert.That(frm.lblStatus.Text, [Is].EqualTo("Imports Completed (2 Imports)"))
            cb.DownloadsComplete(2, 1)
            Assert.That(frm.lblStatus.Text, [Is].EqualTo("Downloads Completed (1 Errors)"))
            ' Once the downloads complete, both the label and the bar are hidden again.
            Assert.That(frm.SmoothProgressBar1.Visible OrElse frm.lblStatus.Visible, [Is].False)
            Assert.That(frm.btnStart2.Enabled AndAlso frm.btnStart2.Text <> " Cancel")
            Assert.That(frm.tcBasic.Enabled)
            Assert.That(w.Seen, [Is].Empty)
        End Using
    End Sub

    <Test>
    Public Sub Login_CompleteFillsTheProfile_ErroredAndStatusShowTheForm_LogoutLocksAgain()
        Using w As New DialogWatcher()
            ' Logged out but with data pushed, so the login flow starts from a filled window.
            Globals.isLoggedIn = False
            PushData(ServiceData())
            frm.Login()
            Assert.That(frm.tcBasic.Enabled, [Is].False)
            ' The fields are separated by "|". Per the asserts, the second field is the ribbon
            ' text, the second and third form the full name, the fourth is shown as the e-mail,
            ' the fifth is empty and the last is the notifications JSON.
            cb.LoginComplete("7|Jane|Doe|Warehouse||[{""id"":1}]")
            Assert.That(Globals.isLoggedIn)
            Assert.That(frm.frmLogin.IsDisposed AndAlso Not frm.IsDisposed)
            Assert.That({frm.ribLogin.Visible, frm.ribLogout.Visible}, [Is].EqualTo({False, True}))
            Assert.That({frm.ribPMAccess.Text, frm.ribPMAccess.FullName, frm.ribPMAccess.Email}, [Is].EqualTo({"Jane", "Jane Doe", "Warehouse"}))
            Assert.That(frm.ribNotifications.Notifications, [Is].EqualTo("[{""id"":1}]"))
            Assert.That(frm.tcBasic.Enabled)

            cb.Logout()
            Assert.That({frm.ribLogin.Visible, frm.ribLogout.Visible}, [Is].EqualTo({True, False}))
            Assert.That(frm.frmLogin.Visible)
            cb.InfoMessage("Catalogs refreshed")
            ' InfoMessage releases the lock while logged in (see Messages_…), but not after
            ' Logout.
            Assert.That(frm.tcBasic.Enabled, [Is].False, "logged out: the window stays locked")

            cb.LoginErrored("Wrong password")
            Assert.That(Globals.isLoggedIn, [Is].False)
            Assert.That(frm.frmLogin.Visible)
            ' Both the error and the status messages are shown as label text on the login form,
            ' not in a box.
            Assert.That(frm.frmLogin.Controls.OfType(Of Label)().Any(Function(l) l.Text = "Wrong password"))
            cb.LoginStatus("Checking licence")
            Assert.That(frm.frmLogin.Controls.OfType(Of Label)().Any(Function(l) l.Text = "Checking licence"))
            ' The only box in the whole sequence is the info message.
            Assert.That(w.Seen, [Is].EqualTo({"Information: Catalogs refreshed"}))
        End Using
    End Sub

    <Test>
    Public Sub Login_UnauthorizedUser_SeesTheExpiredFormThenTheLogin()
        Dim expired As Boolean = False
        ' DialogWatcher calls this for every modal form that is not a message box. It records and
        ' closes only the expired form; its return value is not used by the watcher.
        Using w As New DialogWatcher(Function(f)
                                         If TypeOf f IsNot frmExpired Then Return False
                                         expired = True
                                         f.Close()
                                         Return True
                                     End Function)
            ' No data is pushed first, so this exercises only the login path.
            cb.LoginErrored("Error: This software is unauthorized for this user.")
            Assert.That(expired)
            Assert.That(frm.frmLogin.Visible)
            Assert.That(Globals.isLoggedIn, [Is].False)
        End Using
    End Sub

    <Test>
    Public Sub Messages_ErrorInfoBusyDeleteAndIsBusy()
        Using w As New DialogWatcher()
            PushData(ServiceData())
            cb.isBusy(True)
            Assert.That(frm.tcBasic.Enabled, [Is].False)
            Assert.That(frm.btnStart2.Text, [Is].EqualTo(" Cancel"))
            cb.BusyMessage("Estimated Download Size: 1.2 GB")
            Assert.That(frmMain.loadingStatus.Text, [Is].EqualTo("Estimated Download Size: 1.2 GB"))
            ' The download-size label takes the part after "Estimated Download Size: ".
            Assert.That(frm.lblDownloadSize.Text, [Is].EqualTo("Total Size: 1.2 GB"))
            cb.DeleteComplete()
            Assert.That(frmMain.loadingStatus.Text, [Is].EqualTo("Delete Complete"))
            ' An error from the service shows a box and unlocks the window; InfoMessage below does
            ' the same.
            cb.ErrorMessage("Disk full")
            Assert.That(frm.tcBasic.Enabled)
            cb.isBusy(True)
            cb.InfoMessage("Catalogs refreshed")
            Assert.That(frm.tcBasic.Enabled)
            ' isBusy(False) unlocks the window and puts back the start button's caption.
            cb.isBusy(True)
            cb.isBusy(False)
            Assert.That(frm.tcBasic.Enabled)
            Assert.That(frm.btnStart2.Text, [Is].EqualTo(" Update Now"))
            ' Each entry is the box caption, ": ", then its text.
            Assert.That(w.Seen, [Is].EqualTo({"Error in Warehouse Service: Disk full", "Information: Catalogs refreshed"}))
        End Using
    End Sub

    <Test>
    Public Sub TotalComplete_UnlocksAndLoadsRecentlyAdded()
        Dim recent = Path.Combine(Configura.Lib.PMPointer.GetDataPath(), "RecentlyUpdated.xml")
        Directory.CreateDirectory(Path.GetDirectoryName(recent))
        ' The file is written before the push and holds two catalogs under Acme.
        File.WriteAllText(recent, "<Recent><Enterprise name=""Acme"" code=""ACM""><Catalog name=""Desks"" date=""2026-12-01""/><Catalog name=""Lamps"" date=""2026-12-02""/></Enterprise></Recent>")
        Try
            Using w As New DialogWatcher()
                PushData(ServiceData())
                cb.isBusy(True)
                cb.TotalComplete()
                Assert.That(w.Seen, [Is].Empty)
            End Using
            Assert.That(frm.tcBasic.Enabled)
            Assert.That(frm.fgRecentlyAdded.Rows.Count - 1, [Is].EqualTo(2))
            ' Row 2 is the second catalog, Lamps.
            Assert.That(frm.fgRecentlyAdded.Cols(1)(2), [Is].EqualTo("Lamps"))
            Dim pane = frm.c1Ribbon1.ApplicationMenu.RightPaneItems
            Assert.That(DirectCast(pane(1), C1.Win.Ribbon.RibbonListItem).Items(0).Text, [Is].EqualTo("Acme"))
            ' Another program keeps the file open (released after 30 s): the window waits a while, not until then.
            File.WriteAllText(recent, "<Recent><Enterprise name=""Acme"" code=""ACM""><Catalog name=""Desks"" date=""2026-12-03""/></Enterprise></Recent>")
            ' The held stream lets others read the file but not write to it, and the one-shot
            ' timer releases it after 30 s. The Using disposes the timer first and then the
            ' stream, so when the block ends sooner, the timer never fires.
            Using w As New DialogWatcher(), held As New FileStream(recent, FileMode.Open, FileAccess.Read, FileShare.Read),
                  release As New Threading.Timer(Sub(x) held.Dispose(), Nothing, 30000, -1)
                Dim watch = Stopwatch.StartNew()
                cb.TotalComplete()
                ' TotalComplete must return well before the holder lets go, and yet still load the
                ' rewritten file's single catalog.
                Assert.That(watch.Elapsed.TotalSeconds, [Is].LessThan(20))
                Assert.That(w.Seen, [Is].Empty)
            End Using
            Assert.That(frm.fgRecentlyAdded.Rows.Count - 1, [Is].EqualTo(1))
        Finally
            ' Deleted even when an assert fails, so no later test finds the file.
            File.Delete(recent)
        End Try
    End Sub

    <Test>
    Public Sub UpdateRequired_WithoutTheInstaller_SaysSoAndStays()
        ' Answers OK itself: the shared watcher cannot see an OK button on Mono's message box.
        Dim seen As New List(Of String)
        Using t As New Timer With {.Interval = 40}
            AddHandler t.Tick, Sub()
                                   For Each f In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.GetType().Name = "MessageBoxForm").ToList()
                                       ' Only the text is recorded, without the caption that
                                       ' DialogWatcher adds.
                                       seen.Add(CStr(f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)))
                                       f.DialogResult = DialogResult.OK
                                       f.Close()
                                   Next
                               End Sub
            t.Start()
            ' The installer path does not exist, so a second box reports the missing file. The
            ' window must stay open afterwards.
            cb.UpdateRequired("The CI Library Warehouse must be updated.", "/nonexistent/WarehouseSetup.exe")
        End Using
        Assert.That(seen, [Is].EqualTo({"The CI Library Warehouse must be updated.",
            "File Missing: /nonexistent/WarehouseSetup.exe. Cannot update the CI Library Warehouse. Verify you are on the correct computer."}))
        Assert.That(frm.IsDisposed, [Is].False)
    End Sub

    <Test>
    Public Sub Grouping_TilesByInstalledOrAlphabet_InstalledGridByVersionOrCatalog()
        Using w As New DialogWatcher()
            ' Acme's Chairs 2026 comes after Lamps: the rows are not in catalog order.
            Dim data = ServiceData()
            ' Chairs 2026 (id 15) is local only and is added after Lamps, so sorting by version
            ' cannot simply follow row order.
            AddCat(data.Tables("CAT_LOCAL"), 1, 15, "Chairs", "CHR", "2026", "Installed")
            PushData(data)
            Perform(frm.ribGroupByInstalled, "PerformClick")
            ' Acme moves into Installed and leaves group A empty. Birch and Zenith stay under
            ' their letters.
            Assert.That(frm.tcBasic.Groups.Select(Function(g) g.Text & ":" & String.Join(",", g.Tiles.Select(Function(x) x.Name))), [Is].EqualTo({"Installed:1", "A:", "B:2", "Z:3"}))
            Assert.That(settings.group_installed)
            Perform(frm.ribGroupByAlpha, "PerformClick")
            Assert.That(frm.tcBasic.Groups.Select(Function(g) g.Text), [Is].EqualTo({"A", "B", "Z"}))
            Assert.That(settings.group_installed, [Is].False)

            ' This is a lambda, so each call re-reads the grid after the latest regrouping.
            Dim levelOne = Function() frm.fgAdvanced.Rows.Where(Function(r) r.IsNode AndAlso r.Node.Level = 1).Select(Function(r) r.Node.Data.ToString()).ToList()
            Perform(frm.ribGroupByCat_Installed, "PerformClick")
            Assert.That(levelOne(), [Is].EqualTo({"CHR", "LMP"}))
            Assert.That(settings.group_data_bycat)
            ' Grouping the installed grid also switches to its tab.
            Assert.That(frm.C1DockingTab1.SelectedTab, [Is].SameAs(frm.tabAdvanced))
            Perform(frm.ribGroupByVer_Installed, "PerformClick")
            ' The version nodes come out sorted (2024, 2025, 2026) even though the 2026 row was
            ' added last.
            Assert.That(levelOne(), [Is].EqualTo({"2024", "2025", "2026"}))
            Assert.That(settings.group_data_bycat, [Is].False)
            Assert.That(w.Seen, [Is].Empty)
        End Using
    End Sub

    <Test>
    Public Sub AlphabetLinks_ScrollTheTilesAndTheInstalledGridToTheLetter()
        Using w As New DialogWatcher()
            ' Eight extra enterprises (Corp … Jorp) make the tile area taller than the window, so
            ' clicking a letter has something to scroll.
            PushData(ServiceData(moreEnterprises:=8))
            Assert.That(w.Seen, [Is].Empty)
            Paint()
            Dim link = Function(letter As String) DirectCast(frm.C1SplitterPanel1.Controls("Letter_" & letter), LinkLabel)
            ' A letter's link is enabled when some enterprise name starts with it. J is the last
            ' extra (Jorp), no name starts with Y, and Z is Zenith.
            Assert.That({link("A").Enabled, link("J").Enabled, link("Y").Enabled, link("Z").Enabled}, [Is].EqualTo({True, True, False, True}))
            Perform(link("Z"), "OnClick", EventArgs.Empty)
            Paint()
            ' WinForms reports a scrolled-down position as a negative AutoScrollPosition.Y.
            Assert.That(frm.tcBasic.AutoScrollPosition.Y, [Is].LessThan(0))
            frm.C1DockingTab1.SelectedTab = frm.tabAdvanced
            Perform(link("A"), "OnClick", EventArgs.Empty)
            ' The letter A selects Acme's enterprise node, whose data is its id 1.
            Assert.That(frm.fgAdvanced.Rows(frm.fgAdvanced.RowSel).Node.Data.ToString(), [Is].EqualTo("1"))
            Assert.That(w.Seen, [Is].Empty)
        End Using
    End Sub
End Class
