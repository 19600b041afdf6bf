Imports MyDownloader.Core

Namespace MyDownloader.App
''' <summary>
''' The download manager's list: one row per download of DownloadManager. While the scheduler runs,
''' it starts waiting and paused downloads, at most MaxJobs at a time.
''' </summary>
Public Class DownloadList
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Jobs that are already working count toward this cap. With MaxJobs 2 and one download
    ''' working, StartWaiting starts only one more.
    ''' </summary>
    Public Const MaxJobs As Integer = 2
    Friend WithEvents lvwDownloads As New ListView
    ''' <summary>
    ''' Enabled from construction, so the columns refresh every 500 ms even while the scheduler is
    ''' stopped. Each tick also tops up jobs while started.
    ''' </summary>
    Private WithEvents tmrRefresh As New Timer With {.Interval = 500, .Enabled = True}
    ''' <summary>
    ''' WithEvents on the shared manager lets the DownloadAdded and DownloadRemoved handlers keep
    ''' one row per download.
    ''' </summary>
    Private WithEvents manager As DownloadManager = DownloadManager.Instance
    ''' <summary>
    ''' Set only by StartScheduler. The timer reads it before starting any download.
    ''' </summary>
    Private started As Boolean

    Public Sub New()
        With lvwDownloads
            .Dock = DockStyle.Fill
            .View = View.Details
            .FullRowSelect = True
            .HideSelection = False
            For Each col As String In {"File", "Size", "Completed", "Progress", "Rate", "State", "URL"}
                ' File and URL get 200 pixels, the rest 80. This column order is what the subitem
                ' indexes of RefreshItems (1 Size to 5 State) and the array in
                ' manager_DownloadAdded rely on.
                .Columns.Add(col, If(col = "File" Or col = "URL", 200, 80))
            Next
        End With
        Controls.Add(lvwDownloads)
    End Sub

    Public Function SchedulerStarted() As Boolean
        Return started
    End Function

    ''' <summary>
    ''' False only clears the flag, so running downloads keep going; PauseAll stops them. True
    ''' starts waiting downloads at once instead of on the next tick.
    ''' </summary>
    Public Sub StartScheduler(ByVal enabled As Boolean)
        started = enabled
        If started Then StartWaiting()
    End Sub

    Public Sub PauseAll()
        DownloadManager.Instance.PauseAll()
        RefreshItems()
    End Sub

    Public Sub SelectAll()
        For Each item As ListViewItem In lvwDownloads.Items
            item.Selected = True
        Next
    End Sub

    Public Sub RemoveSelections()
        ' The selected rows are copied into a list first, so the loop never enumerates
        ' lvwDownloads.Items while rows leave it. Each Tag holds the Downloader set in
        ' manager_DownloadAdded.
        For Each item As ListViewItem In lvwDownloads.Items.Cast(Of ListViewItem)().Where(Function(i) i.Selected).ToList()
            DownloadManager.Instance.RemoveDownload(CType(item.Tag, Downloader))
        Next
    End Sub

    Private Sub StartWaiting()
        ' Working downloads are counted first so the cap covers them. With MaxJobs 2, one working
        ' and two paused, only the first paused one starts: working goes from 1 to 2 and the loop
        ' exits.
        Dim working As Integer = DownloadManager.Instance.Downloads.Where(Function(d) d.IsWorking).Count()
        For Each d As Downloader In DownloadManager.Instance.Downloads
            If working >= MaxJobs Then Exit For
            ' Only downloads waiting to prepare or paused are started, in the manager's order. Any
            ' other state is passed over.
            If d.State = DownloaderState.NeedToPrepare Or d.State = DownloaderState.Paused Then
                d.Start()
                working += 1
            End If
        Next
    End Sub

    Private Sub RefreshItems()
        For Each item As ListViewItem In lvwDownloads.Items
            Dim d As Downloader = CType(item.Tag, Downloader)
            ' A negative size leaves the cell blank. Sizes are shown in KB, e.g. 1536 bytes gives
            ' "1.5 KB".
            item.SubItems(1).Text = If(d.FileSize < 0, "", (d.FileSize / 1024).ToString("N1") & " KB")
            item.SubItems(2).Text = (d.Transfered / 1024).ToString("N1") & " KB"
            item.SubItems(3).Text = d.Progress.ToString("0") & "%"
            ' The rate appears only while the download is working; otherwise the cell is emptied.
            item.SubItems(4).Text = If(d.IsWorking, (d.Rate / 1024).ToString("0.0") & " KB/s", "")
            item.SubItems(5).Text = d.State.ToString()
        Next
    End Sub

    Private Sub tmrRefresh_Tick(sender As Object, e As EventArgs) Handles tmrRefresh.Tick
        If started Then StartWaiting()
        RefreshItems()
    End Sub

    Private Sub manager_DownloadAdded(sender As Object, e As DownloaderEventArgs) Handles manager.DownloadAdded
        ' Backslashes become slashes before GetFileName, so either separator splits the path
        ' whatever the platform's own. Columns 1 to 5 stay empty until the next refresh.
        Dim item As New ListViewItem({System.IO.Path.GetFileName(e.Downloader.LocalFile.Replace("\"c, "/"c)), "", "", "", "", "", e.Downloader.ResourceLocation.URL})
        item.Tag = e.Downloader
        lvwDownloads.Items.Add(item)
    End Sub

    Private Sub manager_DownloadRemoved(sender As Object, e As DownloaderEventArgs) Handles manager.DownloadRemoved
        For Each item As ListViewItem In lvwDownloads.Items
            ' Rows are matched by reference to the Downloader in Tag. Exit For stops the
            ' enumeration right after the collection changes.
            If item.Tag Is e.Downloader Then
                lvwDownloads.Items.Remove(item)
                Exit For
            End If
        Next
    End Sub
End Class
End Namespace
