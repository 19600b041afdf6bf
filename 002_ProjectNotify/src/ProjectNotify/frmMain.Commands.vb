' Handles the ribbon form's commands. It re-themes every ribbon icon from named resources, builds
' catalogue-deletion and repair requests from checked grid or table rows and passes them to the
' service client, opens or emails the log files, and shows a rotating loading overlay. Deletion
' locks the window with LockGUI before SendRemoveCatalogs calls the service, and only a failed
' call unlocks it here. ShowLoading and HideLoading share the loading, loadingStatus, frame and
' timer fields. ShowLoading creates these lazily and reuses them, and HideLoading disposes them
' and sets them back to Nothing so the next ShowLoading builds them afresh.
Imports System.ServiceModel
Imports System.IO
Imports Configura.Installer.Update
Imports Newtonsoft.Json
Imports C1.Win.C1FlexGrid
Imports C1.Framework
Imports System.Drawing
Imports System.Runtime
Imports System.Drawing.Imaging
Imports Configura.Helpers
Imports C1.C1Excel
Imports C1.Win.C1Tile
Imports C1.Win.Ribbon
Imports Microsoft.Win32
Imports System.Drawing.Drawing2D
Imports System.Data.SqlClient
Imports System.ServiceProcess
Imports System.Threading
Imports Squirrel
Imports System.Environment
Imports System.Deployment.Application
Imports Configura.Lib

Namespace ProjectNotify
Partial Public Class frmMain
    Inherits C1.Win.Ribbon.C1RibbonForm

    ''' <summary>
    ''' SetIcons swaps this picture box's image between the white and black license icon to match
    ''' the theme.
    ''' </summary>
    Private WithEvents picNotes As System.Windows.Forms.PictureBox

