' Stand-in for MyDownloader's speed limit extension: one byte-rate budget shared by all downloads.
Imports System.Threading

Namespace Extensions
    Public Class SpeedLimitParameters
        Public Property Enabled As Boolean
        ''' <summary>Bytes per second for all downloads together.</summary>
        Public Property MaxRate As Double
    End Class

    Public Class SpeedLimitExtension
        Public ReadOnly Property Parameters As New SpeedLimitParameters
        Private windowStart As Date = Date.UtcNow
        Private windowBytes As Long

        ''' <summary>The newest extension is the one the downloads obey.</summary>
        Public Sub New()
            DownloadManager.Instance.SpeedLimit = Me
        End Sub

        ''' <summary>Called after each read: sleeps until the bytes read fit the rate.</summary>
        Friend Sub WaitFor(bytes As Integer)
            If Not Parameters.Enabled OrElse Parameters.MaxRate <= 0 Then Return
            SyncLock Me
                Dim elapsed As Double = (Date.UtcNow - windowStart).TotalSeconds
                If elapsed > 1 Then
                    windowStart = Date.UtcNow
                    windowBytes = 0
                    elapsed = 0
                End If
                windowBytes += bytes
                Dim wait As Double = windowBytes / Parameters.MaxRate - elapsed
                If wait > 0 Then Thread.Sleep(CInt(wait * 1000))
            End SyncLock
        End Sub
    End Class
End Namespace
