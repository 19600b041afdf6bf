' Handles the main form's ribbon commands, tile and legacy-grid selection, the status grid's
' progress drawing, catalog status changes sent to the service, and locking and unlocking the
' interface. The ds.status table is the shared queue: checking a tile imports its enterprise's
' pending rows, edits in fgLegacy add or delete rows by CAT_ID, and fgStatus shows the result.
' Code that sets a tile's Checked state itself detaches the tile handlers first, so the change
' does not re-enter them. The pct field is shared: Timer1_Tick advances it and the owner-draw
' handler reads it to size indeterminate progress bars.
Imports System.IO
Imports System.Threading
Imports Configura.Lib
Imports System.ServiceModel
Imports C1.Win.C1FlexGrid
Imports C1.Win
Imports C1.Win.C1Tile
Imports Microsoft.Win32
Imports System.Data.SqlClient
Imports System.Environment
Imports System.Text.RegularExpressions
Imports System.Security.Cryptography
Imports System.Globalization
Imports System.ServiceProcess
Imports System.Drawing.Drawing2D
Imports System.Runtime.CompilerServices

Namespace ProjectNotify
    Partial Public Class frmMain
        Inherits C1.Win.Ribbon.C1RibbonForm

#Region "Server and Paths"

        ''' <summary>
        ''' Fills the dialog from saved settings, and reconnects only when the address or either
        ''' port text differs from what was saved.
        ''' </summary>
        Private Sub ribServer_Click(sender As Object, e As EventArgs) Handles ribServer.Click
            Dim frm As New frmServer
            frm.txtAddress.Text = My.Settings.svr_address
            frm.txtClientPort.Text = My.Settings.client_port.ToString
            frm.txtSvrPort.Text = My.Settings.svr_port.ToString

            If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
                Dim changed As Boolean = False
                ' This comparison has to happen before the settings are overwritten below, or it
                ' would always find the values equal. It compares text, so "080" against a saved
                ' 80 counts as a change.
                If frm.txtAddress.Text <> My.Settings.svr_address Or frm.txtClientPort.Text <> My.Settings.client_port.ToString Or frm.txtSvrPort.Text <> My.Settings.svr_port.ToString Then
                    changed = True
                End If
                My.Settings.svr_address = frm.txtAddress.Text
                My.Settings.client_port = StringExt.ToInt32(frm.txtClientPort.Text)
                My.Settings.svr_port = StringExt.ToInt32(frm.txtSvrPort.Text)
                My.Settings.Save()

                If changed Then
                    ' Tiles from the previous server are discarded before the service connection
                    ' is rebuilt.
                    tcBasic.Groups.Clear()
                    ConnectToService(False, False)
                End If

            End If
        End Sub

        Private Sub ribPath_Click(sender As Object, e As EventArgs) Handles ribPath.Click
            Dim frm As Form = New Configura.Lib.UI.frmProjectSpec()
            frm.Text = "Data Path"
            ' Data is reloaded only when the path dialog is confirmed.
            If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
                RefreshData()
            End If
        End Sub
#End Region

#Region "Group By"


        ''' <summary>
        ''' Stores the pressed state, rebuilds every tile from scratch with the new grouping, and
        ''' switches to the basic tab so the rebuilt tiles are visible.
        ''' </summary>
        Private Sub btnGroupByInstalled_Click(sender As Object, e As EventArgs) Handles ribGroupByInstalled.Click
            My.Settings.group_installed = ribGroupByInstalled.Pressed
            My.Settings.Save()
            tcBasic.Groups.Clear()
            LoadBasicTiles(ribGroupByInstalled.Pressed)
            If C1DockingTab1.SelectedTab IsNot tabBasic Then C1DockingTab1.SelectedTab = tabBasic
        End Sub

        Private Sub btnGroupByAlpha_Click(sender As Object, e As EventArgs) Handles ribGroupByAlpha.Click
            ' The two grouping buttons act as a pair. Pressing alpha clears installed, and
            ' releasing it sets installed, so only the installed state needs to be stored.
            If ribGroupByAlpha.Pressed Then
                ribGroupByInstalled.Pressed = False
            Else
                ribGroupByInstalled.Pressed = True
            End If
            My.Settings.group_installed = ribGroupByInstalled.Pressed
            My.Settings.Save()
            tcBasic.Groups.Clear()
            LoadBasicTiles(ribGroupByInstalled.Pressed)
            If C1DockingTab1.SelectedTab IsNot tabBasic Then C1DockingTab1.SelectedTab = tabBasic
        End Sub
