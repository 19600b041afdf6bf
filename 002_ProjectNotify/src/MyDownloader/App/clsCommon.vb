Imports System.IO

Namespace MyDownloader.App
Public Class clsCommon
    Private Shared ReadOnly loglock As New Object

    Public Shared Sub WriteLog(ByVal logtext As String)
        AppendLog("ProjectNotify.log", logtext)
    End Sub

    Public Shared Sub WriteErrorLog(ByVal logtext As String, ByVal errortext As String)
        AppendLog("ProjectNotifyError.log", logtext & vbCrLf & errortext)
    End Sub

    Private Shared Sub AppendLog(ByVal logname As String, ByVal logtext As String)
        Try
            SyncLock loglock
                Directory.CreateDirectory(clsVars.logPath)
                File.AppendAllText(clsVars.logPath & "\" & logname, DateTime.Now.ToString() & " - " & logtext & vbCrLf)
            End SyncLock
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Reads one value of an INI file as GetPrivateProfileString does: section and key names
    ''' ignore case, and a missing file, section or key gives sDefault.
    ''' </summary>
    Public Shared Function ReadINI(ByVal INIFile As String, ByVal Section As String, ByVal Key As String, ByVal sDefault As String) As String
        Return INIValue(INIBlock(ReadINIBlocks(INIFile), Section), Key, sDefault)
    End Function

    ''' <summary>Writes one value of an INI file, adding the file, section or key when missing.</summary>
    Public Shared Sub WriteINI(ByVal INIFile As String, ByVal Section As String, ByVal Key As String, ByVal Value As String)
        Dim blocks As List(Of List(Of String)) = ReadINIBlocks(INIFile)
        Dim block As List(Of String) = INIBlock(blocks, Section)
        If block Is Nothing Then
            block = New List(Of String) From {"[" & Section & "]"}
            blocks.Add(block)
        End If
        Dim i As Integer = 1
        Do While i < block.Count AndAlso Not IsINIKey(block(i), Key)
            i += 1
        Loop
        If i = block.Count Then block.Insert(1, Key & "=" & Value) Else block(i) = Key & "=" & Value
        WriteINIBlocks(INIFile, blocks)
    End Sub

    ''' <summary>The lines of an INI file in blocks: the lines before the first section, then one block per section, its [name] line first.</summary>
    Public Shared Function ReadINIBlocks(ByVal INIFile As String) As List(Of List(Of String))
        Dim blocks As New List(Of List(Of String)) From {New List(Of String)}
        If File.Exists(INIFile) Then
            For Each line As String In File.ReadAllLines(INIFile)
                If line.Trim().StartsWith("[") Then blocks.Add(New List(Of String))
                blocks(blocks.Count - 1).Add(line)
            Next
        End If
        Return blocks
    End Function

    Public Shared Sub WriteINIBlocks(ByVal INIFile As String, ByVal blocks As List(Of List(Of String)))
        Directory.CreateDirectory(Path.GetDirectoryName(INIFile))
        Using sw As New StreamWriter(INIFile, False)
            For Each block As List(Of String) In blocks
                For Each line As String In block
                    sw.WriteLine(line)
                Next
            Next
        End Using
    End Sub

    Public Shared Function INISection(ByVal block As List(Of String)) As String
        If block.Count = 0 OrElse Not block(0).Trim().StartsWith("[") Then Return ""
        Return block(0).Trim().Trim("["c, "]"c).Trim()
    End Function

    ''' <summary>The block of a section, Nothing when the file has none; the name ignores case.</summary>
    Public Shared Function INIBlock(ByVal blocks As List(Of List(Of String)), ByVal Section As String) As List(Of String)
        For i As Integer = 1 To blocks.Count - 1
            If String.Equals(INISection(blocks(i)), Section, StringComparison.OrdinalIgnoreCase) Then Return blocks(i)
        Next
        Return Nothing
    End Function

    ''' <summary>A key's value in a section block (quotes trimmed); sDefault when the block or the key is missing.</summary>
    Public Shared Function INIValue(ByVal block As List(Of String), ByVal Key As String, ByVal sDefault As String) As String
        If block Is Nothing Then Return sDefault
        For i As Integer = 1 To block.Count - 1
            If block(i).Contains("=") AndAlso IsINIKey(block(i), Key) Then Return block(i).Substring(block(i).IndexOf("="c) + 1).Trim().Trim(""""c)
        Next
        Return sDefault
    End Function

    Public Shared Function IsINIKey(ByVal line As String, ByVal Key As String) As Boolean
        Return String.Equals(line.Split("="c)(0).Trim(), Key, StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>Stores the data folders where clsVars.GetPaths reads them.</summary>
    Public Shared Sub WritePointerPaths(ByVal cats As String, ByVal symcats As String, ByVal mfg As String, ByVal syms As String)
        clsVars.GetPointers()
        WriteINI(clsVars.pspointer, "PSCatalogsInstalledINI", "PATH", cats)
        WriteINI(clsVars.sympointer, "PSCatalogsInstalledINI", "PATH", symcats)
        WriteINI(clsVars.sympointer, "MfgSupportFiles", "PATH", mfg)
        WriteINI(clsVars.sympointer, "SyladsSymbols", "PATH", syms)
    End Sub

    ''' <summary>Sets a value under HKEY_LOCAL_MACHINE; dword True stores it as a DWORD.</summary>
    Public Shared Sub SetRegistryValue(ByVal keypath As String, ByVal name As String, ByVal value As String, ByVal dword As Boolean)
        Try
            Using key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.CreateSubKey(keypath)
                If dword Then key.SetValue(name, CInt(value), Microsoft.Win32.RegistryValueKind.DWord) Else key.SetValue(name, value)
            End Using
        Catch ex As Exception
            WriteErrorLog("SetRegistryValue", ex.ToString)
        End Try
    End Sub

    ''' <summary>True when ZAxis runs: data can't be installed under it, so the user is told to close it.</summary>
    Public Shared Function CheckRunningAppZAxis() As Boolean
        If Process.GetProcessesByName("ZAxis").Length > 0 Then
            MsgBox("Please close ZAxis before updating data.", MsgBoxStyle.Exclamation, clsVars.appname)
            Return True
        End If
        Return False
    End Function

    ''' <summary>True when a program listed in PMVersions.ini runs, so its software can't be updated now.</summary>
    Public Shared Function CheckRunningApps() As Boolean
        If Not File.Exists(clsVars.swpointer) Then Return False
        For Each line As String In File.ReadAllLines(clsVars.swpointer)
            Dim app As String = line.Trim().TrimStart("["c).TrimEnd("]"c)
            If line.Trim().StartsWith("[") And app <> clsVars.appname AndAlso Process.GetProcessesByName(app).Length > 0 Then
                MsgBox(String.Format("Please close {0} before updating software.", app), MsgBoxStyle.Exclamation, clsVars.appname)
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>Carries the settings of an earlier version over, once after each new version.</summary>
    Public Shared Sub upgradeusersettings()
        If My.Settings.UpdateRequired Then
            My.Settings.Upgrade()
            My.Settings.UpdateRequired = False
            My.Settings.Save()
        End If
    End Sub

End Class
End Namespace
