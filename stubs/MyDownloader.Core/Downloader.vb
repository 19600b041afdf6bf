' Stand-in for MyDownloader.Core's Downloader: one HTTP (or ftp/file) download into a local file,
' resumed with a Range request after a pause, falling back to the mirrors when a location fails.
Imports System.ComponentModel
Imports System.IO
Imports System.Net
Imports System.Threading

Public Enum DownloaderState
    NeedToPrepare
    Working
    Pausing
    Paused
    Ended
    EndedWithError
End Enum

Public Class Downloader
    Public ReadOnly Property ResourceLocation As ResourceLocation
    Public ReadOnly Property Mirrors As ResourceLocation()
    Public ReadOnly Property LocalFile As String
    ''' <summary>Asked-for connections; this stand-in fetches with one.</summary>
    Public ReadOnly Property Segments As Integer
    Public Property State As DownloaderState = DownloaderState.NeedToPrepare
    Public Property FileSize As Long = -1
    Public Property Transfered As Long
    Public Property LastError As Exception
    Public Property Rate As Double

    Private ReadOnly operation As AsyncOperation
    Private worker As Thread

    Friend Sub New(rl As ResourceLocation, mirrors As ResourceLocation(), localFile As String, segments As Integer, operation As AsyncOperation)
        ResourceLocation = rl
        Me.Mirrors = If(mirrors, {})
        Me.LocalFile = localFile
        Me.Segments = segments
        Me.operation = operation
    End Sub

    Public ReadOnly Property Progress As Double
        Get
            If FileSize <= 0 Then Return If(State = DownloaderState.Ended, 100, 0)
            Return Transfered * 100.0 / FileSize
        End Get
    End Property

    Public ReadOnly Property IsWorking As Boolean
        Get
            Return State = DownloaderState.Working OrElse State = DownloaderState.Pausing
        End Get
    End Property

    Public Sub Start()
        If IsWorking OrElse State = DownloaderState.Ended Then Return
        State = DownloaderState.Working
        worker = New Thread(AddressOf Run) With {.IsBackground = True}
        worker.Start()
        operation.Post(Sub(x) DownloadManager.Instance.OnStarted(Me), Nothing)
    End Sub

    ''' <summary>Stops the transfer and waits for it; Start continues from the bytes already written.</summary>
    Public Sub Pause()
        If Not IsWorking Then Return
        State = DownloaderState.Pausing
        worker.Join()
    End Sub

    Private Sub Run()
        Dim locations As New List(Of ResourceLocation) From {ResourceLocation}
        locations.AddRange(Mirrors)
        For Each rl As ResourceLocation In locations
            Try
                If Not Fetch(rl) Then
                    State = DownloaderState.Paused
                    Return
                End If
                State = DownloaderState.Ended
                operation.Post(Sub(x) DownloadManager.Instance.OnEnded(Me), Nothing)
                Return
            Catch ex As Exception
                LastError = New Exception(rl.URL & ": " & ex.Message, ex)
                Transfered = 0
            End Try
        Next
        State = DownloaderState.EndedWithError
        operation.Post(Sub(x) DownloadManager.Instance.OnEnded(Me), Nothing)
    End Sub

    ''' <summary>True when the whole file has arrived, False when a pause stopped it.</summary>
    Private Function Fetch(rl As ResourceLocation) As Boolean
        Dim request As WebRequest = WebRequest.Create(rl.URL)
        Dim http = TryCast(request, HttpWebRequest)
        If http IsNot Nothing AndAlso Transfered > 0 Then http.AddRange(Transfered)
        Using response As WebResponse = request.GetResponse()
            Dim resumed As Boolean = TypeOf response Is HttpWebResponse AndAlso CType(response, HttpWebResponse).StatusCode = HttpStatusCode.PartialContent
            If Not resumed Then Transfered = 0
            If response.ContentLength >= 0 Then FileSize = Transfered + response.ContentLength
            Directory.CreateDirectory(Path.GetDirectoryName(LocalFile.Replace("\"c, "/"c)))
            Using input As Stream = response.GetResponseStream(),
                  output As New FileStream(LocalFile, If(resumed, FileMode.Append, FileMode.Create), FileAccess.Write)
                Dim buffer(4095) As Byte
                Dim started As Date = Date.UtcNow
                Dim startBytes As Long = Transfered
                Do While State = DownloaderState.Working
                    Dim n As Integer = input.Read(buffer, 0, buffer.Length)
                    If n = 0 Then
                        If FileSize < 0 Then FileSize = Transfered
                        Return True
                    End If
                    output.Write(buffer, 0, n)
                    Transfered += n
                    DownloadManager.Instance.SpeedLimit?.WaitFor(n)
                    Rate = (Transfered - startBytes) / Math.Max(0.001, (Date.UtcNow - started).TotalSeconds)
                Loop
            End Using
        End Using
        Return False
    End Function
End Class