#End Region

#Region "GUI"

        Private Sub RibbonButton4_Click(sender As Object, e As EventArgs) Handles RibbonButton4.Click

        End Sub

        Private Sub RibbonButton41_Click(sender As Object, e As EventArgs) Handles RibbonButton41.Click
            ' CheckFault runs before each client call in this file.
            CheckFault()
            client.MakeBusy()
        End Sub

        ''' <summary>
        ''' The Progress cell text selects how the cell is drawn. Empty text draws normally. "-1"
        ''' draws the animated bar scaled by pct. "100" marks the row's status as done and draws no
        ''' bar. Any other text is read as a percentage of the solid bar. Row 0 is skipped.
        ''' </summary>
        Private Sub C1FlexGrid1_OwnerDrawCell(sender As Object, e As OwnerDrawCellEventArgs) Handles fgStatus.OwnerDrawCell
            If fgStatus.Cols(e.Col).Caption = "Progress" AndAlso e.Row <> 0 Then
                ' The background is painted first so the bar image is drawn on top of it.
                e.DrawCell(DrawCellFlags.Background)
                If e.Text = "" Then
                    e.DrawCell(DrawCellFlags.All)
                    e.Handled = True
                    Exit Sub
                End If
                Dim r As Rectangle
                If e.Text = "-1" Then
                    ' The first indeterminate cell that is painted starts the timer that advances
                    ' pct.
                    If Not Timer1.Enabled Then
                        Timer1.Enabled = True
                        Timer1.Start()
                    End If
                    r = e.Bounds
                    r.Inflate(-2, -2)
                    ' Inflate(-2,-2) removes 2 pixels from each side, so a 104-pixel cell gives
                    ' 100. With pct at 37, the bar is 37 pixels wide.
                    r.Width = Convert.ToInt32(r.Width * pct / 100)
                    e.Graphics.DrawImage(_bmp2, r)
                    e.Handled = True
                ElseIf e.Text = "100" Then
                    Dim txt = fgStatus.Cols("status")(e.Row).ToString
                    ' The status is renamed only while it still reads Downloading or Importing, so
                    ' repeated paints of a cell at "100" rename it once.
                    If txt = "Downloading" Then
                        fgStatus.Cols("status")(e.Row) = "Download Done"
                        fgStatus.AutoSizeCols()
                    End If

                    If txt = "Importing" Then
                        fgStatus.Cols("status")(e.Row) = "Import Done"
                        fgStatus.AutoSizeCols()
                    End If

                    ' Blanking the text for this paint leaves a finished cell empty, with no
                    ' number or bar.
                    e.Text = ""
                    e.DrawCell(DrawCellFlags.All)
                    e.Handled = True
                Else
                    r = e.Bounds
                    r.Inflate(-2, -2)
                    Dim percent As Integer = 0
                    ' VB's / operator divides as floating point, so "45" in a 100-pixel area gives
                    ' 45 pixels. Text that does not parse leaves the bar at full width.
                    If Int32.TryParse(e.Text, percent) Then
                        r.Width = Convert.ToInt32(r.Width * (percent / 100))
                    End If
                    e.Graphics.DrawImage(_bmp, r)
                    e.Handled = True
                End If
            End If
        End Sub
#End Region

#Region "ProgressBar"

        Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
            ' Select returns an empty array when nothing matches, so the loop then does nothing.
            ' pct moves once per matching row, so with three indeterminate rows it advances 3 per
            ' tick, wrapping from 100 to 0.
            Dim r() As DataRow = ds.status.Select("PROGRESS='-1'")
            If r IsNot Nothing Then
                For Each row In r
                    If pct = 100 Then
                        pct = 0
                    Else
                        pct += 1
                    End If
                    ' Writing the unchanged value back notifies the bound grid, so the cell is
                    ' repainted with the new pct.
                    row("PROGRESS") = "-1"
                Next
            End If
        End Sub


        ''' <summary>
        ''' Builds the two 100x20 images that the owner-draw handler stretches into progress cells.
        ''' This must run before fgStatus paints any progress cell. A gradient from the accent
        ''' colour to itself yields a solid bar.
        ''' </summary>
        Private Sub InitializeProgressBars()
            ' color the fading progress bar
            _pen = New Pen(Color.Transparent, 0)
            _bmp = New Bitmap(100, 20)
            Dim r As Rectangle = Rectangle.Empty
            r.Size = _bmp.Size
            Using g As Graphics = Graphics.FromImage(_bmp)
                Using brush As Brush = New LinearGradientBrush(r, myAccentColor, myAccentColor,
                    LinearGradientMode.Horizontal)
                    g.FillRectangle(brush, r)
                End Using
            End Using
            ' color the animated progress bar
            _pen2 = New Pen(Color.Transparent, 0)
            _bmp2 = New Bitmap(100, 20)
            r = Rectangle.Empty
            r.Size = _bmp2.Size
            Using g As Graphics = Graphics.FromImage(_bmp2)
                ' The diagonal brush makes the animated bar a soft band rather than a solid block.
                Dim fadeBrush As LinearGradientBrush = New LinearGradientBrush(r, Color.Transparent, myAccentColor,
                    LinearGradientMode.ForwardDiagonal)
                Dim blend As ColorBlend = New ColorBlend()
                blend.Colors = New Color() {Color.Transparent, myAccentColor, Color.Transparent}
                ' Transparent at both ends and the accent colour at the midpoint, so the band
                ' peaks in the centre.
                blend.Positions = New Single() {0.0F, 0.5F, 1.0F}
                fadeBrush.InterpolationColors = blend
                ' Wrapping fadeBrush in Using disposes it once the rectangle is filled.
                Using brush As Brush = fadeBrush
                    g.FillRectangle(brush, r)
                End Using
            End Using
        End Sub