#Region "Icon Management"
    ''' <summary>
    ''' Reloads every ribbon icon for the current theme by looking up resources named after each
    ''' button, so it can be called again after the theme setting changes. Each icon set is cleared
    ''' before it is filled, so repeated calls do not pile up icons. Any exception is caught and
    ''' logged, which can leave the ribbon only partly updated.
    ''' </summary>
    Public Sub SetIcons()

        Dim _darkMode As Boolean

        Try
            _darkMode = My.Settings.isDarkTheme

            Dim s As String
            Dim b As String
            Dim btn() As RibbonButton = New RibbonButton() {ribContact, ribDefaultWindow, ribEventViewer, ribOpenLogs, ribEmailLogs, ribGroupByAlpha, ribGroupByCat_Installed, ribGroupByInstalled, ribGroupByVer_Installed, ribLicense, ribOpenTray, ribRefresh, ribRefreshLogos, ribStatus, ribYouTube2, ribExit, MinimizeRibbonButton, ExpandRibbonButton}

            ' Suffix used in resource names. For example, in dark mode ribRefresh looks up
            ' "ribRefresh32W" and "ribRefresh16W", and in light mode it looks up the "B" pair.
            Dim fixIn As String = "B"
            If _darkMode Then
                fixIn = "W"
            End If

            For Each ribButt As RibbonButton In btn
                s = ribButt.Name + "32" + fixIn
                b = ribButt.Name + "16" + fixIn
                ' GetObject returns Nothing when no resource has that name, so a button without
                ' matching resources yields Nothing here instead of an error.
                Dim icon32 As Image = My.Resources.ResourceManager.GetObject(s)
                Dim icon16 As Image = My.Resources.ResourceManager.GetObject(b)

                ribButt.IconSet.Clear()
                ' A button with neither resource keeps an empty icon set. If at least one size
                ' exists, both sizes are added, each with whatever the lookup returned.
                If icon32 Is Nothing And icon16 Is Nothing Then
                Else
                    ribButt.IconSet.Add(New C1BitmapIcon(Nothing, New Size(32, 32), Color.Transparent, icon32))
                    ribButt.IconSet.Add(New C1BitmapIcon(Nothing, New Size(16, 16), Color.Transparent, icon16))
                End If
            Next

            ' The About button uses the same application image for both sizes in either theme.
            ribAbout.IconSet.Clear()
            ribAbout.IconSet.Add(New C1BitmapIcon(Nothing, New Size(32, 32), Color.Transparent, My.Resources.Notify))
            ribAbout.IconSet.Add(New C1BitmapIcon(Nothing, New Size(16, 16), Color.Transparent, My.Resources.Notify))

            If _darkMode Then
                picNotes.Image = My.Resources.ribLicense32W
            Else
                picNotes.Image = My.Resources.ribLicense32B
            End If

            ' The three menu buttons are rebuilt rather than re-iconed, because
            ' ClearAndDisposeItems disposes the instances these fields held before.
            ribMenu.LeftPaneItems.ClearAndDisposeItems()
            ribSettings = New RibbonButton
            ribSettings.IconSet.Add(New C1BitmapIcon(Nothing, New Size(32, 32), Color.Transparent, My.Resources.ResourceManager.GetObject("ribSettings32" + fixIn)))
            ribSettings.IconSet.Add(New C1BitmapIcon(Nothing, New Size(16, 16), Color.Transparent, My.Resources.ResourceManager.GetObject("ribSettings16" + fixIn)))
            ribSettings.Name = "ribSettings"
            ribSettings.Text = "Settings"

            ribPath = New RibbonButton
            ' Set Data Path deliberately reuses the settings images.
            ribPath.IconSet.Add(New C1BitmapIcon(Nothing, New Size(32, 32), Color.Transparent, My.Resources.ResourceManager.GetObject("ribSettings32" + fixIn)))
            ribPath.IconSet.Add(New C1BitmapIcon(Nothing, New Size(16, 16), Color.Transparent, My.Resources.ResourceManager.GetObject("ribSettings16" + fixIn)))
            ribPath.Name = "ribPath"
            ribPath.Text = "Set Data Path"

            ribServer = New RibbonButton
            ribServer.IconSet.Add(New C1BitmapIcon(Nothing, New Size(32, 32), Color.Transparent, My.Resources.ResourceManager.GetObject("ribServer32" + fixIn)))
            ribServer.IconSet.Add(New C1BitmapIcon(Nothing, New Size(16, 16), Color.Transparent, My.Resources.ResourceManager.GetObject("ribServer16" + fixIn)))
            ribServer.Name = "ribServer"
            ribServer.Text = "Connection to CI Library Warehouse"

            ribMenu.LeftPaneItems.Add(ribSettings)
            ribMenu.LeftPaneItems.Add(ribPath)
            ribMenu.LeftPaneItems.Add(ribServer)


            ribNotifications.SetDarkMode(_darkMode)

            ' Target colour for the recoloured icons below: white on the dark theme, black on the
            ' light one.
            Dim _color As Color
            If _darkMode Then
                _color = Color.White
            Else
                _color = Color.Black
            End If
            ' This must stay after the loop, which has already set these three buttons from their
            ' fixIn resources; this block overwrites them with white or black recolored icons.
            ' Minimize and Expand build both sizes from the 16 pixel resource.
            MinimizeRibbonButton.IconSet.Clear()
            MinimizeRibbonButton.IconSet.Add(New C1BitmapIcon(Nothing, New System.Drawing.Size(32, 32), Color.Transparent, Images.ImageUtil.RecolorIcon(My.Resources.MinimizeRibbonButton16W, _color)))
            MinimizeRibbonButton.IconSet.Add(New C1BitmapIcon(Nothing, New System.Drawing.Size(16, 16), Color.Transparent, Images.ImageUtil.RecolorIcon(My.Resources.MinimizeRibbonButton16W, _color)))
            ExpandRibbonButton.IconSet.Clear()
            ExpandRibbonButton.IconSet.Add(New C1BitmapIcon(Nothing, New System.Drawing.Size(32, 32), Color.Transparent, Images.ImageUtil.RecolorIcon(My.Resources.ExpandRibbonButton16W, _color)))
            ExpandRibbonButton.IconSet.Add(New C1BitmapIcon(Nothing, New System.Drawing.Size(16, 16), Color.Transparent, Images.ImageUtil.RecolorIcon(My.Resources.ExpandRibbonButton16W, _color)))
            ribExit.IconSet.Clear()
            ribExit.IconSet.Add(New C1BitmapIcon(Nothing, New System.Drawing.Size(32, 32), Color.Transparent, Images.ImageUtil.RecolorIcon(My.Resources.ribExit32W, _color)))
            ribExit.IconSet.Add(New C1BitmapIcon(Nothing, New System.Drawing.Size(16, 16), Color.Transparent, Images.ImageUtil.RecolorIcon(My.Resources.ribExit16W, _color)))

        Catch ex As Exception
            ' Errors from anywhere in the theming are reported through the logger instead of being
            ' raised to the caller.
            logger.Error(ex.ToString, ex, True, "Error", Nothing)
        End Try

    End Sub
