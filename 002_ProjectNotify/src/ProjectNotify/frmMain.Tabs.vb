' Handles the main form's ribbon, menu and tab events: clearing every selection, switching panels
' and buttons for each tab, regrouping the installed-data grid by catalog or by version, painting
' panel gradients, and filling the recently-added list from an XML file under the data path. The
' grouping choice is kept in My.Settings.group_data_bycat, which the tab switch, the context menu
' and the remove button text all read, so the two grouping routines save it before those readers
' run. Selecting the recently-added tab calls LoadRecentlyAdded, which reads its file through
' GetXmlDocumentFromFile after polling IsFileInUse. GetServerVersion asks the service client for
' its settings and warns when the reported version is below a fixed minimum.
Imports Configura.Lib.PMPointer
Imports C1.Win.C1FlexGrid
Imports C1.Win.Ribbon
Imports System.Data.SqlClient
Imports System.ServiceModel
Imports System.IO
Imports System.Xml
Imports System.Threading
Imports ProjectNotify.ServiceReference1
Imports System.ComponentModel

Namespace ProjectNotify
Partial Public Class frmMain
    Inherits C1.Win.Ribbon.C1RibbonForm

    ''' <summary>
    ''' Unchecks all tiles, unchecks checked catalog nodes in the legacy grid and deletes their
    ''' status rows, then empties the status table. Redraw of tcBasic and fgStatus is held off by
    ''' BeginUpdate while rows are deleted, and each is paired with an EndUpdate at the end.
    ''' </summary>
    Private Sub ClearAllToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ClearAllToolStripMenuItem.Click
        Me.Cursor = Cursors.WaitCursor
        Me.tcBasic.BeginUpdate()
        Me.tcBasic.UncheckAllTiles()
        Me.fgStatus.BeginUpdate()

        With fgLegacy
            Dim r As Row
            For Each r In .Rows
                Dim C As Integer = fgLegacy.Cols("CAT_NAME").Index
                Dim Check As CheckEnum = .GetCellCheck(r.Index, C)
                ' TSChecked counts as checked too, so nodes shown in the tree-checked state are
                ' cleared as well as plainly checked ones.
                If Check = CheckEnum.Checked Or Check = CheckEnum.TSChecked Then
                    If r.IsNode Then
                        ' Top-level group rows are skipped; a checked node at a deeper level is
                        ' cleared together with every row under it.
                        If r.Node.Level = 0 Then
                            Continue For
                        End If
                        ' GetCellRange spans the node row and all its descendants, from r1 to r2;
                        ' for example, a node on row 5 with three child rows covers rows 5 to 8,
                        ' and each of those rows is unchecked.
                        With r.Node.GetCellRange
                            For rr As Integer = .r1 To .r2
                                fgLegacy.SetCellCheck(rr, C, CheckEnum.Unchecked)
                                If fgLegacy.Rows(rr).DataSource IsNot Nothing Then
                                    Dim catID As String = CType(fgLegacy.Rows(rr).DataSource, System.Data.DataRowView).Row("CAT_ID").ToString
                                    ' Select returns an array, so deleting its rows does not
                                    ' disturb the loop over it.
                                    Dim drArr() As System.Data.DataRow = ds.status.Select(String.Format("CAT_ID={0}", catID))
                                    For dd As Integer = 0 To drArr.Length - 1
                                        drArr(dd).Delete()
                                    Next
                                End If
                            Next
                        End With
                    End If
                End If
            Next
        End With

        ' Status rows not tied to any checked node are deleted too, so the table ends empty
        ' whatever the legacy grid held.
        If ds.status.Rows.Count <> 0 Then
            ' Select() takes a copy: deleting a row that was added and not yet accepted removes it
            ' from Rows at once.
            For Each r As System.Data.DataRow In ds.status.Select()
                r.Delete()
            Next
        End If
        ' AcceptChanges drops the rows marked Deleted, so the table holds no pending deletions
        ' afterwards.
        ds.status.AcceptChanges()

        ' Updates are ended in the reverse order they were begun.
        Me.fgStatus.EndUpdate()
        Me.tcBasic.EndUpdate()
        Me.Cursor = Cursors.Default

    End Sub
    Private Sub ribAbout_Click(sender As Object, e As EventArgs) Handles ribAbout.Click

        Dim f As New frmAbout
        ' The About dialog shows the running assembly's version.
        f.Label2.Text = "Version: " & My.Application.Info.Version.ToString
        f.ShowDialog()

    End Sub

    Private Sub ribContact_Click(sender As Object, e As EventArgs) Handles ribContact.Click
        Process.Start("https://support.example/notify")
    End Sub

    Private Sub RibbonButton5_Click(sender As Object, e As EventArgs) Handles ribLicense.Click
        Dim frm As New frmLicenseAgreement

        frm.Button1.Enabled = False
        frm.ControlBox = True

        frm.StartPosition = FormStartPosition.CenterParent

        ' The agreement is shown modally, centered over this form; on Cancel it is closed
        ' explicitly.
        If frm.ShowDialog = Windows.Forms.DialogResult.Cancel Then
            frm.Close()
        End If
    End Sub

    Private Sub helpConfigButton1_Click(sender As Object, e As EventArgs)
        Process.Start("https://www.youtube.com/user/examplechannel")
    End Sub

    Private Sub ribHelp21_Click(sender As Object, e As EventArgs) Handles ribYouTube2.Click
        Process.Start("https://support.example/video-tutorials")
    End Sub

    ''' <summary>
    ''' Every branch sets the same four panels. Basic and legacy show Panel1, advanced and data show
    ''' Panel2, and the recently-added and logging tabs hide all four. On the advanced tab the
    ''' remove button's label follows the saved grouping.
    ''' </summary>
    Private Sub C1DockingTab1_SelectedTabChanged(sender As Object, e As EventArgs) Handles C1DockingTab1.SelectedTabChanged
        If C1DockingTab1.SelectedTab Is tabBasic Then
            C1SplitterPanel4.Visible = True
            Panel2.Visible = False
            Panel1.Visible = True
            C1SplitterPanel1.Visible = True
        ElseIf C1DockingTab1.SelectedTab Is tabAdvanced Then
            C1SplitterPanel4.Visible = False
            Panel2.Visible = True
            Panel1.Visible = False
            C1SplitterPanel1.Visible = True
            If My.Settings.group_data_bycat Then
                btnRemove.Text = Space(1) & "Remove Catalog(s)"
            Else
                btnRemove.Text = Space(1) & "Remove Version(s)"
            End If
            btnRemove.Visible = True
            btnRepairData.Visible = False
            fgAdvanced.Select()
        ElseIf C1DockingTab1.SelectedTab Is tabData Then
            C1SplitterPanel4.Visible = False
            Panel2.Visible = True
            Panel1.Visible = False
            C1SplitterPanel1.Visible = True
            btnRemove.Visible = False
            btnRepairData.Visible = True
            btnRepairData.Text = Space(2) & "Repair Data"
            fgData.Select()
        ElseIf C1DockingTab1.SelectedTab Is tabLegacy Then
            C1SplitterPanel4.Visible = True
            Panel2.Visible = False
            Panel1.Visible = True
            C1SplitterPanel1.Visible = True
            fgLegacy.Select()
        ElseIf C1DockingTab1.SelectedTab Is tabRecentlyAdded Then

            C1SplitterPanel4.Visible = False
            Panel2.Visible = False
            Panel1.Visible = False
            C1SplitterPanel1.Visible = False

            ' DoEvents lets the hidden panels repaint before the load runs on the UI thread;
            ' LoadRecentlyAdded can wait up to five seconds on a locked file.
            Application.DoEvents()
            LoadRecentlyAdded()

        ElseIf C1DockingTab1.SelectedTab Is tabLogging Then

            C1SplitterPanel4.Visible = False
            Panel2.Visible = False
            Panel1.Visible = False
            C1SplitterPanel1.Visible = False

            Application.DoEvents()
            GetLogs()
        End If
    End Sub

    Private Sub btnRemove_Click(sender As Object, e As EventArgs) Handles btnRemove.Click
        RemoveCatalogData()
    End Sub

    ''' <summary>
    ''' Removal happens only on the advanced tab, by raising the context-menu item's click, so the
    ''' button and the menu share one handler.
    ''' </summary>
    Private Sub RemoveCatalogData()

        If C1DockingTab1.SelectedTab Is tabAdvanced Then
            ToolStripMenuItem1.PerformClick()
        End If
    End Sub

    Private Sub btnGroupByVer_Installed_Click(sender As Object, e As EventArgs) Handles ribGroupByVer_Installed.Click

        ' Pressing a toggle selects its own grouping, and unpressing it selects the other, so
        ' exactly one of the two stays pressed.
        If ribGroupByVer_Installed.Pressed Then
            GroupByVersion_Installed()
        Else
            GroupByCatalog_Installed()
        End If

    End Sub

    Private Sub btnGroupByCat_Installed_Click(sender As Object, e As EventArgs) Handles ribGroupByCat_Installed.Click

        If ribGroupByCat_Installed.Pressed Then
            GroupByCatalog_Installed()
        Else
            GroupByVersion_Installed()
        End If
    End Sub

    ''' <summary>
    ''' Regroups fgAdvanced into two node levels, enterprise then catalog code, leaving only the
    ''' catalog nodes checkable and collapsed. Without a CAT_ID column, as before data is bound, the
    ''' grid is left alone, but the setting is still saved and the advanced tab still selected.
    ''' </summary>
    Private Sub GroupByCatalog_Installed()

        ribGroupByCat_Installed.Pressed = True
        ribGroupByVer_Installed.Pressed = False
        btnRemove.Text = "Remove Catalog(s)"
        My.Settings.group_data_bycat = True
        My.Settings.Save()

        With fgAdvanced
            If .Cols("CAT_ID") IsNot Nothing Then
                .Redraw = False
                ' Old subtotal rows are cleared first so a second grouping does not nest inside
                ' the first.
                .Subtotal(AggregateEnum.Clear)
                Dim S As Integer = .Cols("ENT_CODE").Index

                .Tree.Column = .Cols("CAT_NAME").Index
                .AllowMerging = AllowMergingEnum.Nodes

                ' Subtotal only groups adjacent equal values, so the sort must come before it: by
                ' enterprise, then by catalog code within it.
                DirectCast(.DataSource, DataTable).DefaultView.Sort = $"{.Cols(S).Name} ASC, CAT_CODE ASC"
                ' Level 0 gets one node per run of equal ENT_ID and level 1 one node per run of
                ' CAT_CODE; the "{0}" caption shows the group value.
                .Subtotal(AggregateEnum.None, 0, "ENT_ID", "ENT_ID", "ENT_ID", "{0}")
                .Subtotal(AggregateEnum.None, 1, "CAT_CODE", "CAT_CODE", "CAT_CODE", "{0}")

                Dim Z As Integer = .Rows.Fixed

                Dim N As Node

                ' Starts below the fixed header rows. Level-1 node rows are unchecked, collapsed
                ' and left editable so their check box can be toggled; data rows are made
                ' read-only; level-0 node rows keep their earlier editing state.
                For i As Integer = Z To .Rows.Count - 1
                    If .Rows(i).IsNode Then
                        N = .Rows(i).Node
                        If N.Level = 1 Then ' Cat

                            .SetCellCheck(i, .Cols("CAT_NAME").Index, CheckEnum.Unchecked)
                            N.Collapsed = True
                            .Rows(i).AllowEditing = True
                        End If
                    Else
                        .Rows(i).AllowEditing = False
                    End If
                Next

                ResizeColsToFit(fgAdvanced)
                .Redraw = True

            End If
        End With

        If C1DockingTab1.SelectedTab IsNot tabAdvanced Then C1DockingTab1.SelectedTab = tabAdvanced

    End Sub

    ''' <summary>
    ''' Same steps as the catalog grouping, except that level 1 groups by VER and the sort's second
    ''' key is VER.
    ''' </summary>
    Private Sub GroupByVersion_Installed()

        ribGroupByVer_Installed.Pressed = True
        ribGroupByCat_Installed.Pressed = False
        btnRemove.Text = "Remove Version(s)"
        My.Settings.group_data_bycat = False
        My.Settings.Save()

        With fgAdvanced
            If .Cols("CAT_ID") IsNot Nothing Then
                .Redraw = False
                .Subtotal(AggregateEnum.Clear)
                Dim S As Integer = .Cols("ENT_CODE").Index

                .Tree.Column = .Cols("CAT_NAME").Index
                .AllowMerging = AllowMergingEnum.Nodes

                ' VER as the second sort key makes equal versions adjacent inside each enterprise
                ' before Subtotal runs.
                DirectCast(.DataSource, DataTable).DefaultView.Sort = $"{.Cols(S).Name} ASC, VER ASC"
                .Subtotal(AggregateEnum.None, 0, "ENT_ID", "ENT_ID", "ENT_ID", "{0}")
                .Subtotal(AggregateEnum.None, 1, "VER", "VER", "VER", "{0}")

                Dim Z As Integer = .Rows.Fixed

                Dim N As Node

                For i As Integer = Z To .Rows.Count - 1
                    If .Rows(i).IsNode Then
                        N = .Rows(i).Node
                        If N.Level = 1 Then

                            .SetCellCheck(i, .Cols("CAT_NAME").Index, CheckEnum.Unchecked)
                            N.Collapsed = True
                            .Rows(i).AllowEditing = True
                        End If
                    Else
                        .Rows(i).AllowEditing = False
                    End If
                Next

                ResizeColsToFit(fgAdvanced)
                .Redraw = True

            End If
        End With

        If C1DockingTab1.SelectedTab IsNot tabAdvanced Then C1DockingTab1.SelectedTab = tabAdvanced

    End Sub

    ''' <summary>
    ''' Swaps the word in each item's text before the menu shows. Replace leaves text that already
    ''' holds the wanted word unchanged, so repeated openings are stable; for example "Remove
    ''' Version(s)" becomes "Remove Catalog(s)" when grouping by catalog.
    ''' </summary>
    Private Sub cmsAdvanced_Opening(sender As Object, e As CancelEventArgs) Handles cmsAdvanced.Opening
        If My.Settings.group_data_bycat Then
            ToolStripMenuItem1.Text = ToolStripMenuItem1.Text.Replace("Version", "Catalog")
            SetToLegacyToolStripMenuItem.Text = SetToLegacyToolStripMenuItem.Text.Replace("Version", "Catalog")
            RevertLegacyToolStripMenuItem.Text = RevertLegacyToolStripMenuItem.Text.Replace("Version", "Catalog")
        Else
            ToolStripMenuItem1.Text = ToolStripMenuItem1.Text.Replace("Catalog", "Version")
            SetToLegacyToolStripMenuItem.Text = SetToLegacyToolStripMenuItem.Text.Replace("Catalog", "Version")
            RevertLegacyToolStripMenuItem.Text = RevertLegacyToolStripMenuItem.Text.Replace("Catalog", "Version")
        End If
    End Sub

    Private Sub Panel1_Paint(sender As Object, e As PaintEventArgs) Handles Panel1.Paint
        ' A new brush is made for each paint and disposed by Using; it spans the panel's height,
        ' and the fill is clipped to the panel by its own Graphics.
        Using bg = Me.PaintBG(Panel1.Height)
            e.Graphics.FillRectangle(bg, Me.ClientRectangle)
        End Using
    End Sub
    Private Sub Panel2_Paint(sender As Object, e As PaintEventArgs) Handles Panel2.Paint
        Using bg = Me.PaintBG(Panel2.Height)
            e.Graphics.FillRectangle(bg, Me.ClientRectangle)
        End Using
    End Sub
    ''' <summary>
    ''' Returns a new vertical gradient from the top to myheight each call, which the caller
    ''' disposes; past myheight the gradient repeats.
    ''' </summary>
    Public Shared Function PaintBG(myheight As Integer) As System.Drawing.Drawing2D.LinearGradientBrush
        Dim myBrush As System.Drawing.Drawing2D.LinearGradientBrush = Nothing

        ' The saved theme picks a dark or a light pair of gradient colors.
        If My.Settings.isDarkTheme Then
            myBrush = New System.Drawing.Drawing2D.LinearGradientBrush(New Point(0, 0), New Point(0, myheight), Color.FromArgb(255, 50, 51, 55), Color.FromArgb(255, 30, 30, 30))
        Else
            myBrush = New System.Drawing.Drawing2D.LinearGradientBrush(New Point(0, 0), New Point(0, myheight), Color.White, Color.FromArgb(231, 233, 233))
        End If
        Return myBrush
    End Function

    ''' <summary>
    ''' Rebuilds the application menu's right pane and the fgRecentlyAdded grid from the XML: root
    ''' children are enterprises with name and code attributes, and their children are catalogs with
    ''' name and date. Each enterprise gets one menu entry with its local logo, and each catalog one
    ''' grid row. When the file is absent it returns at once and both pane and grid keep their
    ''' earlier contents.
    ''' </summary>
    Public Sub LoadRecentlyAdded()

        Dim recXML As String = GetDataPath() & "\RecentlyUpdated.xml"

        Try
            Dim dt As New System.Data.DataTable
            dt.Columns.Add("Enterprise")
            dt.Columns.Add("Catalog")
            dt.Columns.Add("Date")

            If Not File.Exists(recXML) Then Return
            ' An unreadable file throws from the load, and the exception reaches the Catch below.
            Dim doc As XmlNode = GetXmlDocumentFromFile(recXML).DocumentElement
            Dim nodeCount As Integer = doc.ChildNodes.Count

            ' The pane is cleared before a header item is added, so repeated loads do not
            ' duplicate entries.
            c1Ribbon1.ApplicationMenu.RightPaneItems.Clear()
            Dim bl As New RibbonListItem
            bl.Items.Add(New RibbonLabel("Recently Added"))
            bl.Items.Add(New RibbonSeparator)
            c1Ribbon1.ApplicationMenu.RightPaneItems.Add(bl)

            For Each entNode As XmlNode In doc.ChildNodes

                ' A missing attribute gives Nothing here, and reading Value then throws; the Catch
                ' logs it and deletes the file, leaving the pane partly rebuilt.
                Dim ename As String = entNode.Attributes("name").Value
                Dim ecode As String = entNode.Attributes("code").Value
                Dim logo As Image = GetLocalLogo(ecode)

                Dim ls1 As New RibbonListItem
                Dim b1 As New RibbonButton(ename, logo, logo)
                ' Clicking an enterprise entry only switches to the recently-added tab.
                AddHandler ls1.Click, AddressOf ShowRecentlyAddedTab
                ls1.Items.Add(b1)
                c1Ribbon1.ApplicationMenu.RightPaneItems.Add(ls1)

                For Each cNode As XmlNode In entNode.ChildNodes

                    Dim catalog As String = cNode.Attributes("name").Value
                    Dim dateAdded As String = cNode.Attributes("date").Value

                    dt.Rows.Add(ename, catalog, dateAdded)

                Next

            Next

            ' The grid is bound only after every node has parsed, so a failure keeps its earlier
            ' contents. Enterprise and date columns are 125 pixels wide, and the catalog column
            ' takes the rest through its star width.
            fgRecentlyAdded.DataSource = dt
            fgRecentlyAdded.Cols(0).Width = 125
            fgRecentlyAdded.Cols(1).StarWidth = "*"
            fgRecentlyAdded.Cols(2).Width = 125
            fgRecentlyAdded.Select()

        Catch ex As Exception
            logger.Error(ex.ToString, ex, True, "Error", Nothing)
            ' Deleting the file means a malformed file fails only once instead of on every load. A
            ' file that could not be read (in use, or gone) is left for the next load.
            If File.Exists(recXML) AndAlso Not TypeOf ex Is IOException Then File.Delete(recXML)
        End Try


    End Sub
    Private Sub ShowRecentlyAddedTab(sender As Object, e As EventArgs)
        C1DockingTab1.SelectedTab = tabRecentlyAdded
    End Sub

    ''' <summary>
    ''' True when the file cannot be opened for exclusive read-write. Any IOException counts,
    ''' including a missing file, since FileNotFoundException derives from it; other exceptions
    ''' propagate. The stream is closed in Finally whether or not the open succeeded.
    ''' </summary>
    Public Function IsFileInUse(ByVal file As FileInfo) As Boolean

        Dim stream As FileStream = Nothing

        Try
            stream = file.Open(FileMode.Open, FileAccess.ReadWrite, FileShare.None)
        Catch ex As IOException
            Return True
        Finally
            If stream IsNot Nothing Then stream.Close()
        End Try

        Return False

    End Function
    Private Function GetXmlDocumentFromFile(ByVal filename As String) As XmlDocument

        Dim document As New XmlDocument

        ' Polls every 500 ms, at most 10 times, until the file can be opened exclusively; then the
        ' load is tried anyway, so the UI thread never waits longer than 5 seconds.
        Dim tries As Integer = 0
        ' A file locked throughout gives ten sleeps of 500 ms, five seconds in all, before the
        ' load is tried.
        While IsFileInUse(New FileInfo(filename)) AndAlso tries < 10
            Thread.Sleep(500)
            tries += 1
        End While

        ' A file that cannot be loaded throws here; the caller reports the cause.
        document.Load(filename)

        Return document

    End Function

    ''' <summary>
    ''' A missing ServerVersion key, or a value Version cannot parse, throws and is only logged. For
    ''' example, "1.0.5" compares below the minimum, read as 1.1.0, and the update message is shown.
    ''' </summary>
    Private Sub GetServerVersion()

        Dim MinVersion As String = "1.1.00"
        Try
            ' An empty dictionary means the service returned no settings, so nothing further is
            ' checked.
            Dim settings As Dictionary(Of String, String) = client.GetSettings
            If settings.Count = 0 Then
                MsgBox("Unable to get setttings from service.")
                Return
            End If
            If settings("ServerVersion") = "" Then
                MsgBox("Unable to get version from service.")
                Return
            End If
            Dim ServerVersion As String = settings("ServerVersion")

            Dim ServiceVersion As New Version(ServerVersion)
            Dim MinimumVersion As New Version(MinVersion)
            Dim VersionCompare As Integer = ServiceVersion.CompareTo(MinimumVersion)

            If ServerVersion = "" Then
                MsgBox(String.Format("An error has occured with the CI Library Warehouse service.", MinVersion, ServerVersion), MsgBoxStyle.Exclamation)
                Return
            End If

            If VersionCompare < 0 Then
                MsgBox(String.Format("CI Library Warehouse needs to be updated to Version > {0} from {1}. Click on the notification or tray icon on your taskbar to update.", MinVersion, ServerVersion), MsgBoxStyle.Exclamation)
            End If
        Catch ex As Exception
            logger.Error(ex.ToString, ex, True, "Error", Nothing)
        End Try
    End Sub

    Private Sub picNotes_Click(sender As Object, e As EventArgs) Handles picNotes.Click
        Try
            Process.Start("https://support.example/manufacturer-notes")
        Catch ex As Exception
            ' A failure to open the page is logged at info level and not reported to the user as
            ' an error.
            logger.Info(ex.ToString, True)
        End Try
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The designer's component container is disposed only when called from Dispose, before the
        ' base form releases its own resources.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
End Class
End Namespace