#End Region

#Region "Tiles"


        ''' <summary>
        ''' Clicking only flips Checked. Setting Checked raises TileChecked or TileUnchecked, which
        ''' do the real work.
        ''' </summary>
        Private Sub tc1_TileClicked(sender As Object, e As TileEventArgs) Handles tcBasic.TileClicked

            If e.Tile.Checked Then


                e.Tile.Checked = False
                Exit Sub
            Else


                e.Tile.Checked = True
                Exit Sub
            End If
        End Sub

        ''' <summary>
        ''' Queues an enterprise's installable rows into ds.status: rows not installed, with
        ''' checkbox false, and with an empty END_DATE or one not before today. The yyyy-MM-dd
        ''' format lets the date be compared as a string, because that format sorts in date order.
        ''' </summary>
        Private Sub tc1_TileChecked(sender As Object, e As TileEventArgs) Handles tcBasic.TileChecked
            Dim entId = e.Tile.IntValue

            Dim r() As DataRow = ds.main_dt.Select(String.Format("ENT_ID={0} AND status<>'Installed' AND checkbox='false' AND (END_DATE>='{1}' OR END_DATE='')", entId, DateTime.Now.ToString("yyyy-MM-dd", CultureInfo.InvariantCulture)), "CAT_NAME ASC")
            ' The name is the text before the first "-", with trailing spaces removed, so "ABC -
            ' 5" gives "ABC".
            Dim entName = e.Tile.Text.Split("-")(0).TrimEnd(" ")

            ' For an Installed tile, checking it means removing the enterprise. The tile is then
            ' unchecked with the handlers detached, so TileUnchecked does not also run.
            If e.Tile.Template.Name = "Installed" Then
                RemoveHandler tcBasic.TileChecked, AddressOf tc1_TileChecked
                RemoveHandler tcBasic.TileUnchecked, AddressOf tc1_TileUnchecked
                RemoveEnterprise(entId.ToString, entName)
                e.Tile.Checked = False
                AddHandler tcBasic.TileChecked, AddressOf tc1_TileChecked
                AddHandler tcBasic.TileUnchecked, AddressOf tc1_TileUnchecked
                Exit Sub
            End If

            If r.Count <> 0 Then
                Dim w2 = r.CopyToDataTable()

                ' Moves the first CAT_ID 0 row to the end by copying its values into a new row.
                ' Rows with CAT_IDs 0, 12 and 15 become 12, 15, 0, which is the order they are
                ' imported in.
                Dim r2 = w2.Select("CAT_ID='0'")
                If r2.Count <> 0 Then
                    Dim row = w2.NewRow
                    row.ItemArray = r2(0).ItemArray
                    w2.Rows.Remove(r2(0))
                    w2.Rows.InsertAt(row, w2.Rows.Count)
                    r = w2.AsEnumerable().ToArray()
                End If

                ' If every remaining row has CAT_ID 0, the enterprise is handled as expired or
                ' legacy only. Those rows are still imported below, unless the check found nothing
                ' to install and unchecked the tile.
                w2 = r.CopyToDataTable()
                r2 = w2.Select("CAT_ID<>0")
                If r2.Count = 0 Then
                    'all catalogs are legacy or catalog has expired
                    CheckForLegacyCatalogs(entId.ToString, entName, e)
                    ' CheckForLegacyCatalogs unchecks the tile when the enterprise has no remote
                    ' catalogs. In that case nothing is imported.
                    If Not e.Tile.Checked Then Exit Sub
                End If
            Else
                ' With no matching rows, the import loop below runs zero times and the tile
                ' counters become 0.
                CheckForLegacyCatalogs(entId.ToString, entName, e)
            End If
            Dim cat_counts As Integer = 0
            Dim reg_counts As Integer = 0
            ' Each row is copied into ds.status. CAT_ID 0 rows are counted apart from the rest:
            ' three rows, one of them with CAT_ID 0, give IntValue2 = 2, IntValue4 = 1, IntValue5
            ' = 3 and Text3 = "3".
            For Each row In r
                ds.status.ImportRow(row)
                If row("CAT_ID").ToString = "0" Then
                    cat_counts += 1
                Else
                    reg_counts += 1
                End If
            Next

            e.Tile.IntValue2 = reg_counts
            e.Tile.IntValue4 = cat_counts
            e.Tile.IntValue5 = reg_counts + cat_counts
            e.Tile.Text3 = e.Tile.IntValue5.ToString
            ' Commits the imported rows so they count as unchanged from now on.
            ds.status.AcceptChanges()
            fgStatus.AutoSizeCols()
            ' Passing -1, -1 leaves fgStatus with no selected cell.
            fgStatus.Select(-1, -1)
        End Sub

        ''' <summary>
        ''' If cat_remote holds catalogs for the enterprise, the user is asked whether to install a
        ''' legacy one. On yes, an edit is started and committed on column 4 of the last row under
        ''' that enterprise's fgLegacy node, so fgLegacy's AfterEdit handling updates the queue. If
        ''' the user declines, the tile stays checked.
        ''' </summary>
        Private Sub CheckForLegacyCatalogs(entid As String, entname As String, ByRef e As TileEventArgs)
            If ds.cat_remote.Select(String.Format("ENT_ID={0}", entid)).Count <> 0 Then
                If vbYes = MsgBox(String.Format("Catalogs are EXPIRED for {0}. Do you want install a legacy catalog?", entname), vbYesNo + vbQuestion) Then
                    'find the legacy catalog of an entid
                    'legacy only shoudl install the non legacy catalogs under them
                    For Each r As C1.Win.C1FlexGrid.Node In fgLegacy.Nodes
                        If r.Data.ToString = entid Then

                            fgLegacy.StartEditing(r.LastChild.GetCellRange.r2, 4)
                            fgLegacy.FinishEditing()
                            Exit For
                        End If
                    Next
                    Exit Sub
                End If
            Else
                ' With no remote catalogs, the tile is unchecked with the handlers detached, and
                ' the user is told nothing can be installed.
                RemoveHandler tcBasic.TileChecked, AddressOf tc1_TileChecked
                RemoveHandler tcBasic.TileUnchecked, AddressOf tc1_TileUnchecked
                e.Tile.Checked = False
                AddHandler tcBasic.TileChecked, AddressOf tc1_TileChecked
                AddHandler tcBasic.TileUnchecked, AddressOf tc1_TileUnchecked
                fgStatus.EndUpdate()
                MsgBox(String.Format("No Catalogs/Data available to install for {0}.", entname), vbExclamation)

            End If
        End Sub

        ''' <summary>
        ''' Deletes every queued row for the enterprise and zeroes the tile counters. Select returns
        ''' an array, so rows can be deleted while looping over it. AcceptChanges then removes the
        ''' deleted rows for good.
        ''' </summary>
        Private Sub tc1_TileUnchecked(sender As Object, e As TileEventArgs) Handles tcBasic.TileUnchecked
            ' BeginUpdate and EndUpdate stop the grid from redrawing until all the deletions are
            ' done.
            fgStatus.BeginUpdate()

            Dim entId = e.Tile.IntValue

            For Each row In ds.status.Select(String.Format("ENT_ID={0}", entId))
                row.Delete()
            Next

            e.Tile.IntValue2 = 0
            e.Tile.IntValue4 = 0
            e.Tile.IntValue5 = 0

            ds.status.AcceptChanges()
            fgStatus.AutoSizeCols()
            fgStatus.EndUpdate()
            fgStatus.Select(-1, -1)

        End Sub

