' Stand-in for the PNDLLog library: keeps the bytes downloaded today (every finished download of
' MyDownloader.Core counts) in %AppData%\LanleVel\ProjectNotify\PNDLLog.txt as "yyyy-MM-dd bytes",
' and DataCap answers whether they passed the daily cap.
Imports System.IO
Imports MyDownloader.Core

Public Class Log
    ''' <summary>Bytes a day may download: 10 GB.</summary>
    Public Const DailyCap As Long = 10L * 1024 * 1024 * 1024

    Public Shared ReadOnly LogFile As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "LanleVel", "ProjectNotify", "PNDLLog.txt")

    Shared Sub New()
        AddHandler DownloadManager.Instance.DownloadEnded, Sub(s, e) AddBytes(e.Downloader.Transfered)
    End Sub

    Public Function DataCap() As Boolean
        Return TodayBytes() > DailyCap
    End Function

    Private Shared Function TodayBytes() As Long
        If Not File.Exists(LogFile) Then Return 0
        Dim parts() As String = File.ReadAllText(LogFile).Split(" "c)
        If parts.Length < 2 OrElse parts(0) <> TodayKey() Then Return 0
        Return CLng(parts(1))
    End Function

    Private Shared Sub AddBytes(bytes As Long)
        SyncLock LogFile
            Dim total As Long = TodayBytes() + bytes
            Directory.CreateDirectory(Path.GetDirectoryName(LogFile))
            File.WriteAllText(LogFile, TodayKey() & " " & total)
        End SyncLock
    End Sub

    Private Shared Function TodayKey() As String
        Return Date.Now.ToString("yyyy-MM-dd")
    End Function
End Class
