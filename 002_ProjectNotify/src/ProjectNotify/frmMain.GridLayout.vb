' Builds the A–Z letter strip in the splitter panel and formats the status, advanced, data and
' legacy grids of the main form. LoadAlphabet creates one link per letter, enabling only letters
' found in alphalist, and LayoutLetterLinks spreads them across the panel. Clicking an enabled
' letter runs ScrollToLetter, which looks for a matching group or row in whichever tab is
' selected. The Format methods act only when the grid has a CAT_ID column; in the advanced and
' legacy grids the rows are sorted and then grouped with Subtotal into enterprise and version or
' catalog nodes, in that order. Every Format method but the status one ends by calling
' ResizeColsToFit, which lets CAT_NAME fill the width the other columns leave.
Imports System.Data.SqlClient
Imports System.IO.Compression
Imports System.Net.Mail
Imports System.Runtime.InteropServices
Imports System.ServiceProcess
Imports System.Text.RegularExpressions
Imports C1.Win.C1Command
Imports C1.Win.C1FlexGrid
Imports Newtonsoft.Json
Imports NuGet
Imports SmoothProgressBar
Imports C1.Framework
Imports Squirrel

Namespace ProjectNotify
Partial Public Class frmMain
    Inherits C1.Win.Ribbon.C1RibbonForm

    ''' <summary>
    ''' Rebuilds the letter strip from scratch, so clearing the panel first means a repeated call
    ''' replaces the 26 labels instead of adding another set. Letters absent from alphalist,
    ''' compared without case, are shown disabled and get no Click handler, so only letters that
    ''' have a match can start a scroll.
    ''' </summary>
    Private Sub LoadAlphabet()
        C1SplitterPanel1.Controls.Clear()

        Dim letters As String = "ABCDEFGHIJKLMNOPQRSTUVWXYZ"

        For Each letter As Char In letters.ToCharArray()
            Dim linkLabel As New LinkLabel()

            With linkLabel
                .Parent = C1SplitterPanel1
                .Name = "Letter_" & letter.ToString()
                .Text = letter.ToString()
                .AutoSize = True
                .LinkBehavior = LinkBehavior.NeverUnderline
                .FlatStyle = FlatStyle.Flat
                .ActiveLinkColor = Color.Black
                .BackColor = Color.Transparent
                .Visible = False
                If Not alphalist.Contains(letter.ToString, StringComparer.OrdinalIgnoreCase) Then
                    .Enabled = False
                Else
                    .LinkColor = myAccentColor
                    AddHandler .Click, AddressOf ScrollToLetter
                End If
            End With
            C1SplitterPanel1.Controls.Add(linkLabel)
            ' Layout is rerun after every Add. Labels stay hidden until LayoutLetterLinks places them,
            ' so none shows at its default location.
            LayoutLetterLinks(Nothing, Nothing)
        Next
    End Sub
    ''' <summary>
    ''' Places every LinkLabel in the panel on one row at y 10, each one step right of the one
    ''' before, where a label's step is (panel width − its own width) / 26, rounded by
    ''' Convert.ToInt32. For a 546-pixel panel and a 12-pixel label the step is 534 / 26 ≈ 20.5,
    ''' which rounds to 21, since ties go to the even integer. It has the shape of an event handler
    ''' but uses neither argument; LoadAlphabet calls it with Nothing.
    ''' </summary>
    Private Sub LayoutLetterLinks(sender As Object, e As EventArgs)
        Dim lastLabel As New Point(20, 10)

        ' Each control is cast to LinkLabel, so the panel must hold only the labels LoadAlphabet
        ' adds; placement order follows the Controls collection.
        For Each ctrl As LinkLabel In C1SplitterPanel1.Controls
            ctrl.Location = New Point(lastLabel.X + Convert.ToInt32((C1SplitterPanel1.Width - ctrl.Width) / 26), 10)
            ' "A" is pinned at the start point (20, 10) rather than one step past it, so the strip
            ' begins at the left margin and each later letter is placed relative to the one
            ' before.
            If ctrl.Text = "A" Then ctrl.Location = lastLabel
            lastLabel = ctrl.Location
            ctrl.Visible = True
        Next
    End Sub
    ''' <summary>
    ''' Handles a click on an enabled letter by moving the selected tab's view. On the basic tab it
    ''' scrolls to tile groups whose text is the letter. On the advanced and legacy tabs it scrolls
    ''' to the group of the first data row whose ENT_NAME starts with the letter. Any other tab is
    ''' ignored.
    ''' </summary>
    Private Sub ScrollToLetter(sender As Object, e As EventArgs)
        Dim letterLink As LinkLabel = DirectCast(sender, LinkLabel)
        AppendStatus("Scrolling to " & letterLink.Text, EventLogEntryType.Information)
        If C1DockingTab1.SelectedTab Is tabBasic Then
            For Each group As C1.Win.C1Tile.Group In tcBasic.Groups
                ' Every group whose text equals the letter, in either case, is scrolled to, with no
                ' early exit, so the last match ends up in view.
                If String.Equals(group.Text, letterLink.Text, StringComparison.OrdinalIgnoreCase) Then
                    tcBasic.ScrollToGroup(group, True)
                End If
            Next
        ElseIf C1DockingTab1.SelectedTab Is tabAdvanced Then
            ' i counts rows from 1, so only the first row in the collection is skipped before
            ' matching starts.
            Dim i As Integer = 0
            For Each r As Row In fgAdvanced.Rows
                i += 1
                If i > 1 Then
                    ' Group header rows are skipped, because only data rows carry an enterprise
                    ' name to match. The comparison ignores case, as LoadAlphabet does, and
                    ' Substring throws if ENT_NAME is empty.
                    If Not r.IsNode Then
                        If String.Equals(r("ENT_NAME").ToString.Substring(0, 1), letterLink.Text, StringComparison.OrdinalIgnoreCase) Then
                            ' Selects the parent of the row's node and scrolls it into view, then
                            ' stops, so the first matching data row in grid order wins.
                            r.Node.Parent.Select()
                            r.Node.Parent.EnsureVisible()
                            Exit For
                        End If
                    End If
                End If
            Next

        ElseIf C1DockingTab1.SelectedTab Is tabLegacy Then
            ' Same search as the advanced tab; FormatLegacyGrid sorts this grid by ENT_NAME, so
            ' the first match is the first enterprise in name order that starts with the letter.
            Dim i As Integer = 0
            For Each r As Row In fgLegacy.Rows
                i += 1
                If i > 1 Then
                    If Not r.IsNode Then
                        If String.Equals(r("ENT_NAME").ToString.Substring(0, 1), letterLink.Text, StringComparison.OrdinalIgnoreCase) Then
                            r.Node.Parent.Select()
                            r.Node.Parent.EnsureVisible()
                            Exit For
                        End If
                    End If
                End If
            Next
        End If

    End Sub
    ''' <summary>
    ''' Formats the status grid. The CAT_ID check is the only guard; every other column named below
    ''' is expected to exist once it passes. Redraw is off during the changes so the grid paints
    ''' once at the end. This grid gets no grouping and no ResizeColsToFit call; ExtendLastCol
    ''' stretches its last column to fill the width instead.
    ''' </summary>
    Private Sub FormatStatusGrid()
        With fgStatus
            If Not .Cols("CAT_ID") Is Nothing Then
                .Redraw = False
                .ExtendLastCol = True
                .Cols("checkbox").Visible = False
                .Cols("ORIGIN_CAT_ID").Visible = False
                .Cols("DISABLE").Visible = False
                .Cols("START_DATE").Visible = False
                .Cols("END_DATE").Visible = False
                .Cols("ENT_NAME").Visible = False
                ' The ID columns are visible only when the isDebug setting is on; each Format
                ' method here uses the same switch.
                If My.Settings.isDebug Then
                    .Cols("CAT_ID").Visible = True
                    .Cols("ENT_ID").Visible = True
                Else
                    .Cols("CAT_ID").Visible = False
                    .Cols("ENT_ID").Visible = False

                End If

                .Cols("CAT_NAME").Caption = "Name"
                .Cols("VER").Caption = "Version"
                .Cols("CAT_CODE").Caption = "Catalog"
                .Cols("ENT_CODE").Caption = "Enterprise"
                .Cols("ENT_NAME").Caption = "Enterprise Name"
                .Cols("PROGRESS").Caption = "Progress"
                .Cols("downloadspeed").Caption = "Speed"
                .Cols("status").Caption = "Status"

                ' Move(1) puts status at column index 1, right after column 0.
                .Cols("status").Move(1)
                .Cols("downloadspeed").WidthDisplay = 80
                .Redraw = True
            End If
        End With
    End Sub

    ''' <summary>
    ''' Formats fgAdvanced as a two-level tree: enterprise nodes at level 0 and version or catalog
    ''' nodes at level 1, chosen by the group_data_bycat setting. The order matters: first columns
    ''' and the tree column, then the sort, then Subtotal, then the loop that decorates the node
    ''' rows Subtotal has just created.
    ''' </summary>
    Private Sub FormatMainGrid()
        With fgAdvanced
            If Not .Cols("CAT_ID") Is Nothing Then
                .Redraw = False
                .Cols("checkbox").Visible = False
                .Cols("status").Visible = False

                .Cols("ORIGIN_CAT_ID").Visible = False
                .Cols("DISABLE").Visible = False
                .Cols("PROGRESS").Visible = False
                .Cols("ENT_NAME").Visible = False
                .Cols("downloadspeed").Visible = False
                If My.Settings.isDebug Then
                    .Cols("CAT_ID").Visible = True
                    .Cols("ENT_ID").Visible = True
                Else
                    .Cols("CAT_ID").Visible = False
                    .Cols("ENT_ID").Visible = False
                End If
                .Cols("CAT_ID").Caption = "Cat ID"
                .Cols("ENT_ID").Caption = "Ent ID"
                .Cols("checkbox").Caption = ""
                .Cols("CAT_NAME").Caption = "Name"
                .Cols("VER").Caption = "Version"
                .Cols("CAT_CODE").Caption = "Catalog"
                .Cols("ENT_CODE").Caption = "Enterprise"
                .Cols("ENT_NAME").Caption = "Enterprise Name"
                .Cols("START_DATE").Caption = "Start Date"
                .Cols("END_DATE").Caption = "End Date"
                .Cols("status").Caption = "Status"

                .Cols("checkbox").AllowEditing = True
                .Cols("CAT_NAME").AllowEditing = True

                .Cols("VER").AllowEditing = False
                .Cols("CAT_CODE").AllowEditing = False
                .Cols("ENT_CODE").AllowEditing = False
                .Cols("ENT_NAME").AllowEditing = False
                .Cols("START_DATE").AllowEditing = False
                .Cols("END_DATE").AllowEditing = False

                .Cols("status").AllowEditing = False
                .Cols("status").Move(1)

                Dim i As Integer = .Cols("ENT_NAME").Index
                ' Tree lines and expand buttons are drawn in CAT_NAME, and merging with Spill lets
                ' a node row's caption run into the empty cells to its right.
                .Tree.Column = .Cols("CAT_NAME").Index
                fgAdvanced.AllowMerging = AllowMergingEnum.Nodes Or AllowMergingEnum.Spill
                ' Sorting by ENT_NAME before Subtotal is required. Subtotal adds a header row each
                ' time the grouping value changes between adjacent rows, so the rows of one
                ' enterprise must be contiguous, and within it the rows of one version or catalog.
                ' It also puts enterprise groups in name order, which ScrollToLetter relies on when it
                ' stops at the first match.
                DirectCast(.DataSource, DataTable).DefaultView.Sort = $"{.Cols(i).Name} ASC, {If(My.Settings.group_data_bycat, "CAT_CODE", "VER")} ASC"
                ' Level 0 groups on ENT_ID with caption "{0}", so each enterprise header shows the
                ' group's value.
                .Subtotal(AggregateEnum.None, 0, "ENT_ID", "ENT_ID", "ENT_ID", "{0}")

                ' The ribbon button for the grouping in use is shown pressed, keeping the ribbon
                ' in step with the setting.
                If My.Settings.group_data_bycat Then
                    .Subtotal(AggregateEnum.None, 1, "CAT_CODE", "CAT_CODE", "CAT_CODE", "{0}")
                    ribGroupByCat_Installed.Pressed = True
                Else
                    ' Level 1 splits each enterprise by VER or CAT_CODE; the rows were sorted by it
                    ' within each enterprise above.
                    .Subtotal(AggregateEnum.None, 1, "VER", "VER", "VER", "{0}")
                    ribGroupByVer_Installed.Pressed = True
                End If

                ' Subtotal1 is the style of level 1 node rows, so version or catalog headers are
                ' drawn bold.
                fgAdvanced.Styles(CellStyleEnum.Subtotal1).Font = New Font(Font, FontStyle.Bold)
                Dim R As Row
                ' Level 1 nodes get an unchecked box in CAT_NAME, start collapsed so their data
                ' rows are hidden, and stay editable so the box can be toggled. Data rows are made
                ' read-only. Level 0 enterprise rows are not collapsed here, so the grid opens
                ' showing enterprises with their collapsed version or catalog headers.
                For fgr = .Rows.Fixed To .Rows.Count - 1
                    R = fgAdvanced.Rows(fgr)
                    If R.IsNode Then
                        ' Give all sub total rows an unchecked check box
                        Dim n As Node = R.Node
                        If n.Level = 1 Then
                            .SetCellCheck(fgr, fgAdvanced.Cols("CAT_NAME").Index, CheckEnum.Unchecked)
                            n.Collapsed = True
                            R.AllowEditing = True

                        End If
                    Else
                        R.AllowEditing = False
                    End If
                Next
                ' Called while Redraw is still off; ResizeColsToFit turns Redraw back on at its
                ' end.
                ResizeColsToFit(fgAdvanced)

                .Redraw = True
            End If
        End With
    End Sub

    ''' <summary>
    ''' Formats fgData as a flat list with no grouping. Here the checkbox column stays visible and
    ''' editable, name and version are read-only, and most other columns are hidden.
    ''' </summary>
    Private Sub FormatDataGrid()

        With fgData
            If Not .Cols("CAT_ID") Is Nothing Then
                .Redraw = False
                .Cols("status").Visible = False
                .Cols("ORIGIN_CAT_ID").Visible = False
                .Cols("DISABLE").Visible = False
                .Cols("PROGRESS").Visible = False
                .Cols("ENT_NAME").Visible = False
                .Cols("downloadspeed").Visible = False

                .Cols("START_DATE").Visible = False
                .Cols("END_DATE").Visible = False
                .Cols("CAT_CODE").Visible = False
                .Cols("ENT_CODE").Visible = False
                If My.Settings.isDebug Then
                    .Cols("CAT_ID").Visible = True
                    .Cols("ENT_ID").Visible = True
                Else
                    .Cols("CAT_ID").Visible = False
                    .Cols("ENT_ID").Visible = False
                End If

                .Cols("CAT_ID").Caption = "Cat ID"
                .Cols("ENT_ID").Caption = "Ent ID"
                .Cols("checkbox").Caption = ""
                .Cols("CAT_NAME").Caption = "Name"
                .Cols("VER").Caption = "Version"
                .Cols("checkbox").AllowEditing = True
                .Cols("CAT_NAME").AllowEditing = False
                .Cols("VER").AllowEditing = False


                ResizeColsToFit(fgData)

                .Redraw = True

            End If
        End With
    End Sub
    ''' <summary>
    ''' Formats fgLegacy like FormatMainGrid, but it always groups the second level by VER and sorts
    ''' the grid itself rather than the DataTable view.
    ''' </summary>
    Private Sub FormatLegacyGrid()
        With fgLegacy
            If Not .Cols("CAT_ID") Is Nothing Then
                .Redraw = False
                .Cols("checkbox").Visible = False
                .Cols("status").Visible = False

                .Cols("ORIGIN_CAT_ID").Visible = False
                .Cols("DISABLE").Visible = False
                .Cols("PROGRESS").Visible = False
                .Cols("ENT_NAME").Visible = False
                .Cols("downloadspeed").Visible = False
                If My.Settings.isDebug Then
                    .Cols("CAT_ID").Visible = True
                    .Cols("ENT_ID").Visible = True
                Else
                    .Cols("CAT_ID").Visible = False
                    .Cols("ENT_ID").Visible = False
                End If
                .Cols("CAT_ID").Caption = "Cat ID"
                .Cols("ENT_ID").Caption = "Ent ID"
                .Cols("checkbox").Caption = ""
                .Cols("CAT_NAME").Caption = "Name"
                .Cols("VER").Caption = "Version"
                .Cols("CAT_CODE").Caption = "Catalog"
                .Cols("ENT_CODE").Caption = "Enterprise"
                .Cols("ENT_NAME").Caption = "Enterprise Name"
                .Cols("START_DATE").Caption = "Start Date"
                .Cols("END_DATE").Caption = "End Date"
                .Cols("status").Caption = "Status"

                .Cols("checkbox").AllowEditing = True
                .Cols("CAT_NAME").AllowEditing = True

                .Cols("VER").AllowEditing = False
                .Cols("CAT_CODE").AllowEditing = False
                .Cols("ENT_CODE").AllowEditing = False
                .Cols("ENT_NAME").AllowEditing = False
                .Cols("START_DATE").AllowEditing = False
                .Cols("END_DATE").AllowEditing = False

                .Cols("status").AllowEditing = False
                .Cols("status").Move(1)

                Dim i As Integer = .Cols("ENT_NAME").Index
                .Tree.Column = .Cols("CAT_NAME").Index
                fgLegacy.AllowMerging = AllowMergingEnum.Nodes Or AllowMergingEnum.Spill
                ' Sorts only on ENT_NAME, over the column range i to i. Subtotal adds a header
                ' each time the grouping value changes from the row above. Within one enterprise,
                ' a new VER header therefore appears wherever VER changes between adjacent rows.
                .Sort(SortFlags.Ascending, i, i)
                .Subtotal(AggregateEnum.None, 0, "ENT_ID", "ENT_ID", "ENT_ID", "{0}")
                .Subtotal(AggregateEnum.None, 1, "VER", "VER", "VER", "{0}")
                fgLegacy.Styles(CellStyleEnum.Subtotal1).Font = New Font(Font, FontStyle.Bold)
                Dim R As Row
                ' Every node row is collapsed, level 0 included, so only enterprise headers show
                ' at first. Enterprise rows are read-only and skip the check box. Level 1 nodes
                ' and data rows all get an unchecked box in CAT_NAME, and data rows keep their
                ' default editing.
                For fgr = .Rows.Fixed To .Rows.Count - 1
                    R = .Rows(fgr)
                    If R.IsNode Then
                        R.Node.Collapsed = True
                        R.AllowEditing = True
                        If R.Node.Level = 0 Then
                            R.AllowEditing = False
                            Continue For
                        End If
                    End If
                    .SetCellCheck(fgr, fgLegacy.Cols("CAT_NAME").Index, CheckEnum.Unchecked)

                Next
                ResizeColsToFit(fgLegacy)

                .Redraw = True

            End If
        End With
    End Sub

    ''' <summary>
    ''' Gives CAT_NAME whatever width the other columns leave after auto-sizing. For a client width
    ''' of 800 with the other columns totalling 520, CAT_NAME gets 280. countstretch is 1, so the
    ''' integer division leaves the remainder unchanged. Grids with no rows, no columns or no
    ''' CAT_NAME column are left untouched.
    ''' </summary>
    Private Sub ResizeColsToFit(ByRef mygrid As C1.Win.C1FlexGrid.C1FlexGrid)
        Try
            If mygrid.Cols.Count = 0 Or mygrid.Rows.Count = 0 Then Exit Sub
            If mygrid.Cols("CAT_NAME") Is Nothing Then
                Exit Sub
            End If
            mygrid.Redraw = False
            mygrid.AutoSizeCols()
            Dim countstretch As Integer = 1
            Dim totwidth As Integer = mygrid.ClientSize.Width
            For C = 0 To mygrid.Cols.Count - 1
                If mygrid.Cols(C).Name <> "CAT_NAME" Then
                    totwidth -= mygrid.Cols(C).WidthDisplay
                End If
            Next
            mygrid.Cols("CAT_NAME").WidthDisplay = totwidth \ countstretch
            mygrid.Redraw = True
        Catch ex As Exception
            mygrid.Redraw = True
            logger.Error(ex.ToString, ex, True, "Error", Nothing)
        End Try
    End Sub


End Class
End Namespace
