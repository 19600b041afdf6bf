' Builds the catalog tiles on the main form, draws each tile according to what is installed or
' pending, and keeps a local folder of entity logos current. LoadBasicTiles reads entity rows and
' counts matching rows in the dataset tables. It stores those counts in each tile's IntValue
' fields and the symbol and enhanced flags as non-empty Text2 and Text4. PaintTile reads these
' back on every paint to choose among three templates, all built on GetTileTemplate. Logos come
' from a zip that downloadLogos extracts, and GetLocalLogo reads them, so a logo shows only after
' its PNG is on disk.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Deployment.Application
Imports System.IO
Imports System.Security.Cryptography
Imports System.ServiceModel
Imports C1.C1Excel
Imports C1.Win.Calendar
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1Input
Imports C1.Win.C1Tile
Imports C1.Win.Ribbon
Imports C1.Win.C1Command
Imports ProjectNotify.ServiceReference1
Imports Configura.Download
Imports System.Drawing.Imaging
Imports System.Net
Imports Squirrel
Imports Newtonsoft
Imports System.IO.Compression

Namespace ProjectNotify
Partial Public Class frmMain
    Inherits C1.Win.Ribbon.C1RibbonForm

    ''' <summary>
    ''' Rebuilds every group and tile in tcBasic, grouped by first letter, or with installed
    ''' entities pulled into a leading "Installed" group when groupbyInstalled is True.
    ''' </summary>
    Private Sub LoadBasicTiles(Optional groupbyInstalled As Boolean = False)


        ' Keeps the two ribbon toggles mutually exclusive so they show which grouping is active.
        If groupbyInstalled Then
            ribGroupByInstalled.Pressed = True
            ribGroupByAlpha.Pressed = False
        Else
            ribGroupByInstalled.Pressed = False
            ribGroupByAlpha.Pressed = True
        End If

        ' Groups are cleared and refilled between BeginUpdate and EndUpdate, so the control
        ' redraws once rather than after each added tile.
        tcBasic.BeginUpdate()
        tcBasic.Groups.Clear()
        tcBasic.CellHeight = 40
        ' Records which letters already have a group; it is rebuilt on each call, so groups never
        ' carry over from a previous load.
        alphalist = New List(Of String)()
        ' Tiles are always added to whatever group groupAlpha holds at that moment, so letter
        ' grouping depends on the entity rows arriving ordered by name.
        Dim groupAlpha As New C1.Win.C1Tile.Group
        groupAlpha.Text = "0-9"
        groupAlpha.Name = "0-9"

        Dim groupInstalled As New C1.Win.C1Tile.Group
        ' The Installed group is added before any letter group and forced to index 0, so it sits
        ' first.
        If groupbyInstalled Then
            groupInstalled.Text = "Installed"
            groupInstalled.Name = "Installed"

            tcBasic.Groups.Add(groupInstalled)
            groupInstalled.Index = 0
        End If

        Dim temp_tile As C1.Win.C1Tile.Tile

        Dim default_template As C1.Win.C1Tile.Template
        Dim catCount_sql, datacount_sql, entCatCount_sql As String
        Dim catRows_status, templateRows_status As DataRow()
        Dim catRows_local, dataRows_local As DataRow()

        Dim table_entities As DataTable
        ' Remote entities are preferred; the local table is used only when the remote table has no
        ' rows.
        If ds.ent_remote.Rows.Count = 0 Then
            table_entities = ds.ent_local
        Else
            table_entities = ds.ent_remote
        End If


        For Each dr As DataRow In table_entities.Rows
            Dim ent_name As String = dr("ENT_NAME").ToString
            Dim ent_code As String = dr("ENT_CODE").ToString
            Dim ent_id As String = dr("ID").ToString
            Dim first_letter As String = ent_name.Substring(0, 1)

            Dim symbolsFlag As Boolean = Convert.ToBoolean(dr("HasSymbols"))
            Dim hasFiles As Boolean = Convert.ToBoolean(dr("HasFiles"))
            Dim hasLayers As Boolean = Convert.ToBoolean(dr("HasLayers"))
            Dim hasSymbols As Boolean = Convert.ToBoolean(dr("HasSymbols"))
            Dim hasSwatches As Boolean = Convert.ToBoolean(dr("HasSwatches"))

            'enhancement only if attributes are available
            Dim hasMaterials As Boolean = Convert.ToBoolean(dr("HasMaterials"))

            ' The comparison ignores case, so "apple" and "Apple" share one letter group.
            If Not alphalist.Contains(first_letter, StringComparer.OrdinalIgnoreCase) Then

                Dim i As Integer = 0
                ' A first character that parses as a digit goes to the single "0-9" group instead
                ' of getting its own group.
                If Integer.TryParse(first_letter, i) Then
                    If tcBasic.Groups.Contains("0-9") = False Then
                        tcBasic.Groups.Add(groupAlpha)
                    End If

                Else
                    alphalist.Add(first_letter)
                    groupAlpha = New C1.Win.C1Tile.Group
                    groupAlpha.Text = first_letter
                    groupAlpha.Name = first_letter
                    tcBasic.Groups.Add(groupAlpha)
                End If
            End If

            ' Status rows with a non-zero CAT_ID count as pending catalogs; rows with CAT_ID '0'
            ' are counted separately as pending templates.
            catCount_sql = String.Format("ENT_ID='{0}' AND CAT_ID<>'0'", ent_id)
            catRows_status = ds.status.Select(catCount_sql)

            datacount_sql = String.Format("ENT_ID='{0}' AND CAT_ID='0'", ent_id)
            dataRows_local = ds.data_local.Select(datacount_sql)
            templateRows_status = ds.status.Select(datacount_sql)


            ' Unlike the other filters, this one compares ENT_ID without quotes when selecting
            ' remote catalogs.
            entCatCount_sql = String.Format("ENT_ID={0}", ent_id)
            catRows_local = ds.cat_local.Select(catCount_sql)
            Dim catRows_remote = ds.cat_remote.Select(entCatCount_sql)

            ' An entity with no remote catalogs, no installed catalogs and no installed data gets
            ' no tile at all.
            If catRows_remote.Count = 0 And catRows_local.Count = 0 And dataRows_local.Count = 0 Then
                Continue For
            End If

            ' Enhanced needs symbols, materials and layers together, so an enhanced entity always
            ' has symbols as well.
            Dim isEnhanced As Boolean = False
            If hasSymbols And hasMaterials And hasLayers Then
                isEnhanced = True
            End If

            'create tiles
            temp_tile = New C1.Win.C1Tile.Tile
            With temp_tile

                ' The template is cloned so each tile owns its own copy; PaintTile replaces it
                ' later in any case.
                .Template = GetTileTemplate(isEnhanced, hasSymbols).Clone
                .HorizontalSize = 4
                .VerticalSize = 2
                .Text = String.Format("{0} ({1})", ent_name, ent_code)
                .IntValue = ent_id.ToInt32()
                .Name = ent_id
                .Image = GetLocalLogo(ent_code)
                .Symbol = C1.Win.C1Tile.TileSymbol.Globe
                .Text1 = String.Format("Catalogs Installed: {0} ", catRows_local.Count)
                .Text2 = ""
                ' Text3 holds the pending total; the pending template shows this number over its
                ' badge.
                .Text3 = String.Format("{0}", catRows_status.Count + templateRows_status.Count)
                .Text4 = ""
                If hasSymbols Then
                    .Text2 = String.Format("Data Installed: {0} ", dataRows_local.Count)
                End If
                If isEnhanced Then
                    .Text4 = "Enhanced Data Available"
                End If
                ' These four counts drive PaintTile: 1 is installed catalogs, 2 is pending
                ' catalogs, 3 is installed data and 4 is pending templates.
                .IntValue1 = catRows_local.Count
                .IntValue2 = catRows_status.Count
                .IntValue3 = dataRows_local.Count
                .IntValue4 = templateRows_status.Count

                .IntValue5 = catRows_status.Count + templateRows_status.Count
                ' A tile is checked whenever anything is pending for it.
                If catRows_status.Count <> 0 Or templateRows_status.Count <> 0 Then
                    .Checked = True
                End If

            End With
            AddHandler temp_tile.Paint, AddressOf PaintTile

            ' A tile counts as installed if it has installed catalogs or installed data. For
            ' example, 0 catalogs and 3 data rows still places it in the Installed group.
            If groupbyInstalled Then
                If temp_tile.IntValue1 <> 0 Or temp_tile.IntValue3 <> 0 Then
                    'installed
                    groupInstalled.Tiles.Add(temp_tile)
                Else
                    ' not installed
                    groupAlpha.Tiles.Add(temp_tile)
                End If
            Else
                groupAlpha.Tiles.Add(temp_tile)
            End If

        Next

        tcBasic.EndUpdate()
        ' Called after EndUpdate, once all groups exist.
        LoadAlphabet()
    End Sub

    ''' <summary>
    ''' Chooses the template on every paint from the counts stored on the tile, so changing
    ''' IntValue1–5 or Text2/Text4 changes how the tile looks.
    ''' </summary>
    Private Sub PaintTile(sender As Object, e As PaintEventArgs)
        Dim LTile As C1.Win.C1Tile.Tile
        LTile = CType(sender, C1.Win.C1Tile.Tile)
        LTile.Template = Nothing
        Dim isEnhanced As Boolean = False
        Dim hasSymbols As Boolean = False
        ' The flags are recovered from text, since LoadBasicTiles fills Text2 and Text4 only when
        ' the matching flag is set.
        If LTile.Text2 <> "" Then
            hasSymbols = True
        End If

        If LTile.Text4 <> "" Then
            isEnhanced = True
        End If

        ' The Installed look needs at least one installed catalog and nothing pending. For
        ' example, 2 installed with 0 pending shows the check, while 2 installed with 1 pending
        ' shows the pending badge. Installed data alone (IntValue3) never qualifies.
        If LTile.IntValue2 = 0 And LTile.IntValue1 <> 0 And LTile.IntValue4 = 0 Then
            LTile.Template = GetTileInstalledTemplate(isEnhanced, hasSymbols)
        Else
            ' IntValue5 is the pending sum, so a non-zero value here means some catalog or
            ' template is pending.
            If LTile.IntValue5 = 0 Then
                'no pending
                LTile.Template = GetTileTemplate(isEnhanced, hasSymbols)
            Else
                LTile.Template = GetTilePendingTemplate(isEnhanced, hasSymbols)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Builds a new base layout each call: a white panel holding the globe or logo on the left,
    ''' then a bold title and one to three text rows. Their vertical offsets shift with how many
    ''' rows are shown.
    ''' </summary>
    Public Function GetTileTemplate(isEnhanced As Boolean, hasSymbols As Boolean) As Template
        Dim temp_template = New C1.Win.C1Tile.Template

        Dim element0 As New ImageElement
        Dim element1 As New ImageElement
        Dim element2 As New PanelElement
        Dim element3 As New TextElement
        Dim element4 As New TextElement
        Dim element5 As New TextElement
        Dim element6 As New TextElement
        Dim defaultFont As New Font("Tahoma", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))

        ' SymbolOrImage shows the tile's Image when GetLocalLogo found a logo, and the globe
        ' symbol otherwise.
        With element0
            .Alignment = ContentAlignment.MiddleLeft
            .SymbolSize = C1.Win.C1Tile.SymbolSize.Large
            .ImageSelector = C1.Win.C1Tile.ImageSelector.SymbolOrImage
            .Symbol = C1.Win.C1Tile.TileSymbol.Globe
        End With
        With element2
            .Alignment = ContentAlignment.MiddleLeft
            .Margin = New Padding(16, 0, 0, 0)
            .Padding = New Padding(3, 3, 3, 3)
            .BackColor = Color.White
            .Children.Add(element0)
        End With
        'title

        With element3
            ' The title's top margin moves up as rows are added: -17 with two rows, -30 with
            ' three, -40 with four. This keeps the text block centred.
            .Alignment = ContentAlignment.MiddleLeft
            If isEnhanced Then
                .Margin = New Padding(110, -40, 10, 0)
            Else
                If hasSymbols Then
                    .Margin = New Padding(110, -30, 10, 0)
                Else
                    .Margin = New Padding(110, -17, 10, 0)
                End If
            End If
            .SingleLine = True
            .Font = defaultFont
            .FontBold = ThreeStateBoolean.True
        End With

        ' Catalog count row; its offset follows the same scheme as the title (13, 0 or -10).
        With element4
            .Alignment = ContentAlignment.MiddleLeft
            If isEnhanced Then
                .Margin = New Padding(110, -10, 10, 0)
            Else
                If hasSymbols Then
                    .Margin = New Padding(110, 0, 10, 0)
                Else
                    .Margin = New Padding(110, 13, 10, 0)
                End If
            End If
            .TextSelector = TextSelector.Text1
            .Font = defaultFont
        End With

        ' The data-installed row exists only for entities with symbols.
        If hasSymbols Then
            With element5
                .Alignment = ContentAlignment.MiddleLeft
                If isEnhanced Then
                    .Margin = New Padding(110, 17, 10, 0)
                Else
                    .Margin = New Padding(110, 27, 10, 0)
                End If
                .TextSelector = TextSelector.Text2
                .Font = defaultFont
            End With
        End If


        ' Enhanced tiles get a small gold award symbol with the Text4 label just to its right, on
        ' the lowest row.
        If isEnhanced Then
            With element6
                .Alignment = ContentAlignment.MiddleLeft
                .Margin = New Padding(125, 48, 10, 0)
                .TextSelector = TextSelector.Text4
                .Font = defaultFont
                .ForeColor = Color.Gold
            End With
            With element1
                .Alignment = ContentAlignment.MiddleLeft
                .Margin = New Padding(105, 48, 10, 0)
                .ImageSelector = C1.Win.C1Tile.ImageSelector.Symbol
                .SymbolSize = C1.Win.C1Tile.SymbolSize.Small
                .Symbol = C1.Win.C1Tile.TileSymbol.AwardFavorite02
                .ForeColorSelector = C1.Win.C1Tile.ForeColorSelector.Style
                .ForeColor = Color.Gold
            End With
        End If

        ' Elements are added in this order: panel, title, catalogs, then the optional data row,
        ' star and label.
        With temp_template.Elements
            .Clear()

            .Add(element2)

            .Add(element3)

            .Add(element4)
            If hasSymbols Then
                .Add(element5)

            End If
            If isEnhanced Then

                .Add(element1)

                .Add(element6)
            End If

        End With

        temp_template.Name = "Default"
        Return temp_template
    End Function

    ''' <summary>
    ''' Extends the base layout with a gold symbol in the bottom-right corner and the pending count
    ''' drawn over it.
    ''' </summary>
    Public Function GetTilePendingTemplate(isEnhanced As Boolean, hasSymbols As Boolean) As Template
        Dim t = GetTileTemplate(isEnhanced, hasSymbols)
        Dim d0 As New ImageElement
        Dim d1 As New TextElement
        Dim d2 As Font = New Font("Tahoma", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        With d0
            .AlignmentOfContents = ContentAlignment.BottomRight
            .Alignment = ContentAlignment.BottomRight
            .Margin = New Padding(0, 0, 12, 11)
            .ImageSelector = C1.Win.C1Tile.ImageSelector.Symbol
            .SymbolSize = C1.Win.C1Tile.SymbolSize.Medium
            .Symbol = C1.Win.C1Tile.TileSymbol.MovieReel
            .ForeColorSelector = C1.Win.C1Tile.ForeColorSelector.Style
            .ForeColor = Color.Gold
        End With

        ' A fixed 15x15 box with a transparent background keeps the Text3 number centred on the
        ' symbol whether it has one or two digits.
        With d1
            .AlignmentOfContents = ContentAlignment.MiddleCenter
            .Alignment = ContentAlignment.BottomRight
            .Margin = New Padding(0, 0, 16, 15)
            .TextSelector = C1.Win.C1Tile.TextSelector.Text3
            .Font = d2
            .FixedWidth = 15
            .FixedHeight = 15
            .ForeColorSelector = C1.Win.C1Tile.ForeColorSelector.Style
            .ForeColor = Color.DimGray
            .BackColorSelector = C1.Win.C1Tile.BackColorSelector.Palette
            .BackColor = Color.Transparent
            .FontBold = ThreeStateBoolean.True
        End With

        With t.Elements
            .Add(d0)
            .Add(d1)
        End With

        t.Name = "Pending"
        Return t
    End Function

    ''' <summary>
    ''' Extends the base layout with a sea-green check symbol in the bottom-right corner, where the
    ''' pending template puts its badge.
    ''' </summary>
    Public Function GetTileInstalledTemplate(isEnhanced As Boolean, hasSymbols As Boolean) As Template
        Dim t = GetTileTemplate(isEnhanced, hasSymbols)
        Dim d0 As New ImageElement

        With d0
            .AlignmentOfContents = ContentAlignment.BottomRight
            .Alignment = ContentAlignment.BottomRight
            .Margin = New Padding(0, 0, 12, 11)
            .ImageSelector = C1.Win.C1Tile.ImageSelector.Symbol
            .SymbolSize = C1.Win.C1Tile.SymbolSize.Medium
            .Symbol = C1.Win.C1Tile.TileSymbol.CheckedAll
            .ForeColorSelector = C1.Win.C1Tile.ForeColorSelector.Style
            .ForeColor = Color.SeaGreen
        End With

        t.Elements.Add(d0)
        t.Name = "Installed"
        Return t
    End Function

    ''' <summary>
    ''' Locks the interface, resets the download error counter and asks the service for fresh data;
    ''' the reply is handled elsewhere.
    ''' </summary>
    Public Sub RefreshData()
        LockGUI(False, "Refreshing Catalogs - Connecting to server")

        myDownloadErrors = 0
        AppendStatus("Refreshing Catalogs - Requesting latest data from server", EventLogEntryType.Information)
        CheckFault()
        Try

            ' Registration is tried only on an opened channel, and any exception from it is
            ' swallowed so the data request below still goes out.
            If client IsNot Nothing AndAlso client.State = CommunicationState.Opened Then
                client.Register(My.Computer.Name)
            End If
        Catch
        End Try
        client.GetData()
    End Sub
    ''' <summary>
    ''' Downloads and unpacks the logo zip when forced, when the image folder is missing or empty,
    ''' or when the server's version text differs from the one saved locally.
    ''' </summary>
    Private Sub downloadLogos(Optional refresh_logos As Boolean = False)

        'set TLS 1.2 as default because server no longer accepts older protocols
        Net.ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12

        ' Any exception in download or extraction is shown in a message box and is not rethrown,
        ' so the caller continues without new logos.
        Using objclient As New WebClient
            Try
                If Directory.Exists(images_path) = False Then
                    Directory.CreateDirectory(images_path)
                    refresh_logos = True
                End If

                ' A folder that exists but holds no files also forces a download.
                If Directory.EnumerateFiles(images_path).Count = 0 Then refresh_logos = True

                ' The remote version is compared with the stored text as an exact string, so any
                ' difference, even whitespace, triggers a refresh.
                Dim remoteVer As String = objclient.DownloadString("https://downloads.example/logos/logos")
                Dim localVer As String = GetLogosVersion()
                If Not remoteVer = localVer Then refresh_logos = True
                If refresh_logos = True Then

                    AppendStatus($"Refreshing Logos - Current:{localVer} New:{remoteVer} ", EventLogEntryType.Information)
                    ' The zip is saved inside the image folder itself before extraction.
                    Dim tmpzip As String = images_path + "\logos.zip"
                    objclient.DownloadFile("https://downloads.example/logos/logos.zip", tmpzip)

                    'Extract zip file in the output folder
                    Using archive As ZipArchive = ZipFile.OpenRead(tmpzip)
                        Dim baseDir As String = System.IO.Path.GetFullPath(images_path)
                        ' The trailing separator stops a sibling path sharing the prefix from
                        ' passing the check. For example, base "C:\img\" does not match
                        ' "C:\img2\a.png".
                        If Not baseDir.EndsWith(System.IO.Path.DirectorySeparatorChar.ToString()) Then
                            baseDir &= System.IO.Path.DirectorySeparatorChar
                        End If
                        For Each entry As ZipArchiveEntry In archive.Entries
                            Dim destPath As String = System.IO.Path.GetFullPath(System.IO.Path.Combine(baseDir, entry.FullName))
                            ' Entries whose resolved path falls outside the image folder, such as
                            ' "..\x.png", are skipped rather than extracted.
                            If Not destPath.StartsWith(baseDir, StringComparison.OrdinalIgnoreCase) Then Continue For
                            ' Existing logos are overwritten, so updated images replace the old
                            ' ones.
                            entry.ExtractToFile(destPath, True)
                        Next
                    End Using

                    ' The version is stored only after extraction finishes, so a failed download
                    ' or extract is retried on the next run.
                    SaveLogosVersion(remoteVer)
                End If
            Catch ex As Exception
                MessageBox.Show(ex.ToString)
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Returns the whole text of the stored version file, or an empty string when no file exists
    ''' yet, which forces a refresh.
    ''' </summary>
    Private Function GetLogosVersion() As String
        Dim vers As String = ""
        Dim filename As String = images_path + "\logos"
        If Not IO.File.Exists(filename) Then Return ""

        ' ReadWrite sharing lets the file be read while another handle has it open for writing.
        Using objStream As New IO.FileStream(filename, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.ReadWrite)
            Using objReader As New IO.StreamReader(objStream)
                vers = objReader.ReadToEnd()
            End Using
        End Using

        Return vers
    End Function
    ''' <summary>
    ''' Writes the version string exactly as received, creating the image folder first if needed, so
    ''' the next comparison matches it character for character.
    ''' </summary>
    Private Sub SaveLogosVersion(ByVal ver As String)
        Dim filename As String = images_path + "\logos"

        If Directory.Exists(images_path) = False Then
            Directory.CreateDirectory(images_path)
        End If

        IO.File.WriteAllText(filename, ver)
    End Sub
    ''' <summary>
    ''' Looks up "&lt;ent_code&gt;.png" in the image folder and returns Nothing when it is absent,
    ''' which leaves the tile showing its globe symbol.
    ''' </summary>
    Private Function GetLocalLogo(ent_code As String) As System.Drawing.Image
        Dim local_file As String = $"{images_path}\{ent_code}.png"
        Dim myImg As System.Drawing.Image = Nothing

        If File.Exists(local_file) Then

            ' The image is copied while its stream is open, so it can be drawn once the stream is
            ' closed.
            Using objStream As New IO.FileStream(local_file, IO.FileMode.Open, IO.FileAccess.Read)
                Using streamImg As System.Drawing.Image = System.Drawing.Image.FromStream(objStream)
                    myImg = New System.Drawing.Bitmap(streamImg)
                End Using


            End Using

        End If
        ' The caller owns the returned bitmap; it is a copy independent of the file.
        Return myImg


    End Function

End Class
End Namespace