#End Region

#Region "Legacy"
        ''' <summary>
        ''' Reads the new check state of the edited cell. For a node row, that state is applied to
        ''' every row in the node's range, the node row included. For a leaf row, it is applied to
        ''' that row alone.
        ''' </summary>
        Private Sub fgLegacy_AfterEdit(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles fgLegacy.AfterEdit
            fgStatus.BeginUpdate()
            With fgLegacy

                Dim currRow = .Rows(e.Row)
                Dim c As C1.Win.C1FlexGrid.CheckEnum = .GetCellCheck(e.Row, e.Col)
                'check if the row is a node
                If currRow.IsNode Then

                    Dim cr As C1.Win.C1FlexGrid.CellRange = currRow.Node.GetCellRange()
                    For i As Int32 = cr.r1 To cr.r2
                        AddtoStatus(i, e.Col, c, currRow)
                    Next

                Else
                    AddtoStatus(e.Row, e.Col, c, currRow)

                End If
            End With
            ds.status.AcceptChanges()
            fgStatus.AutoSizeCols()
            fgStatus.EndUpdate()

        End Sub

        ''' <summary>
        ''' Sets the cell's check state, recomputes the parent node's state when the row is a leaf,
        ''' and then adds or removes the matching ds.status row. Callers commit the table afterwards
        ''' with AcceptChanges.
        ''' </summary>
        Private Sub AddtoStatus(row As Integer, col As Integer, ck As C1.Win.C1FlexGrid.CheckEnum, parentrow As C1.Win.C1FlexGrid.Row)
            Dim fg = fgLegacy
            fg.SetCellCheck(row, col, ck)

            If parentrow.IsNode = False Then

                Dim n = parentrow.Node
                Dim cr As C1.Win.C1FlexGrid.CellRange = n.GetCellRange()

                ' The children run from r1+1 to r2, so a node at row 5 whose range ends at 8 has 3
                ' children. With 3 checked the node becomes Checked, with 1 or 2 Grayed, and with
                ' 0 Unchecked.
                Dim start As Integer = cr.r1 + 1
                Dim end1 As Integer = cr.r2
                Dim total As Integer = cr.r2 - cr.r1

                Dim sum_checked As Integer = 0
                Dim sum_signed As Integer = 0

                For j As Integer = start To end1
                    If fg.GetCellCheck(j, col) = C1.Win.C1FlexGrid.CheckEnum.Checked Then
                        sum_checked += 1
                    Else
                        sum_signed += 1
                    End If
                Next

                If sum_checked = total Then
                    fg.SetCellCheck(n.Row.Index, col, C1.Win.C1FlexGrid.CheckEnum.Checked)
                ElseIf sum_checked <> 0 Then
                    fg.SetCellCheck(n.Row.Index, col, C1.Win.C1FlexGrid.CheckEnum.Grayed)
                Else
                    fg.SetCellCheck(n.Row.Index, col, C1.Win.C1FlexGrid.CheckEnum.Unchecked)
                End If
            End If


            Dim r = fg.Rows(row)
            ' Only data-bound rows have a source row, so node rows skip the queue step.
            If r.DataSource IsNot Nothing Then
                If ck = C1.Win.C1FlexGrid.CheckEnum.Checked Then
                    Dim drv = DirectCast(r.DataSource, DataRowView)
                    ' The new row takes the source columns as strings. DISABLE is set to 4, the
                    ' same value the legacy menu sends to SetCatalogStatus, and the status starts
                    ' as "Not Installed".
                    Dim w = ds.status.NewRow()
                    w("checkbox") = drv.Row("checkbox").ToString
                    w("CAT_ID") = drv.Row("CAT_ID").ToString
                    w("ENT_ID") = drv.Row("ENT_ID").ToString
                    w("CAT_NAME") = drv.Row("CAT_NAME").ToString
                    w("ORIGIN_CAT_ID") = drv.Row("ORIGIN_CAT_ID").ToString
                    w("VER") = drv.Row("VER").ToString
                    w("CAT_CODE") = drv.Row("CAT_CODE").ToString
                    w("ENT_CODE") = drv.Row("ENT_CODE").ToString
                    w("ENT_NAME") = drv.Row("ENT_NAME").ToString
                    w("START_DATE") = drv.Row("START_DATE").ToString
                    w("END_DATE") = drv.Row("END_DATE").ToString
                    w("DISABLE") = "4"
                    w("PROGRESS") = drv.Row("PROGRESS").ToString
                    w("status") = "Not Installed"

                    ' A catalog is added only if no ds.status row already has its CAT_ID, whether
                    ' that row came from a tile or from an earlier legacy edit.
                    If ds.status.Select(String.Format("CAT_ID={0}", w("CAT_ID"))).Count = 0 Then
                        ds.status.Rows.Add(w)

                    End If
                Else

                    ' Any state other than Checked, Grayed included, marks every queued row with
                    ' this CAT_ID as deleted.
                    Dim n = DirectCast(r.DataSource, DataRowView).Row("CAT_ID").ToString()
                    Dim r2() As DataRow = ds.status.Select(String.Format("CAT_ID={0}", n))
                    For Each row2 In r2
                        row2.Delete()
                    Next

                End If
            End If

            fg = Nothing
        End Sub

        ''' <summary>
        ''' Walks the nodes in order and returns the row index of the last node above rowIndex, or
        ''' -1 if there is none. With nodes at rows 1, 5 and 9, row 7 gives 5.
        ''' </summary>
        Private Function GetParentNode(rowIndex As Integer, ByRef fg As C1.Win.C1FlexGrid.C1FlexGrid) As Integer
            Dim ix = -1
            For Each n As C1.Win.C1FlexGrid.Node In fg.Nodes
                If n.Row.Index >= rowIndex Then
                    Exit For
                End If
                ix = n.Row.Index
            Next
            Return ix
        End Function
