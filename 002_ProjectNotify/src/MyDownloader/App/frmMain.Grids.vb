Imports Microsoft.Win32
Imports System.IO
Imports System.ComponentModel


Namespace MyDownloader.App
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Colours each Status cell by its exact text: red for "UPDATE REQUIRED", green for "Currently
    ''' Updated", gray for "Legacy", and blue for "INSTALLING" and "INSTALLED". The selection colour
    ''' is set to match, so the colour stays the same when a row is selected. In the notesbutton
    ''' column, a cell shows the word "Notes" only when the row's hidden Notes cell has real text.
    ''' </summary>
    Private Sub MFGGrid_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles MFGGrid.CellFormatting
        ' The grid can raise formatting events before it is bound or while it has no rows, so
        ' those events are ignored here.
        If MFGGrid.Columns.Count = 0 Or MFGGrid.Rows.Count = 0 Then Exit Sub
        Select Case MFGGrid.Columns(e.ColumnIndex).Name
            Case "Status"
                If e.Value IsNot Nothing Then
                    With e
                        ' The cell value is an Object compared against string constants, so only
                        ' an exact, case-sensitive match picks a colour; any other status keeps
                        ' the default style.
                        Select Case .Value
                            Case "UPDATE REQUIRED"
                                .CellStyle.ForeColor = Color.Red
                                .CellStyle.SelectionForeColor = Color.Red
                            Case "Currently Updated"
                                .CellStyle.ForeColor = Color.Green
                                .CellStyle.SelectionForeColor = Color.Green
                            Case "Legacy"
                                .CellStyle.ForeColor = Color.Gray
                                .CellStyle.SelectionForeColor = Color.Gray
                            Case "INSTALLING"
                                .CellStyle.ForeColor = Color.Blue
                                .CellStyle.SelectionForeColor = Color.Blue
                            Case "INSTALLED"
                                .CellStyle.ForeColor = Color.Blue
                                .CellStyle.SelectionForeColor = Color.Blue
                        End Select
                        ' This check runs after the exact matches, so a status that contains
                        ' DOWNLOADING anywhere in its text is also shown in blue.
                        If .Value.ToString.Contains("DOWNLOADING") Then
                            .CellStyle.ForeColor = Color.Blue
                            .CellStyle.SelectionForeColor = Color.Blue
                        End If
                    End With
                End If

            Case "notesbutton"
                ' Reads the hidden Notes column of the same row. Client-mode rows are added
                ' without a Notes value, so that cell holds DBNull, whose text is empty, and falls
                ' into the blank case below.
                Dim mynotes = MFGGrid.Rows(e.RowIndex).Cells("Notes").Value.ToString
                ' For the placeholder text or empty notes, the cell is left blank and unstyled, so
                ' nothing looks clickable.
                If mynotes = "Notes Not Available" Or mynotes = "" Then
                    e.Value = ""
                    Exit Sub
                End If


                With e
                    ' The notesbutton column has no bound data, so the text the user sees comes
                    ' only from this assignment.
                    .Value = "Notes"
                    .CellStyle.ForeColor = Color.Gray
                    .CellStyle.SelectionForeColor = Color.Black
                    .CellStyle.SelectionBackColor = Color.Silver
                    .CellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

                End With

        End Select
    End Sub

    ''' <summary>
    ''' Same colouring as the manufacturer grid, applied to the software grid.
    ''' </summary>
    Private Sub SWGrid_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles SWGrid.CellFormatting
        If SWGrid.Columns.Count = 0 Or SWGrid.Rows.Count = 0 Then Exit Sub
        Select Case SWGrid.Columns(e.ColumnIndex).Name
            Case "Status"
                If e.Value IsNot Nothing Then
                    With e
                        Select Case .Value
                            Case "UPDATE REQUIRED"
                                .CellStyle.ForeColor = Color.Red
                                .CellStyle.SelectionForeColor = Color.Red
                            Case "Currently Updated"
                                .CellStyle.ForeColor = Color.Green
                                .CellStyle.SelectionForeColor = Color.Green
                            Case "Legacy"
                                .CellStyle.ForeColor = Color.Gray
                                .CellStyle.SelectionForeColor = Color.Gray
                            Case "INSTALLING"
                                .CellStyle.ForeColor = Color.Blue
                                .CellStyle.SelectionForeColor = Color.Blue
                            Case "INSTALLED"
                                .CellStyle.ForeColor = Color.Blue
                                .CellStyle.SelectionForeColor = Color.Blue
                        End Select
                        If e.Value.ToString.Contains("DOWNLOADING") Then
                            .CellStyle.ForeColor = Color.Blue
                            .CellStyle.SelectionForeColor = Color.Blue
                        End If
                    End With
                End If
            Case "notesbutton"
                ' The software grid's placeholder is wrapped in center tags, unlike the
                ' manufacturer grid's plain "Notes Not Available". Each grid must therefore be
                ' checked against its own placeholder.
                Dim mynotes = CStr(SWGrid.Rows(e.RowIndex).Cells("Notes").Value)
                If mynotes = "<center>Notes Not Available</center>" Or mynotes = "" Then
                    e.Value = ""
                    Exit Sub
                End If

                With e
                    .Value = "Notes"
                    .CellStyle.ForeColor = Color.Gray
                    .CellStyle.SelectionForeColor = Color.Black
                    .CellStyle.SelectionBackColor = Color.Silver
                    .CellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

                End With

        End Select
    End Sub

    ''' <summary>
    ''' Ends a download run in one of two ways. In either server mode, it empties the download list
    ''' and the install queue, shows the popup as finishing, hides Pause and calls datesini. In
    ''' every other mode, it closes the popup and calls startpn.
    ''' </summary>
    Public Sub DLFinished()
        If SvrMode = True Or StdSvrMode = True Then
            'to fix January 24, 2020 40 item download issue
            MainForm.downloadList1.SelectAll()
            MainForm.downloadList1.RemoveSelections()
            installQueue.Clear()
            frmInstallPopup.lblTitle.Text = "FINISHING DOWNLOADS"

            ' With Maximum set to 1, one PerformStep takes the bar to full, because the value is
            ' capped at Maximum. For example, the default step of 10 moves the value from 0 to 1.
            frmInstallPopup.ProgressBar1.Maximum = 1
            frmInstallPopup.ProgressBar1.PerformStep()
            ' Lets the popup repaint its title and bar before the slower work that follows.
            Application.DoEvents()

            frmInstallPopup.Show()
            btnPause.Visible = False
            Application.DoEvents()
            datesini()

            Application.DoEvents()
        Else
            frmInstallPopup.Close()
            startpn()
        End If

    End Sub


    ''' <summary>
    ''' Both grids are passed, but selectgrid changes only the grid whose tab is currently selected.
    ''' So only the visible list is ticked.
    ''' </summary>
    Private Sub SelectAllToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles mnuSelectAll.Click
        selectgrid(DataTab, MFGGrid, True)
        selectgrid(SWTab, SWGrid, True)
    End Sub

    Private Sub ClearAllToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles mnuClearAll.Click
        selectgrid(DataTab, MFGGrid, False)
        selectgrid(SWTab, SWGrid, False)
    End Sub

    ''' <summary>
    ''' Limited to the manufacturer tab, and it matches rows on the Category column instead of
    ''' Status.
    ''' </summary>
    Private Sub SelectAllCatalogsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles mnuSelectAllCats.Click
        selectstatus(DataTab, MFGGrid, True, "Catalogs", "Category")
    End Sub

    Private Sub SelectAllSymbolsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles mnuSelectAllSyms.Click
        selectstatus(DataTab, MFGGrid, True, "Symbols", "Category")
    End Sub

    ''' <summary>
    ''' The same status text is tried on both tabs, and only the visible tab is affected.
    ''' </summary>
    Private Sub SelectAllNotInstalledToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles mnuSelectAllNotInstalled.Click
        selectstatus(DataTab, MFGGrid, True, "Not Installed", "Status")
        selectstatus(SWTab, SWGrid, True, "Not Installed", "Status")
    End Sub

    ''' <summary>
    ''' The context-menu items call the main-menu handlers, so both menus always do the same thing.
    ''' </summary>
    Private Sub SelectAllCatalogsToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles cmsSelectAllCats.Click
        SelectAllCatalogsToolStripMenuItem_Click(sender, e)
    End Sub

    Private Sub SelectAllSymbolsToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles cmsSelectAllSyms.Click
        SelectAllSymbolsToolStripMenuItem_Click(sender, e)
    End Sub

    Private Sub SelectAllNotInstalledToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles cmsSelectAllNotInstalled.Click
        SelectAllNotInstalledToolStripMenuItem_Click(sender, e)
    End Sub

    Private Sub SelectAllToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles cmsSelectAll.Click
        SelectAllToolStripMenuItem_Click(sender, e)
    End Sub

    Private Sub ClearAllToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles cmsClearAll.Click
        ClearAllToolStripMenuItem_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Runs only when tabpage is the selected tab. Each row whose chosen column exactly equals
    ''' mystatus gets its Checkbox set to selectclear, and every other row keeps its current tick.
    ''' </summary>
    Public Sub selectstatus(tabpage As TabPage, mydatagrid As DataGridView, selectclear As Boolean, mystatus As String, column As String)
        If TabControl1.SelectedTab Is tabpage Then


            For i = 0 To mydatagrid.RowCount - 1

                ' String.Equals(Object) is true only for a String with the same characters, so
                ' DBNull and differently-cased text never match. For example, mystatus "Symbols"
                ' on column "Category" ticks the Symbols rows and leaves the Catalogs rows as they
                ' are.
                If mystatus.Equals(mydatagrid.Rows(i).Cells(column).Value) Then mydatagrid.Rows(i).Cells("Checkbox").Value = selectclear
            Next

        End If

    End Sub

    ''' <summary>
    ''' Sets every row's Checkbox on the grid of the selected tab to selectorclear.
    ''' </summary>
    Public Sub selectgrid(tabpage As TabPage, mydatagrid As DataGridView, selectorclear As Boolean)

        If TabControl1.SelectedTab Is tabpage Then
            TabControl1.Focus()
            For i = 0 To mydatagrid.RowCount - 1
                mydatagrid.Rows(i).Cells("Checkbox").Value = selectorclear
                ' Yields to the message loop after each row so the grid redraws as it goes; the
                ' time this takes grows with the number of rows.
                Application.DoEvents()
            Next

        End If

    End Sub

    ''' <summary>
    ''' Ticks the rows that need updating on whichever of the two tabs is visible.
    ''' </summary>
    Private Sub SelectAllUpdateRequiredToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SelectAllUpdateRequiredToolStripMenuItem.Click
        selectstatus(DataTab, MFGGrid, True, "UPDATE REQUIRED", "Status")
        selectstatus(SWTab, SWGrid, True, "UPDATE REQUIRED", "Status")
    End Sub

    Private Sub SelectAllUpdateRequiredToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles SelectAllUpdateRequiredToolStripMenuItem1.Click
        selectstatus(DataTab, MFGGrid, True, "UPDATE REQUIRED", "Status")
        selectstatus(SWTab, SWGrid, True, "UPDATE REQUIRED", "Status")
    End Sub

    ''' <summary>
    ''' Starts a full reload. It blocks the UI with wait cursors, hidden grids, a loading display
    ''' and disabled controls, then hands the data building to the background worker.
    ''' bgwrkLoadData_Complete later restores the UI. If a load is already running, the call does
    ''' nothing.
    ''' </summary>
    Public Sub Dataload()

        If bgwrkLoadData.IsBusy Then
            Exit Sub
        Else
            'home screens

            Me.Cursor = Cursors.WaitCursor
            MFGGrid.Cursor = Cursors.WaitCursor
            SWGrid.Cursor = Cursors.WaitCursor
            DataTab.Cursor = Cursors.WaitCursor
            SWTab.Cursor = Cursors.WaitCursor
            Application.DoEvents()
            MFGGrid.Visible = False
            SWGrid.Visible = False
            Loading_Create()
            Application.DoEvents()
            btnUpdate.Enabled = False
            mnuStrip.Enabled = False
            NotifyIcon1.Text = "Loading..."
            Application.DoEvents()
            StartDLManager(True)
            ' DoWork adds its columns to these tables. New, empty tables are needed on each load,
            ' because adding the same column names to the previous tables would throw.
            maintable = New DataTable
            swmaintable = New DataTable
            If bgwrkLoadData.IsBusy = False Then bgwrkLoadData.RunWorkerAsync()

        End If
    End Sub

    ''' <summary>
    ''' Builds both tables off the UI thread, so it does not touch the grids. Each half has its own
    ''' Try, so a failure while building the manufacturer table is logged and the software table is
    ''' still built.
    ''' </summary>
    Private Sub bgwrkLoadData_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgwrkLoadData.DoWork

        Try
            GetPaths()
            GetMode()
            ' The manufacturer table has 18 columns: six visible, ten download links (dllink to
            ' dllink10), the section key in mfg, and Notes.
            With maintable
                .Columns.Add("Checkbox", GetType(Boolean))
                .Columns.Add("Manufacturer", GetType(String))
                .Columns.Add("Category", GetType(String))
                .Columns.Add("Installed", GetType(String))
                .Columns.Add("New", GetType(String))
                .Columns.Add("Status", GetType(String))
                .Columns.Add("dllink", GetType(String))
                For x = 2 To 10
                    .Columns.Add("dllink" & x, GetType(String))
                Next
                .Columns.Add("mfg", GetType(String))
                .Columns.Add("Notes", GetType(String))

            End With


            ' In client mode, rows come from the Dates.ini that a server wrote to the shared
            ' location, instead of from the web service.
            If ClientMode = True Then
                'reads a given location that has been writen to by the server.
                Dim dates As String = My.Settings.Server & "\Dates.ini"
                ' A missing file or key gives "0", so the loop does not run and the table stays
                ' empty. Text that is not a number makes CInt throw, and the Catch logs it.
                Dim numfields As Integer = CInt(ReadINI(dates, "Data", "NUMENTRIES", "0"))
                Dim mycat As String

                For i = 1 To numfields

                    Dim cnew As Boolean = False
                    Dim snew As Boolean = False

                    ' Each numbered key 1..NUMENTRIES under [Data] names a section; the catalog
                    ' and symbol details are read from that section.
                    mycat = ReadINI(dates, "Data", CStr(i), "")
                    Dim mfg As String = ReadINI(dates, mycat, "CatalogName", "NA")
                    Dim catdate As String = ReadINI(dates, mycat, "CatalogDate", "NA")
                    Dim catdlurl As String = ReadINI(dates, mycat, "CatalogFile", "")
                    Dim symname As String = ReadINI(dates, mycat, "SymbolsName", "NA")
                    Dim symdate As String = ReadINI(dates, mycat, "SymbolsDate", "NA")
                    Dim sym1dlurl As String = ReadINI(dates, mycat, "SymbolsFile", "")
                    Dim sym2dlurl As String = ReadINI(dates, mycat, "SymbolsFile2", "")
                    Dim sym3dlurl As String = ReadINI(dates, mycat, "SymbolsFile3", "")
                    Dim sym4dlurl As String = ReadINI(dates, mycat, "SymbolsFile4", "")
                    Dim sym5dlurl As String = ReadINI(dates, mycat, "SymbolsFile5", "")
                    Dim sym6dlurl As String = ReadINI(dates, mycat, "SymbolsFile6", "")
                    Dim sym7dlurl As String = ReadINI(dates, mycat, "SymbolsFile7", "")
                    Dim sym8dlurl As String = ReadINI(dates, mycat, "SymbolsFile8", "")
                    Dim sym9dlurl As String = ReadINI(dates, mycat, "SymbolsFile9", "")
                    Dim sym10dlurl As String = ReadINI(dates, mycat, "SymbolsFile10", "")

                    ' Installed dates come from the local installed-ini files in the pscat and
                    ' pscad folders, looked up by the section key.
                    Dim catinstdate As String = GetInstalledDate(mycat, pscat & "\PSCatalogsInstalled.ini")

                    Dim syminstdate As String = GetInstalledDate(mycat, pscad & "\PSSymbolsInstalled.ini")

                    ' CompareDates returns the status text. "UPDATE REQUIRED" ticks the row in
                    ' advance, which together with the sort below puts that row at the top.
                    Dim catstatus As String = CompareDates(catinstdate, catdate, mfg, "Catalogs")
                    Dim symstatus As String = CompareDates(syminstdate, symdate, symname, "Symbols")


                    If catstatus = "UPDATE REQUIRED" Then cnew = True
                    If symstatus = "UPDATE REQUIRED" Then snew = True

                    ' The "NA" default means the section had no CatalogDate, so no row is added. A
                    ' catalog row has only one link, so the other nine link cells get empty
                    ' strings, and Notes is not supplied and stays DBNull.
                    If catdate <> "NA" Then maintable.Rows.Add(cnew, mfg, "Catalogs", catinstdate, catdate, catstatus, catdlurl, "", "", "", "", "", "", "", "", "", mycat)
                    ' A symbols row fills all ten link columns, from SymbolsFile to SymbolsFile10.
                    If symdate <> "NA" Then maintable.Rows.Add(snew, symname, "Symbols", syminstdate, symdate, symstatus, sym1dlurl, sym2dlurl, sym3dlurl, sym4dlurl, sym5dlurl, sym6dlurl, sym7dlurl, sym8dlurl, sym9dlurl, sym10dlurl, mycat)

                Next
            Else
                DeleteFile("downloads.xml", False)
                Dim str As String = ""
                ' The beta script is used when either beta flag is set.
                If isBeta = True Or isBetaLocal = True Then
                    str = GetPHP("http://www.lanlevel.com/scripts/PNotifyDataBeta.php")
                Else
                    str = GetPHP("http://www.lanlevel.com/scripts/PNotifyData.php")
                End If

                Dim Oarr() As String
                ' The response is split into records on ';' and each record into fields on '|'.
                Oarr = str.Split(";"c)

                ' Split always returns at least one element, so this test always passes. An empty
                ' response becomes one empty record whose first field is not "0", so it adds no
                ' row.
                If Oarr.Length > 0 Then
                    For x As Integer = 0 To Oarr.Length - 1
                        Dim myrow() As String = Oarr(x).Split("|"c)
                        ' Only records whose first field is "0" are used. Fields: 1 catalog name,
                        ' 2 symbol name, 3 section key, 4 and 5 published dates, 6 catalog link,
                        ' 7–16 symbol links, 17 and 18 notes. A record with fewer than 19 fields
                        ' throws, which skips the sort and the mainbak copy for this load.
                        If myrow(0) = "0" Then

                            Dim cnew As Boolean = False
                            Dim snew As Boolean = False
                            Dim mfg As String = myrow(1)
                            Dim symname As String = myrow(2)
                            Dim mycat As String = myrow(3)
                            Dim catdate As String = myrow(4)
                            Dim symdate As String = myrow(5)
                            Dim catdlurl As String = myrow(6)
                            Dim sym1dlurl As String = myrow(7)
                            Dim sym2dlurl As String = myrow(8)
                            Dim sym3dlurl As String = myrow(9)
                            Dim sym4dlurl As String = myrow(10)
                            Dim sym5dlurl As String = myrow(11)
                            Dim sym6dlurl As String = myrow(12)
                            Dim sym7dlurl As String = myrow(13)
                            Dim sym8dlurl As String = myrow(14)
                            Dim sym9dlurl As String = myrow(15)
                            Dim sym10dlurl As String = myrow(16)


                            Dim catnotes = myrow(17)
                            Dim symnotes = myrow(18)
                            Dim catinstdate As String = ""
                            Dim syminstdate As String = ""
                            ' In either server mode, the "installed" date is the one recorded in
                            ' the shared Dates.ini, so the status compares what the server has
                            ' published against what is online. Other modes use the local
                            ' installed files.
                            If SvrMode = True Or StdSvrMode = True Then
                                Dim fdates As String
                                fdates = My.Settings.Server & "\Dates.ini"
                                catinstdate = ReadINI(fdates, mycat, "CatalogDate", "")
                                syminstdate = ReadINI(fdates, mycat, "SymbolsDate", "")
                            Else
                                catinstdate = GetInstalledDate(mycat, pscat & "\PSCatalogsInstalled.ini")
                                syminstdate = GetInstalledDate(mycat, pscad & "\PSSymbolsInstalled.ini")
                            End If
                            Dim catstatus As String = CompareDates(catinstdate, catdate, mfg, "Catalogs")
                            Dim symstatus As String = CompareDates(syminstdate, symdate, symname, "Symbols")

                            If catstatus = "UPDATE REQUIRED" Then cnew = True
                            If symstatus = "UPDATE REQUIRED" Then snew = True

                            ' A row is added only when its published date is neither "NA" nor
                            ' empty. Names are shown in uppercase.
                            If catdate <> "NA" And catdate <> "" Then maintable.Rows.Add(cnew, mfg.ToUpper, "Catalogs", catinstdate, catdate, catstatus, catdlurl, "", "", "", "", "", "", "", "", "", mycat, catnotes)
                            If symdate <> "NA" And symdate <> "" Then maintable.Rows.Add(snew, symname.ToUpper, "Symbols", syminstdate, symdate, symstatus, sym1dlurl, sym2dlurl, sym3dlurl, sym4dlurl, sym5dlurl, sym6dlurl, sym7dlurl, sym8dlurl, sym9dlurl, sym10dlurl, mycat, symnotes)
                        End If
                    Next
                End If
                ' DiscontinuedMFG is called only when the web service returned text. Each call
                ' gets the local installed file for its category together with the table.
                If str <> "" Then
                    DiscontinuedMFG(pscat & "\PSCatalogsInstalled.ini", maintable, "Catalogs")
                    DiscontinuedMFG(pscad & "\PSSymbolsInstalled.ini", maintable, "Symbols")
                End If

            End If

            ' Rows are sorted ticked first, then by status and then by name. ToTable turns that
            ' view into a new table, and mainbak keeps a separate copy of the result.
            maintable.DefaultView.Sort = "Checkbox DESC,Status ASC,Manufacturer ASC"
            maintable = maintable.DefaultView.ToTable
            mainbak = maintable.Copy
            Application.DoEvents()
        Catch ex As Exception
            WriteErrorLog("bgwrkLoadData_DoWork", ex.ToString)
        End Try

        Try
            ' The software table has eight columns; File and Notes are hidden later in the grid.
            With swmaintable
                .Columns.Add("Checkbox", GetType(Boolean))
                .Columns.Add("Name", GetType(String))
                .Columns.Add("Version", GetType(String))
                .Columns.Add("Installed", GetType(String))
                .Columns.Add("New", GetType(String))
                .Columns.Add("Status", GetType(String))
                .Columns.Add("File", GetType(String))
                .Columns.Add("Notes", GetType(String))

            End With
            Dim strSW As String = ""
            If isBeta = True Or isBetaLocal = True Then
                strSW = GetPHP("http://www.lanlevel.com/scripts/PNotifySWBeta.php")
            Else
                strSW = GetPHP("http://www.lanlevel.com/scripts/PNotifySW.php")
            End If

            Dim OarrSW() As String
            ' Software records are split on ';' and each record into fields on ','.
            OarrSW = strSW.Split(";"c)

            If OarrSW.Length > 0 Then

                ' The loop stops one short of the last element, which is the empty text after a
                ' trailing ';'. For example, "a;b;" splits into three parts, and only indexes 0
                ' and 1 are read. An empty response gives one part, so the loop does not run.
                For sw As Integer = 0 To OarrSW.Length - 2
                    ' Fields used: 0 friendly name, 1 section name, 3 published date, 4 file, 5
                    ' notes and 6 status. Version and installed date come from the swpointer ini,
                    ' under the section named by field 1.
                    Dim myrow() As String = OarrSW(sw).Split(","c)
                    Dim new1 As Boolean = False
                    Dim SWFriendlyName = myrow(0)
                    Dim SWName = myrow(1)
                    Dim SWVersion = ReadINI(swpointer, SWName, "Version", "")
                    Dim SWInstalled = ReadINI(swpointer, SWName, "Date", "")
                    Dim SWDate = myrow(3)
                    Dim SWFile = myrow(4)
                    Dim SWNotes = myrow(5)
                    Dim SWStatus = myrow(6)

                    Dim SWCompare As String

                    ' When there is no friendly name, the section name is used both for display
                    ' and for the date comparison.
                    If SWFriendlyName = "" Then SWFriendlyName = SWName

                    SWCompare = CompareDates(SWInstalled, SWDate, SWFriendlyName, "Software")
                    If SWCompare = "UPDATE REQUIRED" Then new1 = True

                    ' All three branches add the same row, so every record appears whether its
                    ' file name mentions 64Bit or 32Bit and whatever is64 is.
                    If SWFile.Contains("64Bit") And is64 = True Then
                        swmaintable.Rows.Add(new1, SWFriendlyName.ToUpper, SWVersion, SWInstalled, SWDate, SWCompare, SWFile, SWNotes)
                    ElseIf SWFile.Contains("32Bit") And is64 = False Then
                        swmaintable.Rows.Add(new1, SWFriendlyName.ToUpper, SWVersion, SWInstalled, SWDate, SWCompare, SWFile, SWNotes)
                    Else
                        swmaintable.Rows.Add(new1, SWFriendlyName.ToUpper, SWVersion, SWInstalled, SWDate, SWCompare, SWFile, SWNotes)
                    End If
                Next

            End If

            ' Same ordering as the manufacturer table: ticked first, then status, then name.
            swmaintable.DefaultView.Sort = "Checkbox DESC,Status ASC,Name ASC"
            swmaintable = swmaintable.DefaultView.ToTable
            swmainbak = swmaintable.Copy
        Catch ex As Exception
            WriteErrorLog("bgwrkLoadData_DoWork", ex.ToString)
        End Try

    End Sub


    ''' <summary>
    ''' Runs on the UI thread after DoWork finishes. It binds both tables, sets column layout,
    ''' restores the menu checks, applies filtering, updates titles and then re-enables the UI.
    ''' </summary>
    Private Sub bgwrkLoadData_Complete(sender As Object, e As RunWorkerCompletedEventArgs) Handles bgwrkLoadData.RunWorkerCompleted
        ' The unbound notesbutton column is removed before rebinding and added again afterwards.
        ' This keeps it as the last column and stops each reload from adding another copy.
        If MFGGrid.Columns.Contains("notesbutton") Then MFGGrid.Columns.Remove("notesbutton")
        ' When the load produced no manufacturer rows, the grid keeps its previous DataSource and
        ' layout.
        If maintable.Rows.Count <> 0 Then
            With MFGGrid
                .DataSource = maintable
                .Columns("Checkbox").HeaderText = ""
                .Columns("Checkbox").ReadOnly = False
                .Columns("Checkbox").Width = 60
                .Columns("Manufacturer").AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
                .Columns("Manufacturer").ReadOnly = True
                .Columns("Category").Width = 80
                .Columns("Category").ReadOnly = True
                .Columns("Installed").Width = 83
                .Columns("Installed").ReadOnly = True
                .Columns("New").Width = 83
                .Columns("New").ReadOnly = True
                .Columns("Status").Width = 140
                .Columns("Status").ReadOnly = True
                ' The ten link columns, the section key and Notes stay in the bound table for
                ' other code to read, but are hidden from the user.
                .Columns("dllink").Visible = False
                .Columns("dllink2").Visible = False
                .Columns("dllink3").Visible = False
                .Columns("dllink4").Visible = False
                .Columns("dllink5").Visible = False
                .Columns("dllink6").Visible = False
                .Columns("dllink7").Visible = False
                .Columns("dllink8").Visible = False
                .Columns("dllink9").Visible = False
                .Columns("dllink10").Visible = False
                .Columns("mfg").Visible = False
                .Columns("Notes").Visible = False
                .AlternatingRowsDefaultCellStyle.SelectionBackColor = Color.WhiteSmoke

            End With
        End If
        ' NotesButton builds a new column on each call, so each grid gets its own instance.
        MFGGrid.Columns.Add(NotesButton)

        If SWGrid.Columns.Contains("notesbutton") Then SWGrid.Columns.Remove("notesbutton")
        With SWGrid
            ' Unlike the manufacturer grid, the software grid is rebound even when the table has
            ' no rows.
            .DataSource = swmaintable
            .Columns("Checkbox").HeaderText = ""
            .Columns("Checkbox").ReadOnly = False
            .Columns("Checkbox").Width = 60
            .Columns("Name").ReadOnly = True
            .Columns("Name").AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .Columns("Version").Width = 80
            .Columns("Version").ReadOnly = True
            .Columns("Installed").Width = 83
            .Columns("Installed").ReadOnly = True
            .Columns("New").Width = 83
            .Columns("New").ReadOnly = True
            .Columns("Status").Width = 140
            .Columns("Status").ReadOnly = True
            .Columns("File").Visible = False
            .Columns("Notes").Visible = False
            .AlternatingRowsDefaultCellStyle.SelectionBackColor = Color.WhiteSmoke
        End With
        SWGrid.Columns.Add(NotesButton)

        ' The menu check states are restored from settings before filterview runs.
        mnuShowNotInstalled.Checked = My.Settings.shownotinst
        mnuShowCurrent.Checked = My.Settings.showcurrent
        mnuShowCats.Checked = My.Settings.showcats
        mnuShowSyms.Checked = My.Settings.showsyms
        mnuShowLegacy.Checked = My.Settings.showlegacy


        filterview(maintable)
        UpdateTabText()
        SetTitleBars()
        mnuStrip.Enabled = True
        btnUpdate.Enabled = True
        ' The update button stays disabled only when both grids are empty after filtering.
        If MFGGrid.RowCount = 0 And SWGrid.RowCount = 0 Then btnUpdate.Enabled = False
        Loading_Remove()
        Application.DoEvents()
        MFGGrid.Visible = True
        SWGrid.Visible = True
        ' notify is reset after use, so the notification appears once per request.
        If notify = True Then
            notification()
            notify = False
        End If
        ' When isMax is set, the window is brought back to normal size and shown in the taskbar.
        If isMax = True Then
            Me.WindowState = FormWindowState.Normal
            ShowInTaskbar = True
            Me.Visible = True
            Me.Show()

        End If

        Me.Cursor = Cursors.Default
        MFGGrid.Cursor = Cursors.Default
        SWGrid.Cursor = Cursors.Default
        DataTab.Cursor = Cursors.Default
        SWTab.Cursor = Cursors.Default
        Application.DoEvents()
        NotifyIcon1.Text = "ProjectNotify"
        ' Records when this load finished.
        refreshtime = Date.Now
    End Sub

    ''' <summary>
    ''' Builds the Notes column. Its DataPropertyName matches no column in either table, so its
    ''' cells have no bound value. The text and style come entirely from the CellFormatting
    ''' handlers, based on each row's Notes cell.
    ''' </summary>
    Function NotesButton() As DataGridViewTextBoxColumn
        NotesButton = New DataGridViewTextBoxColumn()
        With NotesButton
            .Name = "notesbutton"
            .HeaderText = "Notes"
            .DataPropertyName = "notesbutton"
            .Width = 60
            .ReadOnly = True
        End With
    End Function

End Class
End Namespace
