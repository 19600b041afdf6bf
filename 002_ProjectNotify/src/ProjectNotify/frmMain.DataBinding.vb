' Paints and fills the main form's grids from data sent by the service. BindData reads an XML
' schema and an XML payload into a DataSet and copies its named tables into the ds object. It then
' binds four grids while their repainting is suspended, rebuilds the tiles and settles offline,
' lock and login state. The owner-draw handlers run on every cell paint: they colour status text,
' show enterprise names in place of numeric IDs, and write " - TEST", " - LEGACY" or " - DELETE
' PENDING" into the bound CAT_NAME cell according to the DISABLE code. OpenSettings loads a
' settings dictionary from the service, shows it in a dialog, saves the edited values back and
' refreshes the data when certain values change.
Imports System.Globalization
Imports System.IO
Imports ProjectNotify.ServiceReference1
Imports C1.Win.C1Command
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1Themes
Imports C1.Win.Calendar
Imports C1.Win.C1Input
Imports C1.Win.C1Tile
Imports Squirrel
Imports ProjectNotify
Imports System.ServiceModel.Security
Imports C1.Win

Namespace ProjectNotify
Partial Public Class frmMain
    Inherits C1.Win.Ribbon.C1RibbonForm

    ''' <summary>
    ''' Every status-grid cell paint goes through FormatCells; unless a case sets Handled, the grid
    ''' does its own drawing with whatever e.Style is left.
    ''' </summary>
    Private Sub fgStatus_OwnerDrawCell(sender As Object, e As OwnerDrawCellEventArgs) Handles fgStatus.OwnerDrawCell
        FormatCells(fgStatus, e)
    End Sub

    ''' <summary>
    ''' Runs two separate Select blocks on the column name: the first colours the "status" column by
    ''' its text, and the second handles CAT_CODE, DISABLE and CAT_NAME cells.
    ''' </summary>
    Private Sub FormatCells(ByRef mygrid As C1.Win.C1FlexGrid.C1FlexGrid, ByRef e As C1.Win.C1FlexGrid.OwnerDrawCellEventArgs)
            Dim colName As String

            colName = mygrid.Cols(e.Col).Name
            Select Case colName
                Case "status"
                    ' The selected row gets white text here, and each status case below recolours
                    ' only rows that are not RowSel, so white is what the selected row keeps.
                    If mygrid.RowSel = e.Row Then
                        Dim newStyle = mygrid.Styles.Add("DefaultStyle")
                        newStyle.ForeColor = Color.White
                        e.Style = newStyle
                    End If
                    Dim statusText As String
                    ' The colour is chosen from the stored cell value rather than e.Text.
                    statusText = mygrid.Cols(e.Col).Item(e.Row).ToString
                    Select Case statusText
                        Case "Installed"
                            If mygrid.RowSel <> e.Row Then
                                Dim newStyle = mygrid.Styles.Add("InstalledStyle")
                                newStyle.ForeColor = Color.Green
                                e.Style = newStyle
                            End If
                        Case "Update Required"
                            If mygrid.RowSel <> e.Row Then
                                Dim newStyle = mygrid.Styles.Add("RequiredStyle")
                                newStyle.ForeColor = Color.Red
                                e.Style = newStyle
                            End If
                        Case "New"
                            If mygrid.RowSel <> e.Row Then
                                ' This case shares the "RequiredStyle" name with "Update
                                ' Required", but ForeColor is set just before the style is
                                ' assigned, so each paint uses its own case's colour.
                                Dim newStyle = mygrid.Styles.Add("RequiredStyle")
                                newStyle.ForeColor = Color.Blue
                                e.Style = newStyle
                            End If
                    End Select
            End Select

            Select Case colName
                Case "CAT_CODE"
                    If e.Row <> 0 Then 'not header row
                        ' A zero code is shown as blank: the text is cleared, the cell is drawn at
                        ' once, and Handled stops the grid's default drawing, which would show
                        ' "0".
                        If e.Text = "0" Then
                            e.Text = ""
                            e.DrawCell()
                            e.Handled = True
                        End If
                    End If
                Case "DISABLE"
                If e.Row <> 0 Then 'not header row
                    ' DISABLE code 2 writes the suffix into the bound CAT_NAME data, not just the
                    ' display. The Contains check stops repeated paints from appending it again,
                    ' so "Pump" becomes "Pump - TEST" once and stays that way.
                    If e.Text = "2" Then
                        Dim _CAT_NAME As String = mygrid.Cols("CAT_NAME").Item(e.Row).ToString
                        If _CAT_NAME.Contains(" - TEST") = False Then
                            mygrid.Cols("CAT_NAME").Item(e.Row) = _CAT_NAME & " - TEST"
                        End If
                    End If
                End If
            Case "CAT_NAME"
                If e.Row <> 0 Then 'not header row
                    If e.Text.Contains(" - TEST") Then
                        ' Selected rows keep the default look; only unselected test rows get the
                        ' accent colour and bold text.
                        If mygrid.Rows(e.Row).Selected = False Then
                            Dim newstyle = mygrid.Styles.Add("TestStyle")
                            newstyle.ForeColor = Globals.myAccentColor
                            ' The bold font is made once; the style keeps it for later paints.
                            If Not newstyle.Font.Bold Then
                                ' The bold font is built from the current cell font, so it keeps
                                ' that font's family and size.
                                Dim newfont = New Font(e.Style.Font, FontStyle.Bold)
                                newstyle.Font = newfont
                            End If
                            e.Style = newstyle
                        End If
                    End If
                End If
            End Select


    End Sub

    Private Sub fgStatus_AfterDataRefresh(sender As Object, e As System.ComponentModel.ListChangedEventArgs) Handles fgStatus.AfterDataRefresh
        ' With no rows there is nothing to format, so FormatStatusGrid is skipped.
        If fgStatus.Rows.Count = 0 Then
            Exit Sub
        End If
        Me.FormatStatusGrid()
    End Sub

    Private Sub fgAdvanced_Resize(sender As Object, e As EventArgs) Handles fgAdvanced.Resize
        ' Columns are refit on every resize so they keep filling the grid's width.
        ResizeColsToFit(fgAdvanced)
    End Sub

    Private Sub fgAdvanced_OwnerDrawCell(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.OwnerDrawCellEventArgs) Handles fgAdvanced.OwnerDrawCell
        'PAINT ENTERPRISE NAMES

        'y we have to do this inside the paint event? 
        'because we want to be able to filter the grid, which uses the datasource to rebuild it's treeview
        'we can't override enterprise names at the data point or they'll get messed up by the filter
        'so we have to override as late as possible

        Dim colName As String
        ' CAT_NAME cells that hold a number are enterprise IDs; the handler looks them up in
        ' ds.ent_local and draws "Name (N Versions)" instead.
        colName = fgAdvanced.Cols(e.Col).Name
        Select Case colName
            Case "CAT_NAME"
                If e.Row <> 0 Then 'not header row
                    Dim _id As Integer = 0
                    If Integer.TryParse(e.Text, _id) Then
                        ' The filter is built from e.Text only after TryParse succeeded, so the
                        ' expression is always a plain integer comparison.
                        Dim rows_local As DataRow() = Globals.ds.ent_local.Select("ID=" & e.Text)
                        Dim IsNode As Boolean = fgAdvanced.Rows(e.Row).IsNode
                        Dim num_cats As String
                        num_cats = "0"
                        If IsNode = True Then
                            ' N is the number of child nodes of a tree node row. For example, an
                            ' ID row with three child version rows shows "(3 Versions)". Rows that
                            ' are not nodes show 0.
                            num_cats = fgAdvanced.Rows(e.Row).Node.Nodes.Count.ToString
                        End If
                        ' If no enterprise matches the ID, the number is left as it is and the
                        ' grid draws it normally.
                        If rows_local.Count <> 0 Then
                            e.Text = $"{rows_local(0)("ENT_NAME")} ({num_cats} Versions)"
                            e.DrawCell()
                            e.Handled = True
                        End If
                    End If

                    ' This is checked after the ID branch, so e.Text is either the composed
                    ' enterprise name or the catalog name. Test rows are drawn in purple and
                    ' delete-pending rows in red.
                    If e.Text.Contains(" - TEST") Then
                            Dim newstyle1 = fgAdvanced.Styles.Add("TestStyle")
                            newstyle1.ForeColor = Color.FromArgb(&H64, &H26, &H71)
                            e.Style = newstyle1

                    ElseIf e.Text.Contains(" - DELETE PENDING") Then
                        Dim newstyle2 = fgAdvanced.Styles.Add("TestStyle2")
                        newstyle2.ForeColor = Color.Red
                        e.Style = newstyle2
                    End If
                End If
            ' DISABLE codes map to suffixes written into the bound CAT_NAME cell: 2 adds " -
            ' TEST", 4 adds " - LEGACY" and 3 adds " - DELETE PENDING". Each suffix is added only
            ' if it is absent, so repeated paints do not stack it.
            Case "DISABLE"
                If e.Row <> 0 Then 'not header row
                    If e.Text = "2" Then
                        Dim _CAT_NAME As String = fgAdvanced.Cols("CAT_NAME").Item(e.Row).ToString
                        If _CAT_NAME.Contains(" - TEST") = False Then
                            fgAdvanced.Cols("CAT_NAME").Item(e.Row) = _CAT_NAME & " - TEST"
                        End If
                    Else
                        If e.Text = "4" Then
                            Dim _CAT_NAME As String = fgAdvanced.Cols("CAT_NAME").Item(e.Row).ToString
                            If _CAT_NAME.Contains(" - LEGACY") = False Then
                                fgAdvanced.Cols("CAT_NAME").Item(e.Row) = _CAT_NAME & " - LEGACY"
                            End If

                        Else
                            If e.Text = "3" Then
                                Dim _CAT_NAME As String = fgAdvanced.Cols("CAT_NAME").Item(e.Row).ToString
                                If _CAT_NAME.Contains(" - DELETE PENDING") = False Then
                                    fgAdvanced.Cols("CAT_NAME").Item(e.Row) = _CAT_NAME & " - DELETE PENDING"
                                End If
                            End If
                        End If
                    End If
                End If

        End Select

    End Sub

    Private Sub fgLegacy_Resize(sender As Object, e As EventArgs) Handles fgLegacy.Resize
        ResizeColsToFit(fgLegacy)
    End Sub

    Private Sub fgData_Resize(sender As Object, e As EventArgs) Handles fgData.Resize
        ResizeColsToFit(fgData)
    End Sub

    ''' <summary>
    ''' Mirrors the fgAdvanced handler but looks enterprise IDs up in ds.ent_remote, and handles
    ''' only the " - TEST" suffix and style.
    ''' </summary>
    Private Sub fgLegacy_OwnerDrawCell(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.OwnerDrawCellEventArgs) Handles fgLegacy.OwnerDrawCell
        'PAINT ENTERPRISE NAMES
        'y we have to do this inside the paint event?
        'because we want to be able to filter the grid, which uses the datasource to rebuild it's treeview
        'we can't override enterprise names at the data point or they'll get messed up by the filter
        'so we have to override as late as possible

        Dim colName As String
        colName = fgLegacy.Cols(e.Col).Name
        Select Case colName
            Case "CAT_NAME"
                If e.Row <> 0 Then 'not header row
                    Dim _id As Integer = 0
                    If Integer.TryParse(e.Text, _id) Then
                        Dim rows_remote As DataRow() = Globals.ds.ent_remote.Select("ID=" & e.Text)

                        Dim IsNode As Boolean = fgLegacy.Rows(e.Row).IsNode
                        Dim num_cats As String
                        num_cats = "0"
                        If IsNode = True Then
                            num_cats = fgLegacy.Rows(e.Row).Node.Nodes.Count.ToString
                        End If
                        If rows_remote.Count <> 0 Then
                            e.Text = $"{rows_remote(0)("ENT_NAME")} ({num_cats} Versions)"
                            e.DrawCell()
                            e.Handled = True
                        End If
                    End If
                End If
        End Select

        ' This second Select runs even after the ID branch drew the cell. Its CAT_NAME case styles
        ' text containing " - TEST".
        Select Case colName
            Case "DISABLE"
                If e.Row <> 0 Then 'not header row
                    If e.Text = "2" Then
                        Dim _CAT_NAME As String = fgLegacy.Cols("CAT_NAME").Item(e.Row).ToString
                        If _CAT_NAME.Contains(" - TEST") = False Then
                            fgLegacy.Cols("CAT_NAME").Item(e.Row) = _CAT_NAME & " - TEST"
                        End If

                    End If
                End If
            Case "CAT_NAME"
                If e.Row <> 0 Then 'not header row
                    If e.Text.Contains(" - TEST") Then
                        Dim newstyle = fgLegacy.Styles.Add("TestStyle")
                        newstyle.ForeColor = Color.FromArgb(&H64, &H26, &H71)
                        e.Style = newstyle
                    End If
                End If
        End Select

    End Sub

    ''' <summary>
    ''' Makes sure each folder in the list exists. Failures are logged rather than thrown, and the
    ''' function returns True in every case.
    ''' </summary>
    Private Function InitializeSettings() As Boolean
        AppendStatus("Initialize Settings", EventLogEntryType.Information)
        Dim paths As String()
        paths = {images_path}

        For Each path In paths
            ' File.Exists returns False for a directory, so an existing folder reaches
            ' CreateDirectory too, which leaves an existing directory unchanged.
            If Not File.Exists(path) Then
                Try
                    Directory.CreateDirectory(path)
                Catch ex As Exception
                    logger.Error(ex.ToString, ex, True, "Error", Nothing)
                End Try
            End If
        Next

        Return True
    End Function

    Private Sub OpenSettings()
        Try
            CheckFault()
            ' CheckFault runs before each service call. The settings values come back as strings
            ' and are parsed with Convert.ToBoolean, Convert.ToInt32 and Date.Parse.
            Dim settings = client.GetSettings
            Dim frm As New frmSettings
            frm.chkDebug.Checked = My.Settings.isDebug
            frm.chkDarkTheme.Checked = My.Settings.isDarkTheme
            frm.EnableSpeedLimit.Checked = Convert.ToBoolean(settings("EnableSpeedLimit"))
            frm.C1NumericEdit2.Value() = settings("SpeedLimit")
            frm.ManualProxyConfig.Checked = Convert.ToBoolean(settings("ManualProxyConfig"))
            frm.HttpProxy.Text = settings("HttpProxy")
            frm.ProxyPort.Text = settings("ProxyPort")
            frm.ProxyUsername.Text = settings("ProxyUsername")
            frm.ProxyPassword.Text = settings("ProxyPassword")
            frm.chkEnableSched.Checked = Convert.ToBoolean(settings("isScheduleEnabled"))
            ' Schedule is parsed with the invariant culture, which matches the way it is written
            ' back below.
            frm.dtpSchedule2.Value = Date.Parse(settings("Schedule"), CultureInfo.InvariantCulture)
            frm.ent_exceptions = settings("EnterpriseExceptions")
            frm.C1NumericEdit1.Value() = Convert.ToInt32(settings("CatalogRetention"))
            ' SpeedLimit is assigned a second time here, from the Int32 conversion, and this is
            ' the value the dialog opens with.
            frm.C1NumericEdit2.Value() = Convert.ToInt32(settings("SpeedLimit"))
            frm.chkMaterials.Checked = Convert.ToBoolean(settings("IncludeMaterials"))
            frm.chkUseInitialZips.Checked = Convert.ToBoolean(settings("useInitialZips"))
            frm.chkUseTestServers.Checked = Convert.ToBoolean(settings("useTestServers"))
            frm.chkisAnalyticsLocal.Checked = Convert.ToBoolean(settings("isAnalyticsLocal"))

            ' These values are captured before the dialog so they can be compared after OK to
            ' decide whether a data refresh is needed.
            Dim old_enterprise_exceptions = settings("EnterpriseExceptions")
            Dim old_catalog_retention = settings("CatalogRetention")
            If frm.ShowDialog = DialogResult.OK Then
                My.Settings.isDebug = frm.chkDebug.Checked
                My.Settings.isDarkTheme = frm.chkDarkTheme.Checked
                My.Settings.Save()

                ' The theme and icons are reapplied straight away so the dark-theme choice shows
                ' without a restart.
                SetTheme()
                SetIcons()
                C1ThemeController1.Theme = myTheme


                Dim now As DateTime = Date.Now
                Dim SchedTime As DateTime = CDate(frm.dtpSchedule2.Value)
                ' The next run is today at the chosen hour and minute, with the seconds dropped.
                ' If that time has already passed, it moves to tomorrow. For example, at 14:30 a
                ' choice of 09:15 gives tomorrow 09:15, while 16:00 gives today 16:00.
                Dim nextSchedule = New Date(now.Year, now.Month, now.Day, SchedTime.Hour, SchedTime.Minute, 0, 0)
                ' CleanupSchedule is simply the save time, and unlike Schedule it is formatted
                ' with the current culture.
                Dim CleanupSchedule = DateTime.Now
                If nextSchedule.TimeOfDay < DateTime.Now.TimeOfDay Then
                    nextSchedule = nextSchedule.AddDays(1)
                End If

                ' The dictionary holds one entry per key that is sent. MemoryCacheSize and
                ' MaxDownloads are sent empty, while SpeedLimit and CatalogRetention are taken
                ' from the controls' Text rather than their Value.
                Dim new_settings As New Dictionary(Of String, String)
                new_settings.Add("EnableSpeedLimit", frm.EnableSpeedLimit.Checked.ToString)
                new_settings.Add("SpeedLimit", frm.C1NumericEdit2.Text)
                new_settings.Add("MemoryCacheSize", "")
                new_settings.Add("ManualProxyConfig", frm.ManualProxyConfig.Checked.ToString)
                new_settings.Add("HttpProxy", frm.HttpProxy.Text)
                new_settings.Add("ProxyPort", frm.ProxyPort.Text)
                new_settings.Add("ProxyUsername", frm.ProxyUsername.Text)
                new_settings.Add("ProxyPassword", frm.ProxyPassword.Text)
                new_settings.Add("MaxDownloads", "")
                new_settings.Add("isScheduleEnabled", frm.chkEnableSched.Checked.ToString)
                new_settings.Add("Schedule", nextSchedule.ToString(CultureInfo.InvariantCulture))
                new_settings.Add("EnterpriseExceptions", frm.ent_exceptions)
                new_settings.Add("CatalogRetention", frm.C1NumericEdit1.Text)
                new_settings.Add("CleanupSchedule", CleanupSchedule.ToString)
                new_settings.Add("IncludeMaterials", frm.chkMaterials.Checked.ToString)
                new_settings.Add("useInitialZips", frm.chkUseInitialZips.Checked.ToString)
                new_settings.Add("useTestServers", frm.chkUseTestServers.Checked.ToString)
                new_settings.Add("isAnalyticsLocal", frm.chkisAnalyticsLocal.Checked.ToString)

                'save settings to server
                CheckFault()
                client.SaveSettings(new_settings)

                'if any values that require a refresh have changed, refresh! (ignore bandwidth, schedule changes)

                If old_enterprise_exceptions <> frm.ent_exceptions Or old_catalog_retention <> frm.C1NumericEdit1.Text Then
                    RefreshData()
                End If

            End If
        Catch ex As Exception
            ' Any failure in loading, showing or saving the settings is logged, and the form stays
            ' as it was.
            logger.Error(ex.ToString, ex, True, "Error", Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Takes an XML schema and an XML document produced by the service. If the load was cancelled,
    ''' it only unlocks the GUI and leaves the existing bindings untouched.
    ''' </summary>
    Public Sub BindData(result As String, result_schema As String)
        Try
            If isCancelled = True Then
                UnlockGUI()
                Return
            End If
            LockGUI(False, "Processing Data - Updating catalog display")

            AppendStatus("Processing Data - Building catalog interface", EventLogEntryType.Information)
            Dim ds_temp = New DataSet
            ' The schema is read first so the data loads into typed columns; without it, every
            ' column would be read as a string.
            ds_temp.ReadXmlSchema(New StringReader(result_schema))
            ds_temp.ReadXml(New StringReader(result))
            ds = New clsDataSet

            ' A table name missing from the payload gives Nothing. The first use of that table
            ' then throws, and the outer Catch logs the error and force-unlocks the GUI.
            ds.cat_local = ds_temp.Tables.Item("CAT_LOCAL")
            ds.cat_remote = ds_temp.Tables.Item("CAT_REMOTE")
            If ds.cat_remote.Columns.Contains("VER") = True Then
                ds.cat_remote.DefaultView.Sort = "VER ASC"
                ' Remote catalogs are sorted by VER ascending by copying DefaultView into a new
                ' table, which then replaces the unsorted one.
                ds.cat_remote = ds.cat_remote.DefaultView.ToTable
            End If

            ds.ent_local = ds_temp.Tables.Item("ENT_LOCAL") 'data table for enterprises
            ds.ent_remote = ds_temp.Tables.Item("ENT_REMOTE") 'data table for enterprises

            ds.data_local = ds_temp.Tables.Item("DATA_LOCAL")
            ds.data_remote = ds_temp.Tables.Item("DATA_REMOTE")
            ds.data_updates = ds_temp.Tables.Item("DATA_UPDATES")
            ds.cat_updates = ds_temp.Tables.Item("CAT_UPDATES")
            ds.status = ds_temp.Tables.Item("STATUS")
            ds.main_dt = ds_temp.Tables.Item("MAIN") 'main dt table
            ' Repainting of all four grids is suspended during binding, and the Finally block
            ' resumes it in reverse order even if binding throws.
            fgAdvanced.BeginUpdate()
            fgStatus.BeginUpdate()
            fgData.BeginUpdate()
            fgLegacy.BeginUpdate()
            Try
                fgAdvanced.DataSource = ds.cat_local
                FormatMainGrid()
                fgStatus.DataSource = ds.status
                FormatStatusGrid()
                Try
                    ' Only an ArgumentNullException whose ParamName is "provider" is turned into a
                    ' warning here, so binding continues; any other exception goes to the outer
                    ' handler.
                    fgStatus.AutoSizeCols()
                    ' Clearing the selection means no status row matches RowSel in FormatCells, so
                    ' no row is painted white after a rebind.
                    fgStatus.Select(-1, -1)
                Catch ex As ArgumentNullException When ex.ParamName = "provider"
                    logger.Warn("Grid select error caught: " & ex.ToString, False, "Warning")
                End Try
                ' The sort is placed on DefaultView before the grid is bound.
                ds.data_local.DefaultView.Sort = "CAT_NAME ASC"
                fgData.DataSource = ds.data_local
                FormatDataGrid()
                fgLegacy.DataSource = ds.cat_remote
                FormatLegacyGrid()

            Finally
                fgLegacy.EndUpdate()
                fgData.EndUpdate()
                fgStatus.EndUpdate()
                fgAdvanced.EndUpdate()
            End Try
            ' The tile groups are cleared first so LoadBasicTiles does not add the same groups
            ' again.
            tcBasic.Groups.Clear()
            Me.LoadBasicTiles(My.Settings.group_installed)

            ' Check if the service returned empty enterprise data (offline mode)
            CheckOfflineMode()

            ' Restore download progress UI after data refresh
            RestoreDownloadProgressUI()

            ' Update title to reflect current lock status
            UpdateTitleWithLockStatus()

            ' Check if logged in before unlocking GUI
            If Not isLoggedIn Then
                ' When the user is not logged in, ForceUnlockGUI is used instead of UnlockGUI so
                ' the login status is shown.
                ForceUnlockGUI() ' This will handle the proper login status display
            Else
                UnlockGUI()
            End If

            RefreshLoginUI()
        Catch ex As Exception
            ' Any failure while parsing or binding ends here. The GUI is force-unlocked in its own
            ' Try so that an unlocking error is also logged instead of escaping.
            logger.Error("Error reading dataset from service. " & ex.ToString, ex, True, "Error", Nothing)
            Try
                ForceUnlockGUI()
            Catch ex2 As Exception
                logger.Error($"Error unlocking GUI: {ex2.Message}", ex2, True, "Error", Nothing)
            End Try
        End Try

    End Sub

    ''' <summary>
    ''' An empty ds.ent_remote table marks offline mode: the global flag is set, the title suffix is
    ''' added once, and a message box appears on every bind. Otherwise the flag is cleared and the
    ''' suffix is removed from the title.
    ''' </summary>
    Private Sub CheckOfflineMode()
        ' Check if service returned empty enterprise data but still provided other data
        If ds.ent_remote.Rows.Count = 0 Then
            Globals.isOfflineMode = True
            ' If we have local data and some remote data, service likely caught an exception but was able to return partial data
            If Not Me.Text.Contains(" - Offline Mode") Then
                Me.Text = Me.Text & " - Offline Mode"
            End If
            MsgBox("Working in Offline Mode")
        Else
            Globals.isOfflineMode = False
            Me.Text = Me.Text.Replace(" - Offline Mode", "")
        End If

        ' Update title with lock status (preserves any existing login status)
        UpdateTitleWithLockStatus()
    End Sub

End Class
End Namespace