#End Region

#Region "SourceProtect"
        Private Sub SetToLegacyToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SetToLegacyToolStripMenuItem.Click
            SetCatalogsLegacy()

        End Sub

        ''' <summary>
        ''' Collects the selected catalog IDs, asks for confirmation, and sends them to the service
        ''' with status 4. An empty selection only shows a message.
        ''' </summary>
        Private Sub SetCatalogsLegacy()
            Dim catalogIds As String = GetCatalogIds()

            If catalogIds <> "" Then
                If vbYes = MsgBox("Are you sure you want to set these catalogues to legacy?", vbQuestion + vbYesNo) Then
                    CheckFault()
                    client.SetCatalogStatus(catalogIds.TrimEnd(";"), 4)
                End If
            Else
                MsgBox("No catalogues were selected.", vbInformation)
            End If
        End Sub

        ''' <summary>
        ''' For each checked level-1 node in fgAdvanced, collects the CAT_ID of every non-node row
        ''' in its range, skipping empty IDs. The IDs are joined with ";" and the trailing separator
        ''' is trimmed, giving for example "12;15".
        ''' </summary>
        Private Function GetCatalogIds() As String
            Dim res As String = ""
            With fgAdvanced
                For i As Integer = .Rows.Fixed To .Rows.Count - 1
                    If .Rows(i).IsNode Then
                        Dim n As C1.Win.C1FlexGrid.Node = .Rows(i).Node
                        If n.Level = 1 And n.Checked = CheckEnum.Checked Then
                            Dim cr As CellRange = n.GetCellRange()
                            Dim start As Integer = cr.TopRow
                            Dim end1 As Integer = cr.BottomRow
                            For j As Integer = start To end1
                                With .Rows(j)
                                    ' Sub-node rows inside the range are skipped, but the leaf
                                    ' rows under them are still included.
                                    If Not .IsNode Then
                                        Dim cat_id As String = .Item("CAT_ID").ToString

                                        If cat_id <> "" Then
                                            res &= String.Format("{0};", cat_id)
                                        End If
                                    End If
                                End With

                            Next
                        End If

                    End If
                Next
            End With

            Return res.TrimEnd(";")
        End Function

        ''' <summary>
        ''' Uses the same selection as the legacy action, but sends status 0.
        ''' </summary>
        Private Sub RevertLegacyToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RevertLegacyToolStripMenuItem.Click
            Dim catalogIds As String = GetCatalogIds()

            If catalogIds <> "" Then
                If vbYes = MsgBox("Are you sure you want to set these legacy catalogues to default?", vbQuestion + vbYesNo) Then
                    CheckFault()
                    client.SetCatalogStatus(catalogIds.TrimEnd(";"), 0)
                End If
            Else
                MsgBox("No catalogues were selected.", vbInformation)
            End If
        End Sub

