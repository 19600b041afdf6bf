' Stand-in for MyDownloader.Core's DownloadManager: the list of downloads of this program.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports MyDownloader.Core.Extensions

Public Class DownloaderEventArgs
    Inherits EventArgs
    Public ReadOnly Property Downloader As Downloader
    Public Sub New(d As Downloader)
        Downloader = d
    End Sub
End Class

Public Class DownloadManager
    Public Shared ReadOnly Property Instance As New DownloadManager

    Private ReadOnly list As New List(Of Downloader)
    Public Property SpeedLimit As SpeedLimitExtension

    ''' <summary>Added and Removed come on the caller's thread; Started and Ended on the thread that added the download.</summary>
    Public Event DownloadAdded As EventHandler(Of DownloaderEventArgs)
    Public Event DownloadRemoved As EventHandler(Of DownloaderEventArgs)
    Public Event DownloadStarted As EventHandler(Of DownloaderEventArgs)
    Public Event DownloadEnded As EventHandler(Of DownloaderEventArgs)

    Public ReadOnly Property Downloads As ReadOnlyCollection(Of Downloader)
        Get
            SyncLock list
                Return New ReadOnlyCollection(Of Downloader)(list.ToList())
            End SyncLock
        End Get
    End Property

    Public Function Add(rl As ResourceLocation, mirrors As ResourceLocation(), localFile As String, segments As Integer, autoStart As Boolean) As Downloader
        Dim d As New Downloader(rl, mirrors, localFile, segments, AsyncOperationManager.CreateOperation(Nothing))
        SyncLock list
            list.Add(d)
        End SyncLock
        RaiseEvent DownloadAdded(Me, New DownloaderEventArgs(d))
        If autoStart Then d.Start()
        Return d
    End Function

    ''' <summary>Stops the download and takes it off the list; the part already written stays.</summary>
    Public Sub RemoveDownload(d As Downloader)
        d.Pause()
        SyncLock list
            If Not list.Remove(d) Then Return
        End SyncLock
        RaiseEvent DownloadRemoved(Me, New DownloaderEventArgs(d))
    End Sub

    Public Sub PauseAll()
        ' Every working download is told to stop before any is waited for, so none runs on to its end meanwhile.
        For Each d As Downloader In Downloads.Where(Function(x) x.IsWorking)
            d.State = DownloaderState.Pausing
        Next
        For Each d As Downloader In Downloads
            d.Pause()
        Next
    End Sub

    Friend Sub OnStarted(d As Downloader)
        RaiseEvent DownloadStarted(Me, New DownloaderEventArgs(d))
    End Sub

    Friend Sub OnEnded(d As Downloader)
        RaiseEvent DownloadEnded(Me, New DownloaderEventArgs(d))
    End Sub
End Class
