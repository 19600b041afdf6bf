Imports System.ComponentModel
Imports MyDownloader.Core

Namespace MyDownloader.App
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ' Finished downloads come here, on this form's thread, and go on to the install queue.
    Private WithEvents dlManager As DownloadManager = DownloadManager.Instance

    ' Keeps the list of files of the update that starts in LastDL.txt beside the logs.
    Public Sub CreateLastDL(ByVal files As ArrayList)
        clsFile.CreateFolder(clsVars.logPath)
        ' Opening with append set to False replaces the previous list, so LastDL.txt only ever
        ' holds the most recent update's files, one per line.
        Using sw As New System.IO.StreamWriter(clsVars.logPath & "\LastDL.txt", False)
            For Each f As Object In files
                sw.WriteLine(CStr(f))
            Next
        End Using
    End Sub

    Public Function CntUpdates(ByVal table As DataTable) As Integer
        ' Counts only the ticked rows; an empty table or one with nothing ticked gives 0.
        Return table.Select("Checkbox = True").Length
    End Function

    Public Sub datesini()
        ' The IsBusy check makes a second call while Dates.ini is still being written do nothing,
        ' since RunWorkerAsync cannot start a worker that is already running.
        If Not bgwrkDatesINI.IsBusy Then bgwrkDatesINI.RunWorkerAsync()
    End Sub

    Private Function FileFilter(ByVal column As String, ByVal dlfile As String) As String
        ' Builds a DataTable filter that matches any value ending in the file name, with single
        ' quotes doubled. For example, column "File" and "C:\dl\o'brien.exe" gives: File like
        ' '%o''brien.exe'.
        Return String.Format("{0} like '%{1}'", column, System.IO.Path.GetFileName(dlfile).Replace("'", "''"))
    End Function

    Private Sub dlManager_DownloadStarted(ByVal sender As Object, ByVal e As DownloaderEventArgs) Handles dlManager.DownloadStarted
        Dim rows As New ArrayList
        ' Only the link columns that exist are searched. A row whose file appears in more than one
        ' column is added more than once, which only sets its status again.
        For Each cname As String In {"dllink", "dllink2", "dllink3", "dllink4", "dllink5", "dllink6", "dllink7", "dllink8", "dllink9", "dllink10"}
            If maintable.Columns.Contains(cname) Then rows.AddRange(maintable.Select(FileFilter(cname, e.Downloader.LocalFile)))
        Next
        If swmaintable.Columns.Contains("File") Then rows.AddRange(swmaintable.Select(FileFilter("File", e.Downloader.LocalFile)))
        For Each drow As DataRow In rows
            drow.Item("Status") = "DOWNLOADING"
        Next
    End Sub

    Private Sub dlManager_DownloadEnded(ByVal sender As Object, ByVal e As DownloaderEventArgs) Handles dlManager.DownloadEnded
        ' The downloader is removed before the progress line, so Downloads.Count there no longer
        ' includes it.
        DownloadManager.Instance.RemoveDownload(e.Downloader)
        If e.Downloader.State = DownloaderState.Ended Then
            clsCommon.WriteLog("Finished Download - " & e.Downloader.LocalFile)
            ' In server mode finished files are only logged and never queued for install.
            If Not clsVars.SvrMode Then installQueue.Enqueue(e.Downloader.LocalFile)
        Else
            clsCommon.WriteErrorLog("Download failed - " & e.Downloader.LocalFile, e.Downloader.LastError.ToString)
        End If
        ' Uses integer division. For example, with totaldls 4 and 1 download left, (4 - 1) * 100 \
        ' 4 gives "Done: 75%".
        If totaldls > 0 Then lblProgress.Text = String.Format("Done: {0}%", (totaldls - DownloadManager.Instance.Downloads.Count) * 100 \ totaldls)
        ' Called after failed downloads too, so the queue keeps moving.
        InstallNext()
    End Sub

    ' Hands the next finished download to its installer; with nothing left to download or install the update is finished.
    Private Sub InstallNext()
        ' At most one install runs at a time across both workers; the next one starts from a
        ' completion handler.
        If bgwrkDataInstall.IsBusy Or bgwrkSWInstall.IsBusy Then Exit Sub
        If installQueue.Count > 0 Then
            Dim dlfile As String = CStr(installQueue.Dequeue())
            ' A file that matches a File row in swmaintable goes to the software installer, and
            ' every other file goes to the data installer.
            If swmaintable.Columns.Contains("File") AndAlso swmaintable.Select(FileFilter("File", dlfile)).Length > 0 Then
                bgwrkSWInstall.RunWorkerAsync(dlfile)
            Else
                bgwrkDataInstall.RunWorkerAsync(dlfile)
            End If
        ElseIf MainForm.downloadList1.lvwDownloads.Items.Count = 0 Then
            ' Only when nothing is queued and the download list is empty.
            DLFinished()
        End If
    End Sub

    Private Sub bgwrkDataInstall_Next(ByVal sender As Object, ByVal e As RunWorkerCompletedEventArgs) Handles bgwrkDataInstall.RunWorkerCompleted
        ' After the other completion handler has looked at installQueue: the next install starts from the message loop.
        If installQueue.Count > 0 Then BeginInvoke(New MethodInvoker(AddressOf InstallNext))
    End Sub

    Private Sub bgwrkSWInstall_DoWork(ByVal sender As System.Object, ByVal e As DoWorkEventArgs) Handles bgwrkSWInstall.DoWork
        Dim dlfile As String = CStr(e.Argument)
        Dim myprocess As New System.Diagnostics.Process

        If dlfile.EndsWith(".msi", StringComparison.OrdinalIgnoreCase) Then
            myprocess.StartInfo.FileName = "msiexec.exe"
            ' For "C:\dl\setup.msi" this runs msiexec.exe with /i "C:\dl\setup.msi" /q. The quotes
            ' keep paths with spaces in one argument, and /q runs it without UI.
            myprocess.StartInfo.Arguments = " /i " & Chr(34) & dlfile & Chr(34) & " /q"
        Else
            ' Other files, such as .exe installers, are started directly with no arguments.
            myprocess.StartInfo.FileName = dlfile
        End If

        ' The filter string is passed as UserState so the ProgressChanged handler, on the UI
        ' thread, can find and mark the rows.
        bgwrkSWInstall.ReportProgress(0, FileFilter("File", dlfile))
        clsCommon.WriteLog("Starting Install - " & dlfile)

        With myprocess
            .Start()
            ' Blocks this worker thread until the installer exits, so RunWorkerCompleted fires
            ' only after the install has finished.
            .WaitForExit()
            .Close()
        End With

        clsCommon.WriteLog("Finished Install - " & dlfile)
    End Sub

    Private Sub bgwrkSWInstall_ProgressChanged(ByVal sender As System.Object, ByVal e As ProgressChangedEventArgs) Handles bgwrkSWInstall.ProgressChanged
        frmInstallPopup.Show()
        ' foundRows is shared with RunWorkerCompleted, which marks the same rows INSTALLED, so it
        ' must be set here first.
        foundRows = swmaintable.Select(CStr(e.UserState))

        For fr As Integer = 0 To foundRows.Length - 1
            foundRows(fr).Item("Status") = "INSTALLING"

            With frmInstallPopup
                .ProgressBar1.Maximum = totaldls
                .ProgressBar1.Step = 1
                ' Each matched row advances the bar by one against totaldls. For example, with
                ' totaldls 3, the third row shows "3/3".
                .ProgressBar1.PerformStep()
                .lblTitle.Text = ("INSTALLING " & foundRows(fr)("Name"))
                .lblCount.Text = .ProgressBar1.Value & "/" & totaldls
            End With
            ' Processes pending messages so the popup repaints between rows.
            Application.DoEvents()
        Next
    End Sub

    Private Sub bgwrkSWInstall_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As RunWorkerCompletedEventArgs) Handles bgwrkSWInstall.RunWorkerCompleted
        ' Even after an error, the rows are still marked INSTALLED and the queue continues.
        If e.Error IsNot Nothing Then clsCommon.WriteErrorLog("bgwrkSWInstall", e.Error.ToString)
        For fr As Integer = 0 To foundRows.Length - 1
            foundRows(fr).Item("Status") = "INSTALLED"
        Next

        frmInstallPopup.Hide()
        ' Continues the install chain with the next queued file, or finishes the update.
        InstallNext()
    End Sub

    ' Writes <Server>\Dates.ini, which Client mode reads: one entry per manufacturer code with the ticked rows' names, dates and files.
    Private Sub bgwrkDatesINI_DoWork(ByVal sender As System.Object, ByVal e As DoWorkEventArgs) Handles bgwrkDatesINI.DoWork
        Dim dates As String = My.Settings.Server & "\Dates.ini"
        Dim keys() As String = {"CatalogName", "CatalogDate", "CatalogFile", "SymbolsName", "SymbolsDate", "SymbolsFile", "SymbolsFile2", "SymbolsFile3", "SymbolsFile4", "SymbolsFile5", "SymbolsFile6", "SymbolsFile7", "SymbolsFile8", "SymbolsFile9", "SymbolsFile10"}
        ' One row per manufacturer code: the entries already in Dates.ini, then the ticked rows'.
        Dim entries As New DataTable
        entries.Columns.Add("mfg")
        For Each k As String In keys
            entries.Columns.Add(k)
        Next
        ' The primary key lets Rows.Find look up an entry by manufacturer code.
        entries.PrimaryKey = {entries.Columns("mfg")}

        ' A missing NUMENTRIES gives "0" and no loop. A non-numeric value makes CInt throw, and
        ' the error reaches RunWorkerCompleted.
        For i As Integer = 1 To CInt(ReadINI(dates, "Data", "NUMENTRIES", "0"))
            Dim mycat As String = ReadINI(dates, "Data", CStr(i), "")
            ' A code listed twice in [Data] is merged into one row.
            If entries.Rows.Find(mycat) Is Nothing Then entries.Rows.Add(mycat)
            Dim entry As DataRow = entries.Rows.Find(mycat)
            For Each k As String In keys
                ' Keys missing from the file read as "", so they are left out again when the file
                ' is written.
                entry.Item(k) = ReadINI(dates, mycat, k, "")
            Next
        Next

        For Each drow As DataRow In maintable.Select("Checkbox = True")
            Dim mycat As String = drow.Item("mfg").ToString
            ' Category "Catalogs" fills the Catalog keys, and any other category fills the Symbols
            ' keys. Ticked rows overwrite what was read from the file.
            Dim kind As String = If(drow.Item("Category").ToString = "Catalogs", "Catalog", "Symbols")
            If entries.Rows.Find(mycat) Is Nothing Then entries.Rows.Add(mycat)
            Dim entry As DataRow = entries.Rows.Find(mycat)
            entry.Item(kind & "Name") = drow.Item("Manufacturer").ToString
            entry.Item(kind & "Date") = drow.Item("New").ToString
            entry.Item(kind & "File") = System.IO.Path.GetFileName(drow.Item("dllink").ToString)
            If kind = "Symbols" Then
                For x As Integer = 2 To 10
                    ' Requires maintable to have columns dllink2 to dllink10; values from them
                    ' fill SymbolsFile2 to SymbolsFile10.
                    entry.Item("SymbolsFile" & x) = System.IO.Path.GetFileName(drow.Item("dllink" & x).ToString)
                Next
            End If
        Next

        ' Rewrites the whole file. Existing codes keep their order, and new codes follow in the
        ' order they were first met.
        Using sw As New System.IO.StreamWriter(dates, False)
            sw.WriteLine("[Data]")
            sw.WriteLine("NUMENTRIES=" & entries.Rows.Count)
            For i As Integer = 0 To entries.Rows.Count - 1
                ' Entries are renumbered from 1, so the numbering stays contiguous.
                sw.WriteLine((i + 1) & "=" & entries.Rows(i).Item("mfg").ToString)
            Next
            For Each entry As DataRow In entries.Rows
                sw.WriteLine("[" & entry.Item("mfg").ToString & "]")
                For Each k As String In keys
                    ' Empty values are not written.
                    If entry.Item(k).ToString <> "" Then sw.WriteLine(k & "=" & entry.Item(k).ToString)
                Next
            Next
        End Using
        clsCommon.WriteLog("Wrote " & dates)
    End Sub

    Private Sub bgwrkDatesINI_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As RunWorkerCompletedEventArgs) Handles bgwrkDatesINI.RunWorkerCompleted
        If e.Error IsNot Nothing Then clsCommon.WriteErrorLog("bgwrkDatesINI", e.Error.ToString)
        frmInstallPopup.Close()
        ' Runs startpn again, which redoes the connection check and reloads the data.
        startpn()
    End Sub

End Class
End Namespace