#End Region

#Region "ThreadSafe Methods"

        ''' <summary>
        ''' Queues the action on the UI thread only while the form is alive and has a handle. The
        ''' empty catch also drops the call if the form is disposed between the check and
        ''' BeginInvoke.
        ''' </summary>
        Private Sub SafeBeginInvoke(action As Action)
            Try
                If Not Me.IsDisposed AndAlso Me.IsHandleCreated Then
                    Me.BeginInvoke(action)
                End If
            Catch ex As Exception

            End Try

        End Sub

        Private Sub SafeBeginInvoke(Of T)(action As Action(Of T), param As T)
            Try
                If Not Me.IsDisposed AndAlso Me.IsHandleCreated Then
                    ' The arguments are passed to BeginInvoke as an object array.
                    Me.BeginInvoke(action, {param})
                End If
            Catch ex As Exception
            End Try
        End Sub

        Private Sub SafeBeginInvoke(Of T1, T2)(action As Action(Of T1, T2), param1 As T1, param2 As T2)
            Try
                If Not Me.IsDisposed AndAlso Me.IsHandleCreated Then
                    Me.BeginInvoke(action, {param1, param2})
                End If
            Catch ex As Exception
            End Try
        End Sub
#End Region

#Region "Lock controls"
        ''' <summary>
        ''' Shows a wait cursor and loading message, sets panel visibility according to
        ''' isDownloading, and disables the interactive controls. btnStart2 is left enabled and
        ''' relabelled Cancel, so the running work can still be cancelled.
        ''' </summary>
        Public Sub LockGUI(Optional isDownloading As Boolean = False, Optional status_message As String = "Loading")
            AppendStatus("Locking GUI", EventLogEntryType.Information)
            Me.Cursor = Cursors.WaitCursor

            If isDownloading Then
                Panel1.Visible = True
                Panel2.Visible = False
                C1SplitterPanel4.Visible = True
            Else
                Panel1.Visible = False
                Panel2.Visible = False
                C1SplitterPanel4.Visible = False
            End If

            ShowLoading(status_message)


            fgAdvanced.Enabled = False
            cmsStatus.Enabled = False
            c1Ribbon1.Enabled = False
            tcBasic.Enabled = False


            btnRemove.Enabled = False

            btnStart2.Text = Space(1) & "Cancel"
            btnStart2.Image = My.Resources.close_circle_16
            ' DoEvents lets the locked state paint before the caller starts its work.
            Application.DoEvents()

        End Sub


        ''' <summary>
        ''' Keeps the interface locked until login is confirmed. ForceUnlockGUI skips this check.
        ''' </summary>
        Public Sub UnlockGUI()

            ' If user is not confirmed logged in, keep GUI locked
            If Not isLoggedIn Then
                AppendStatus("UnlockGUI called but user is not logged in - keeping UI locked", EventLogEntryType.Information)
                Return
            End If

            DoUnlockGUI()
        End Sub

        Public Sub ForceUnlockGUI()
            ' This method can be called to force unlock regardless of login status
            AppendStatus("ForceUnlockGUI called - unlocking GUI regardless of login status", EventLogEntryType.Information)
            DoUnlockGUI()
        End Sub

        ''' <summary>
        ''' Re-enables the controls, but restores the "Update Now" label only when no download is
        ''' running, so Cancel stays during a download. Offline mode disables btnStart2 and
        ''' btnRepairData.
        ''' </summary>
        Private Sub DoUnlockGUI()
            AppendStatus("Unlocking GUI", EventLogEntryType.Information)
            Me.Cursor = Cursors.Default

            fgAdvanced.Enabled = True
            cmsStatus.Enabled = True
            c1Ribbon1.Enabled = True
            tcBasic.Enabled = True

            btnRemove.Enabled = True
            If Not IsDownloadInProgress() Then
                btnStart2.Text = Space(1) & "Update Now"
                btnStart2.Image = My.Resources.download_16
            End If

            If isOfflineMode Then
                btnStart2.Enabled = False
                btnRepairData.Enabled = False
            Else
                btnStart2.Enabled = True
                btnRepairData.Enabled = True
            End If

            ' The basic and legacy tabs share one panel layout. If no listed tab is selected,
            ' panel visibility stays as it was.
            If C1DockingTab1.SelectedTab Is tabBasic Then
                Panel1.Visible = True
                Panel2.Visible = False
                C1SplitterPanel4.Visible = True
            ElseIf C1DockingTab1.SelectedTab Is tabAdvanced Then
                Panel1.Visible = False
                Panel2.Visible = True
                C1SplitterPanel4.Visible = False
            ElseIf C1DockingTab1.SelectedTab Is tabLegacy Then
                Panel1.Visible = True
                Panel2.Visible = False
                C1SplitterPanel4.Visible = True
            End If


            HideLoading()

            Application.DoEvents()

        End Sub
#End Region

    End Class
End Namespace
