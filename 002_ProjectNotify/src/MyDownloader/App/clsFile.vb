Imports System.IO

Namespace MyDownloader.App
Public Class clsFile

    ''' <summary>Deletes a file; with fullpath False the name is a file of the program's own folder (downloads.xml, the saved download queue).</summary>
    Public Shared Sub DeleteFile(ByVal filename As String, ByVal fullpath As Boolean)
        If Not fullpath Then filename = clsVars.logPath & "\" & filename
        Try
            If File.Exists(filename) Then File.Delete(filename)
        Catch ex As Exception
            clsCommon.WriteErrorLog("Unable to delete " & filename, ex.ToString)
        End Try
    End Sub

    ''' <summary>Opens a file, program or web address as the shell does.</summary>
    Public Shared Sub OpenFileSimple(ByVal filename As String, ByVal args As String)
        Try
            clsCommon.WriteLog("Opening " & filename)
            Process.Start(filename, args)
        Catch ex As Exception
            clsCommon.WriteErrorLog("Unable to open " & filename, ex.ToString)
        End Try
    End Sub

    Public Shared Sub CreateFolder(ByVal folder As String)
        Try
            If Not Directory.Exists(folder) Then Directory.CreateDirectory(folder)
        Catch ex As Exception
            clsCommon.WriteErrorLog("Unable to create " & folder, ex.ToString)
        End Try
    End Sub

    ''' <summary>True when the data and download folders can be written; otherwise tells the user.</summary>
    Public Shared Function CheckPerm() As Boolean
        For Each folder As String In {clsVars.pscat, clsVars.pssym, My.Settings.dllocation}
            Try
                CreateFolder(folder)
                Dim testfile As String = folder & "\pnperm.tmp"
                File.WriteAllText(testfile, "")
                File.Delete(testfile)
            Catch ex As Exception
                MsgBox(String.Format("{0} cannot write to {1}. Please run {0} as administrator or choose another folder.", clsVars.appname, folder), MsgBoxStyle.Exclamation, clsVars.appname)
                Return False
            End Try
        Next
        Return True
    End Function

    ''' <summary>Copies a file from the server folder, showing its name in the install popup.</summary>
    Public Shared Function CopyFile(ByVal source As String, ByVal dest As String, ByVal displayname As String) As Boolean
        Try
            frmInstallPopup.lblTitle.Text = "COPYING " & displayname
            frmInstallPopup.Show()
            Application.DoEvents()
            File.Copy(source, dest, True)
            Return True
        Catch ex As Exception
            clsCommon.WriteErrorLog("Unable to copy " & source, ex.ToString)
            Return False
        End Try
    End Function

    ''' <summary>Writes the grid's columns (hidden ones too when allcolumns) and rows to a CSV file.</summary>
    Public Shared Sub subExportDGVToCSV(ByVal filename As String, ByVal dgv As DataGridView, ByVal allcolumns As Boolean, ByVal delimiter As String)
        Dim cols = dgv.Columns.Cast(Of DataGridViewColumn)().Where(Function(c) allcolumns Or c.Visible).OrderBy(Function(c) c.DisplayIndex).ToList()
        Using sw As New StreamWriter(filename, False)
            sw.WriteLine(String.Join(delimiter, cols.Select(Function(c) c.HeaderText)))
            For Each row As DataGridViewRow In dgv.Rows
                sw.WriteLine(String.Join(delimiter, cols.Select(Function(c) CStr(If(row.Cells(c.Index).FormattedValue, "")))))
            Next
        End Using
    End Sub

End Class
End Namespace
