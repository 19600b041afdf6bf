Namespace MyDownloader.App

''' <summary>
''' The Data Tools of the Tools menu. They work on the installed-catalog INI files that ProjectSpec
''' reads (PSCatalogsInstalled.ini, PSSymbolsInstalled.ini): one [code] section per manufacturer
''' with its Name= and Date=.
''' </summary>
Public Class clsDataTools

    ''' <summary>The installed-catalog INI file of a grid category: Catalogs or Symbols.</summary>
    Public Shared Function InstalledINI(ByVal category As String) As String
        Return If(category = "Symbols", clsVars.pscad & "\PSSymbolsInstalled.ini", clsVars.pscat & "\PSCatalogsInstalled.ini")
    End Function

    ''' <summary>
    ''' Convert Catalog to Legacy: each ticked, installed catalog keeps its entry as [code_LEGACY]
    ''' named "... - LEGACY", which the server does not list, so it is no longer updated and the
    ''' manufacturer's current catalog can be installed beside it.
    ''' </summary>
    Public Shared Sub MakeLegacy()
        Dim ini As String = InstalledINI("Catalogs")
        Dim blocks As List(Of List(Of String)) = clsCommon.ReadINIBlocks(ini)
        Dim converted As Integer = 0
        For Each drow As DataRow In frmMain.maintable.Select("Checkbox = True AND Category = 'Catalogs' AND Status <> 'Not Installed' AND Status <> 'Legacy'")
            Dim code As String = CStr(drow("mfg"))
            Dim block As List(Of String) = clsCommon.INIBlock(blocks, code)
            If block Is Nothing Then Continue For
            For i As Integer = block.Count - 1 To 1 Step -1
                If clsCommon.IsINIKey(block(i), "Name") Then block.RemoveAt(i)
            Next
            block(0) = "[" & code & "_LEGACY]"
            block.Insert(1, "Name=" & CStr(drow("Manufacturer")) & " - LEGACY")
            drow("Manufacturer") = CStr(drow("Manufacturer")) & " - LEGACY"
            drow("mfg") = code & "_LEGACY"
            drow("New") = ""
            drow("Status") = "Legacy"
            drow("Checkbox") = False
            clsCommon.WriteLog("Converted to legacy: " & code)
            converted += 1
        Next
        clsCommon.WriteINIBlocks(ini, blocks)
        MsgBox(String.Format("{0} catalog(s) converted to legacy.", converted), MsgBoxStyle.Information, clsVars.appname)
    End Sub

    ''' <summary>Sorts the sections of an installed-catalog INI file by manufacturer name, A to Z.</summary>
    Public Shared Sub SortINI(ByVal ini As String)
        Dim blocks As List(Of List(Of String)) = clsCommon.ReadINIBlocks(ini)
        ' Each section moves up past the sections whose names sort after its own; equal names keep their order.
        For i As Integer = 2 To blocks.Count - 1
            Dim block As List(Of String) = blocks(i)
            Dim name As String = clsCommon.INIValue(block, "Name", clsCommon.INISection(block))
            Dim at As Integer = i
            Do While at > 1 AndAlso String.Compare(clsCommon.INIValue(blocks(at - 1), "Name", clsCommon.INISection(blocks(at - 1))), name, StringComparison.OrdinalIgnoreCase) > 0
                at -= 1
            Loop
            blocks.RemoveAt(i)
            blocks.Insert(at, block)
        Next
        clsCommon.WriteINIBlocks(ini, blocks)
    End Sub

    ''' <summary>The code, name and installed date of each section of an installed-catalog INI file, as a grid to export.</summary>
    Public Shared Function INIGrid(ByVal ini As String) As DataGridView
        Dim dgv As New DataGridView With {.AllowUserToAddRows = False}
        dgv.Columns.Add("Code", "Code")
        dgv.Columns.Add("Name", "Name")
        dgv.Columns.Add("Date", "Date")
        Dim blocks As List(Of List(Of String)) = clsCommon.ReadINIBlocks(ini)
        For i As Integer = 1 To blocks.Count - 1
            Dim code As String = clsCommon.INISection(blocks(i))
            dgv.Rows.Add(code, clsCommon.INIValue(blocks(i), "Name", code), clsCommon.INIValue(blocks(i), "Date", ""))
        Next
        Return dgv
    End Function

    ''' <summary>Remove Selected Manufacturer(s): drops the ticked rows' sections from their installed-catalog INI file.</summary>
    Public Shared Sub RemoveMfgs(ByVal rows() As DataRow)
        For Each drow As DataRow In rows
            Dim ini As String = InstalledINI(CStr(drow("Category")))
            Dim blocks As List(Of List(Of String)) = clsCommon.ReadINIBlocks(ini)
            Dim removed As Boolean = False
            For i As Integer = blocks.Count - 1 To 1 Step -1
                If String.Equals(clsCommon.INISection(blocks(i)), CStr(drow("mfg")), StringComparison.OrdinalIgnoreCase) Then
                    blocks.RemoveAt(i)
                    removed = True
                End If
            Next
            If removed Then
                clsCommon.WriteINIBlocks(ini, blocks)
                clsCommon.WriteLog(String.Format("Removed {0} {1}", drow("Manufacturer"), drow("Category")))
            End If
        Next
    End Sub
End Class

End Namespace