#End Region
#Region "Advanced Tab"
    ''' <summary>
    ''' The menu's plain delete runs the non-forced removal with its own confirmation prompt.
    ''' </summary>
    Private Sub ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem1.Click
        Call RemoveCatalogs(False)
    End Sub
    ''' <summary>
    ''' Clears the check from each checked level-1 node in the advanced grid. Only node rows are
    ''' touched, and the catalogue rows beneath them have no check state of their own here.
    ''' </summary>
    Private Sub ToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem2.Click
        With fgAdvanced
            For h As Integer = .Rows.Fixed To .Rows.Count - 1
                'only deal with header rows
                If .Rows(h).IsNode Then
                    Dim n As Node = .Rows(h).Node
                    If n.Level = 1 And n.Checked = CheckEnum.Checked Then
                        n.Checked = CheckEnum.Unchecked
                    End If
                End If
            Next
        End With
    End Sub
    ''' <summary>
    ''' Gathers every data row under each checked level-1 node of the advanced grid into one request
    ''' string of "ent;cat;name" entries joined by "|". Rows whose CAT_ID is empty are skipped. For
    ''' example, rows (5, 12, Chairs) and (5, 13, Desks) give "5;12;Chairs|5;13;Desks" once the
    ''' trailing separator is trimmed. The force flag picks the confirmation text and is passed to
    ''' the service.
    ''' </summary>
    Private Sub RemoveCatalogs(ByVal force As Boolean)
        Dim _toDelete As String = ""

        With fgAdvanced

            'loop through all nodes
            For i = .Rows.Fixed To .Rows.Count - 1
                'only deal with header rows
                If .Rows(i).IsNode Then
                    Dim n As Node = .Rows(i).Node
                    'select each enterprise node
                    If n.Level = 1 And n.Checked = CheckEnum.Checked Then
                        'get all items in enterprise node
                        Dim rngClip As CellRange = n.GetCellRange()

                        For r As Integer = rngClip.TopRow To rngClip.BottomRow

                            Dim itm As Row = .Rows(r)

                            If Not itm.IsNode Then
                                Dim _catname As String = itm("CAT_NAME").ToString
                                Dim _catid As String = itm("CAT_ID").ToString
                                Dim _entid As String = itm("ENT_ID").ToString
                                If _catid <> "" Then
                                    _toDelete &= $"{_entid};{_catid};{_catname}|"
                                End If
                            End If

                        Next
                    End If
                End If
            Next

        End With

        ' The string stays empty when no checked node contained a row with a catalogue id, and
        ' that case gets the nothing-selected message instead of a request.
        If _toDelete <> "" Then

            If force Then
                Dim ask As Integer = MsgBox("Are you sure you want to force delete these catalogues? This may use a significant amount of system resources.", MessageBoxButtons.YesNo + MessageBoxIcon.Question)
                If ask = DialogResult.Yes Then
                    LockGUI(False, "Deleting Catalogs")
                    ' The window is locked before the request goes out. TrimEnd strips the final
                    ' "|" left by the loop.
                    SendRemoveCatalogs(_toDelete.TrimEnd("|".ToChar), True)
                End If
            Else
                Dim _msg As String = String.Format("Are you sure you want to delete the selected catalogues?{0}{0}Please make sure to close all running Configura apps including AutoCAD before continuing.", vbNewLine)
                Dim ask As Integer = MsgBox(_msg, MessageBoxButtons.YesNo + MessageBoxIcon.Question)
                If ask = DialogResult.Yes Then
                    LockGUI(False, "Deleting Catalogs")
                    SendRemoveCatalogs(_toDelete.TrimEnd("|".ToChar), False)
                End If
            End If

        Else
            MsgBox("No catalogues were selected to delete.", MessageBoxButtons.OK + MessageBoxIcon.Information)
        End If

    End Sub
    ''' <summary>
    ''' Sends the removal to the service once the window is locked; if the service cannot be
    ''' reached, the failure is reported and the window unlocked again.
    ''' </summary>
    Private Sub SendRemoveCatalogs(catalogs As String, force As Boolean)
        ' On success this method leaves the window locked. UnlockGUI runs here only when the call
        ' throws.
        Try
            CheckFault()
            client.RemoveCatalogs(catalogs, force)
        Catch ex As Exception
            logger.Error($"Error contacting service to delete catalogues: {ex.Message}", ex, True, "Error", Nothing)
            UnlockGUI()
        End Try
    End Sub
    ''' <summary>
    ''' Builds the same "ent;cat;name|" request as RemoveCatalogs, but from every cat_local row of
    ''' one enterprise instead of the grid's checks. The entid value is placed unquoted in the
    ''' Select filter, so it must read as a literal the DataTable expression parser accepts for
    ''' ENT_ID.
    ''' </summary>
    Private Sub RemoveEnterprise(ByVal entid As String, ByVal entname As String)


        Dim _toDelete As String = ""

        For Each dr As DataRow In ds.cat_local.Select(String.Format("ENT_ID={0}", entid))


            Dim _catname As String = dr("CAT_NAME").ToString
            Dim _catid As String = dr("CAT_ID").ToString
            If _catid <> "" Then
                _toDelete &= $"{entid};{_catid};{_catname}|"
            End If

        Next

        If _toDelete <> "" Then
            Dim _msg As String = String.Format("Are you sure you want to delete {0}?{1}{1}Please make sure to close all running Configura apps including AutoCAD or CET before continuing.", entname, vbNewLine)
            Dim ask As Integer = MsgBox(_msg, MessageBoxButtons.YesNo + MessageBoxIcon.Question)
            ' vbYes and DialogResult.Yes share the value 6, so this test matches the other
            ' prompts.
            If ask = vbYes Then
                LockGUI(False, String.Format("Deleting {0}", entname))
                SendRemoveCatalogs(_toDelete.TrimEnd("|".ToChar), False)
            End If
        Else
            MsgBox("No catalogues were selected to delete.", MessageBoxButtons.OK + MessageBoxIcon.Information)
        End If
    End Sub
    ''' <summary>
    ''' Unchecks every enterprise in data_local. AcceptChanges then commits the edits so the rows
    ''' are not left marked as modified.
    ''' </summary>
    Private Sub ToolStripMenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem4.Click

        'uncheck all enterprises
        For Each dr As DataRow In ds.data_local.Select("checkbox=True")
            dr.Item("checkbox") = False
        Next
        ds.data_local.AcceptChanges()

    End Sub
    ''' <summary>
    ''' Sends the ENT_ID of each checked data_local row as one "|"-joined list, for example "3|7"
    ''' for enterprises 3 and 7. With nothing checked, the prompt still appears and an empty list is
    ''' sent. After the request the view switches to the basic tab.
    ''' </summary>
    Private Sub btnRepairData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRepairData.Click
        Dim entList As String = ""

        For Each dr As DataRow In ds.data_local.Select("checkbox=True")
            entList &= dr.Item("ENT_ID").ToString & "|"
        Next

        Dim ask As Integer = MsgBox("Repair data will add the selected enterprises to the download queue and fix missing related files. Are you sure you want to repair the selected enterprises?", MessageBoxButtons.YesNo + MessageBoxIcon.Question)
        If ask = DialogResult.Yes Then
            CheckFault()
            client.RepairData(entList.TrimEnd("|".ToChar))
            C1DockingTab1.SelectedTab = tabBasic
        End If
    End Sub
    Private Sub ribEmailLogs_Click(sender As Object, e As EventArgs) Handles ribEmailLogs.Click
        ' Any earlier zip is removed first, because ZipFile.CreateFromDirectory throws when the
        ' destination file already exists.
        Dim zipPath As String = IO.Path.GetTempPath & "\ConfiguraLogs.zip"
        If IO.File.Exists(zipPath) Then IO.File.Delete(zipPath)
        ' Zips the whole folder that holds the Notify log file, not just that single file.
        IO.Compression.ZipFile.CreateFromDirectory(IO.Path.GetDirectoryName(logger.GetFileName("Notify")), zipPath)

        ' Passes the zip to the MAPI helper, which opens a pre-addressed message for the user to
        ' send.
        Dim outlook As New MAPI
        outlook.AddAttachment(zipPath)
        outlook.AddRecipientTo("support@vendor.example")
        outlook.SendMailPopup("Configura Support Logs", "Attached logs for Configura support.")
    End Sub
    Private Sub ribOpenLogs_Click(sender As Object, e As EventArgs) Handles ribOpenLogs.Click
        ' Process.Start with a file path opens the log in the application associated with its
        ' extension.
        Process.Start(logger.GetFileName("Notify"))
    End Sub
    ''' <summary>
    ''' Opens Event Viewer through mmc, pointed at the configured server and the Application log.
    ''' Quotes are stripped from the setting and the address is then re-wrapped in quotes, so it
    ''' reaches mmc as one argument.
    ''' </summary>
    Private Sub RibbonButton1_Click(sender As Object, e As EventArgs) Handles ribEventViewer.Click
        Dim prc As New Process
        prc.StartInfo.FileName = "mmc"
        prc.StartInfo.Arguments = SystemDirectory & "\eventvwr.msc /computer:" & Chr(34) & Replace(My.Settings.svr_address, Chr(34), "") & Chr(34) & " /c:Application"
        prc.Start()
    End Sub
    ''' <summary>
    ''' Replaces the text box contents with the whole current log file, read in one call.
    ''' </summary>
    Private Sub GetLogs()
        txtLogs.Clear()
        Dim _txt As String = My.Computer.FileSystem.ReadAllText(logger.GetFileName(""))
        _txt &= vbNewLine
        txtLogs.AppendText(_txt)
    End Sub

    Private Sub ToolStripMenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem5.Click
        Call GetLogs()
    End Sub

    Private Sub ClearSortToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearSortToolStripMenuItem.Click
        ' SortFlags.None removes the grid's sort on the current column.
        fgAdvanced.Sort(SortFlags.None, fgAdvanced.Col)
    End Sub

#End Region
#Region "Loading Management"
    ''' <summary>
    ''' Hides the docking tab and overlays a spinning image with a status label centred on the
    ''' splitter panel. Nothing happens when the tab has no parent. Repeat calls reuse both
    ''' controls, re-centre them and update the text. For example, an 800x600 panel and a 64x64
    ''' image put the image at (368, 245), with 45 pixels reserved for the label. The label then
    ''' sits at y = 245 + 64 + 15 = 324.
    ''' </summary>
    Public Sub ShowLoading(Optional ByVal status_message As String = "Loading")


        If C1DockingTab1.Parent IsNot Nothing Then
            C1DockingTab1.Parent.BackColor = tcBasic.BackColor
            C1DockingTab1.Visible = False

            ' The rotated frames are built once, on first use, and kept until HideLoading disposes
            ' them.
            If loading Is Nothing Then
                loading = New PictureBox()
                loading.Parent = C1SplitterPanel3
                loading.Name = "loading"

                If loadingAnimationImages Is Nothing Then
                    InitializeLoadingAnimation()
                End If

                loadingAnimationFrame = 0
                If loadingAnimationImages IsNot Nothing AndAlso loadingAnimationImages.Length > 0 Then
                    loading.Image = loadingAnimationImages(0)
                Else
                    ' This fallback, used when no frames could be built, picks the same theme
                    ' image as InitializeLoadingAnimation.
                    If My.Settings.isDarkTheme Then
                        loading.Image = My.Resources.loadingB
                    Else
                        loading.Image = My.Resources.loadingW
                    End If
                End If
                loading.SizeMode = PictureBoxSizeMode.AutoSize
                loading.Location = New Point((C1SplitterPanel3.Width - loading.Width) \ 2, (C1SplitterPanel3.Height - loading.Height - 45) \ 2)
                loading.BringToFront()

            Else
                loading.Location = New Point((C1SplitterPanel3.Width - loading.Width) \ 2, (C1SplitterPanel3.Height - loading.Height - 45) \ 2)
            End If

            If loadingStatus Is Nothing Then
                loadingStatus = New Label()
                loadingStatus.Name = "lblLoadingStatus"
                loadingStatus.Text = status_message
                loadingStatus.Parent = C1SplitterPanel3
                loadingStatus.Width = C1SplitterPanel3.Width
                loadingStatus.TextAlign = ContentAlignment.MiddleCenter
                loadingStatus.Location = New Point(C1SplitterPanel3.Location.X, loading.Location.Y + loading.Size.Height + 15)
                loadingStatus.BackColor = Color.Transparent
                loadingStatus.ForeColor = myTextColor
                loadingStatus.BringToFront()
            Else
                loadingStatus.Location = New Point(C1SplitterPanel3.Location.X, loading.Location.Y + loading.Size.Height + 15)
            End If

            loadingStatus.Text = status_message
            ' A message carrying the estimated size also fills lblDownloadSize with the remainder.
            ' For example, "Estimated Download Size: 1.2 GB" shows as "1.2 GB".
            If loadingStatus.Text.Contains("Estimated Download Size:") Then
                lblDownloadSize.Text = loadingStatus.Text.Replace("Estimated Download Size: ", "")
            End If

            ' DoEvents lets the overlay paint before the caller carries on with work on the UI
            ' thread.
            StartLoadingAnimation()
            Application.DoEvents()
        End If

    End Sub

    ''' <summary>
    ''' Builds eight frames of the theme's loading image, each rotated about its centre by a further
    ''' 45 degrees (0, 45, … 315). Every frame keeps the original canvas size. On any failure the
    ''' array is set to Nothing, and ShowLoading then falls back to the still image.
    ''' </summary>
    Private Sub InitializeLoadingAnimation()
        Try
            ' Define all frames in the animation
            Dim loadingImage As Image
            If My.Settings.isDarkTheme Then
                loadingImage = My.Resources.loadingB
            Else
                loadingImage = My.Resources.loadingW
            End If

            If loadingImage IsNot Nothing Then
                ' Create 8 rotated frames (for rotating the image)
                ReDim loadingAnimationImages(7)

                For i As Integer = 0 To 7
                    ' Create a new bitmap for this frame
                    Dim bmp As New Bitmap(loadingImage.Width, loadingImage.Height)

                    ' Create a graphics object from this bitmap
                    Using g As Graphics = Graphics.FromImage(bmp)
                        ' Translate to center of the bitmap
                        g.TranslateTransform(CSng(loadingImage.Width / 2), CSng(loadingImage.Height / 2))
                        ' Rotate
                        g.RotateTransform(CSng(i * 45))
                        ' Translate back
                        g.TranslateTransform(-CSng(loadingImage.Width / 2), -CSng(loadingImage.Height / 2))
                        ' Draw the original image
                        g.DrawImage(loadingImage, 0, 0)
                    End Using

                    ' Store the rotated image
                    loadingAnimationImages(i) = bmp
                Next
            End If
        Catch ex As Exception
            ' If something goes wrong, we'll just use the default image
            loadingAnimationImages = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Any running timer is stopped and disposed first, so repeated ShowLoading calls never leave
    ''' two timers advancing the frames. At 100 ms per tick, one full eight-frame turn takes 800 ms.
    ''' </summary>
    Private Sub StartLoadingAnimation()
        Try
            If loadingAnimationTimer IsNot Nothing Then
                loadingAnimationTimer.Stop()
                loadingAnimationTimer.Dispose()
            End If

            loadingAnimationTimer = New System.Windows.Forms.Timer()
            loadingAnimationTimer.Interval = 100  'Adjust speed 
            AddHandler loadingAnimationTimer.Tick, AddressOf LoadingAnimationTick
            loadingAnimationTimer.Start()
        Catch ex As Exception
            ' Silently fail if animation setup fails
        End Try
    End Sub

    ''' <summary>
    ''' Advances one frame only while the picture is visible and frames exist. The modulo wraps
    ''' frame 7 back to 0. An exception stops the timer instead of letting it fail on every tick.
    ''' </summary>
    Private Sub LoadingAnimationTick(sender As Object, e As EventArgs)
        Try
            If loading IsNot Nothing AndAlso loading.Visible AndAlso loadingAnimationImages IsNot Nothing AndAlso loadingAnimationImages.Length > 0 Then
                loadingAnimationFrame = (loadingAnimationFrame + 1) Mod loadingAnimationImages.Length
                loading.Image = loadingAnimationImages(loadingAnimationFrame)
                Application.DoEvents()
            End If
        Catch ex As Exception
            ' If something goes wrong, stop the timer to prevent repeated errors
            If loadingAnimationTimer IsNot Nothing Then
                loadingAnimationTimer.Stop()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Undoes ShowLoading and releases everything it created. The fields are set back to Nothing so
    ''' the next ShowLoading builds fresh controls and frames. The frames are disposed only after
    ''' the picture box that displayed them is gone.
    ''' </summary>
    Public Sub HideLoading()
        C1DockingTab1.Visible = True
        ' Stop and dispose of the animation timer
        If loadingAnimationTimer IsNot Nothing Then
            loadingAnimationTimer.Stop()
            loadingAnimationTimer.Dispose()
            loadingAnimationTimer = Nothing
        End If

        ' Dispose of the loading picture if it exists
        If loading IsNot Nothing Then
            loading.Visible = False
            loading.Dispose()
            loading = Nothing
        End If

        If loadingStatus IsNot Nothing Then
            loadingStatus.Visible = False
            loadingStatus.Dispose()
            loadingStatus = Nothing
        End If

        ' Dispose of any animation frames
        If loadingAnimationImages IsNot Nothing Then
            For Each img As Image In loadingAnimationImages
                If img IsNot Nothing Then
                    img.Dispose()
                End If
            Next
            loadingAnimationImages = Nothing
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Removes the first selected status row's catalogue from ds.status and corrects the counters
    ''' on the enterprise's tile. For example, a tile holding IntValue4 = 2 and IntValue2 = 3, with
    ''' two matching rows of which one has CAT_ID "0", ends at 1 and 2. Its total IntValue5 and
    ''' Text3 then read 3. The tile is unchecked once that total reaches zero or below.
    ''' </summary>
    Private Sub RemoveToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RemoveToolStripMenuItem.Click
        If fgStatus.Rows.Selected.Count = 0 Then
            Exit Sub
        End If

        If fgStatus.Rows.Selected(0) Is Nothing Then
            Exit Sub
        End If
        Dim rowView As DataRowView = DirectCast(fgStatus.Rows.Selected(0).DataSource, DataRowView)

        Dim _catid As String = rowView.Row("CAT_ID").ToString
        Dim _entid As String = rowView.Row("ENT_ID").ToString
        Dim _status As String = rowView.Row("status").ToString
        ' The group key is the first letter of ENT_NAME, so ENT_NAME must be non-empty here, since
        ' Substring(0, 1) throws on an empty name.
        Dim _group As String = rowView.Row("ENT_NAME").ToString.Substring(0, 1)

        Dim _rows() As DataRow = ds.status.Select(String.Format("ENT_ID={0} AND CAT_ID={1}", _entid, _catid))
        ' Only while grouping by installed does the tile sit in "Installed": the tile of an
        ' enterprise with something installed, whatever the row's status (a legacy row reads "Not
        ' Installed").
        If ribGroupByInstalled.Pressed AndAlso tcBasic.Groups("Installed").Tiles(_entid) IsNot Nothing Then
            _group = "Installed"
        Else
            ' Only the parse result matters. A leading digit sends the tile to "0-9", for example
            ' "3M" goes to "0-9" while "Acme" goes to "A".
            Dim dummy As Integer = Nothing
            If Integer.TryParse(_group, dummy) Then
                _group = "0-9"
            End If
        End If

        ' The tile is looked up by ENT_ID inside the chosen group, so the group key worked out
        ' above must match the tile's current group.
        With tcBasic.Groups(_group).Tiles(_entid)
            Dim local_cats As Integer = .IntValue4
            Dim local_prods As Integer = .IntValue2
            For Each dr As DataRow In _rows
                If dr.Item("CAT_ID").ToString = "0" Then
                    local_cats -= 1
                Else
                    local_prods -= 1
                End If
                ' Select returned an array, so marking rows Deleted while looping does not disturb
                ' the iteration.
                dr.Delete()
            Next
            .IntValue2 = local_prods
            .IntValue4 = local_cats
            .IntValue5 = local_prods + local_cats
            .Text3 = .IntValue5.ToString
            If .IntValue5 <= 0 Then
                .Checked = False
            End If
        End With
        ' Clears the grid selection so the removed row is no longer targeted.
        fgStatus.Select(-1, -1)
    End Sub



End Class
End Namespace
