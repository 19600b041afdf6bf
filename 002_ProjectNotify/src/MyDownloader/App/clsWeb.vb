Imports System.Web.HttpUtility
Imports System.ServiceModel.Syndication
Imports System.Xml

Namespace MyDownloader.App
Public Class clsWeb

    ''' <summary>
    ''' Waits for a network to come up, then reports whether a TCP connection to port 80 succeeds.
    ''' The url argument is passed to Connect as a host name, not as a full URL.
    ''' </summary>
    Public Shared Function CheckURL(ByVal url As String) As Boolean
        clsCommon.WriteLog("Checking URL: " & url)
        Dim i As Integer = 1000
        ' The wait grows by one second each pass (1 s, 2 s, … 29 s), and the loop ends when i
        ' reaches 30000. The longest total wait is therefore 1+2+…+29 = 435 seconds, after which
        ' the connection is tried anyway.
        Do While My.Computer.Network.IsAvailable = False
            System.Threading.Thread.Sleep(i)
            i += 1000
            If i = 30000 Then
                Exit Do
            End If
        Loop
        Try
            Using p As New Net.Sockets.TcpClient
                With p
                    .SendTimeout = 5000
                    .ReceiveTimeout = 5000
                    .Connect(url, 80)
                End With
                Return True
            End Using
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Fetches the URL body as text with a 30-second timeout. An empty body is turned into an
    ''' exception, so every failure, including an empty reply, is logged and returned as "". Callers
    ''' use "" as the failure value.
    ''' </summary>
    Public Shared Function GetPHP(url As String) As String
        clsCommon.WriteLog("Getting PHP: " & url)
        Try

            Dim objRequest As System.Net.WebRequest
            objRequest = System.Net.WebRequest.Create(url)
            objRequest.Timeout = 30000

            Dim objResponse As System.Net.WebResponse
            objResponse = objRequest.GetResponse

            Using objResponse
                Dim stream As System.IO.Stream
                stream = objResponse.GetResponseStream

                Dim reader As System.IO.StreamReader
                reader = New System.IO.StreamReader(stream)

                Dim contents As String
                contents = reader.ReadToEnd

                objResponse.Close()
                stream.Close()
                reader.Close()

                stream.Dispose()
                reader.Dispose()

                clsCommon.WriteLog("Done Getting PHP: " & url)

                If contents = "" Then
                    Throw New Exception("No response from server.")
                Else
                    Return contents
                End If
            End Using

        Catch ex As Exception
            Dim logtext As String
            logtext = "Unable to get " & url & ". A firewall may be blocking this connection. Please check with your network administrator to make sure an exception is added to your firewall."
            clsCommon.WriteErrorLog(logtext, ex.ToString)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Compares the date published by the server script with the Date stored in swpointer. When
    ''' they differ, it starts pnupdate.exe beside the executable and waits 5 seconds. An
    ''' unreachable server ("") skips the update; a missing stored date ends the app.
    ''' </summary>
    Public Shared Sub AutoUpdate()
        Dim url As String = "http://www.lanlevel.example/scripts/PNotifyDate.php"
        If clsVars.isBeta Or clsVars.isBetaLocal Then
            url = "http://www.lanlevel.example/scripts/PNotifyDateBeta.php"
        End If
        Dim pnpath = My.Application.Info.DirectoryPath & "\pnupdate.exe"

        Dim updatedate As String = GetPHP(url)

        Dim storedate As String = clsCommon.ReadINI(clsVars.swpointer, clsVars.appname, "Date", "")
        If storedate = "" Then
            MsgBox("Date is missing from PMVersions.ini. Please reinstall ProjectNotify.")
            Environment.Exit(0)
        End If
        If updatedate <> "" And updatedate <> storedate Then
            clsFile.OpenFileSimple(pnpath, "")
            System.Threading.Thread.Sleep(5000)
        End If
    End Sub

    Public Shared Sub GetRSS()
        ' The script's reply is used as the feed address itself.
        Dim url As String = GetPHP("http://www.lanlevel.example/scripts/PNRSS.php")

        If url = "" Then
            Exit Sub
        End If

        ' XmlReader.Create treats the string as a URI and downloads the feed; errors from here on
        ' are not caught within this method.
        Dim reader = System.Xml.XmlReader.Create(url)

        'Gets RSS feed from reader
        Dim feed = SyndicationFeed.Load(reader)
        reader.Close()

        'Collects title and link of each feed item
        Dim rssarray As New ArrayList

        ' Each item adds two entries, title then first link, so index 0 is the first item's title
        ' and index 1 its link. An empty string stands in for a missing title or link.
        For Each item As SyndicationItem In feed.Items
            rssarray.Add(If(item.Title Is Nothing, "", item.Title.Text))
            rssarray.Add(If(item.Links.Count = 0, "", item.Links(0).Uri.ToString))
        Next

        If rssarray.Count = 0 Then
            Exit Sub
        End If

        Dim latestTitle As String
        latestTitle = rssarray(0)

        ' msgq remembers the last title shown, and the popup appears only when the first title
        ' changes. The title is saved whichever button is pressed, so the same item is not shown
        ' again.
        If My.Settings.msgq <> latestTitle Then
            Dim msgpopup As New frmMsgPopup
            msgpopup.lblRSSTitle.Text = latestTitle
            Dim result As DialogResult = msgpopup.ShowDialog()
            If result = DialogResult.OK Then
                Dim link As Uri = Nothing
                ' Only absolute http or https links are opened, so an empty link or any other
                ' scheme is ignored.
                If Uri.TryCreate(CStr(rssarray(1)), UriKind.Absolute, link) AndAlso
                    (link.Scheme = Uri.UriSchemeHttp OrElse link.Scheme = Uri.UriSchemeHttps) Then
                    Process.Start(link.AbsoluteUri)
                End If
            End If

            My.Settings.msgq = msgpopup.lblRSSTitle.Text
            My.Settings.Save()
            msgpopup.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Adds the manufacturer's logo to imglist under mfgcode, fetching it only when that key is
    ''' absent. If the download or decoding fails, the Logo_404 resource is added under the key
    ''' instead, so later calls don't retry. Near-white pixels are made transparent before the image
    ''' is added.
    ''' </summary>
    Public Shared Sub GetPic(ByVal mfgcode As String, ByRef imglist As ImageList)

        Try

            Dim urlPS As String = String.Format("http://www.lanlevel.example/downloads/images/32/{0}.png", mfgcode)
            Dim bmp As Bitmap = Nothing

            Using web As New System.Net.WebClient
                Try
                    If imglist.Images.ContainsKey(mfgcode) = False Then
                        bmp = Image.FromStream(New IO.MemoryStream(web.DownloadData(urlPS)))
                        imglist.Images.Add(mfgcode, ReplaceColor(bmp, Color.White, Color.Transparent, 20))
                        bmp.Dispose()
                    End If
                Catch
                    If imglist.Images.ContainsKey(mfgcode) = False Then
                        bmp = My.Resources.Logo_404
                        imglist.Images.Add(mfgcode, ReplaceColor(bmp, Color.White, Color.Transparent, 20))
                    End If
                End Try
            End Using

        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' Returns a copy of the image in which every pixel whose R, G and B each fall within
    ''' _tolerance of _colorOld is painted with _colorNew; the input image is left unchanged. For
    ''' example, white with tolerance 20 gives the range 235–255 on each channel, so (240, 250, 236)
    ''' is replaced while (230, 255, 255) is kept.
    ''' </summary>
    Public Shared Function ReplaceColor(ByVal _image As Image, _
                                         ByVal _colorOld As Color, _
                                         ByVal _colorNew As Color, _
                                         ByVal _tolerance As Integer) _
                             As Image
        If _image Is Nothing Then Return Nothing

        Dim ImgNew As Bitmap = CType(_image.Clone(), Bitmap)
        Dim pxColor As Color

        ' The bounds are clamped to 0–255 so the range stays valid near the edges; 255+20 becomes
        ' 255.
        Dim lowR As Integer = Math.Max(_colorOld.R - _tolerance, 0)
        Dim highR As Integer = Math.Min(_colorOld.R + _tolerance, 255)
        Dim lowG As Integer = Math.Max(_colorOld.G - _tolerance, 0)
        Dim highG As Integer = Math.Min(_colorOld.G + _tolerance, 255)
        Dim lowB As Integer = Math.Max(_colorOld.B - _tolerance, 0)
        Dim highB As Integer = Math.Min(_colorOld.B + _tolerance, 255)

        ' for each column...
        For jj As Integer = 0 To ImgNew.Width - 1
            ' for each pixel in that column...
            For ii As Integer = 0 To ImgNew.Height - 1

                ' -- get pixel in NEW image
                pxColor = ImgNew.GetPixel(jj, ii)

                ' -- is new pixel within the tolerance of old pixel?
                If (pxColor.R >= lowR AndAlso pxColor.R <= highR) _
                    AndAlso (pxColor.G >= lowG AndAlso pxColor.G <= highG) _
                    AndAlso (pxColor.B >= lowB AndAlso pxColor.B <= highB) Then

                    ' yes, set it to new color
                    If (_colorNew = Color.Transparent) Then
                        ' A transparent target sets alpha to 0; any other target keeps the pixel's
                        ' original alpha.
                        ImgNew.SetPixel(jj, ii, Color.FromArgb(0, _colorNew.R, _colorNew.G, _colorNew.B))
                    Else
                        ImgNew.SetPixel(jj, ii, Color.FromArgb(pxColor.A, _colorNew.R, _colorNew.G, _colorNew.B))
                    End If
                End If

            Next ' ii (for each pixel in the column...)

        Next ' jj (for each column...)

        ' A clone is returned so the working bitmap can be disposed here while the caller owns the
        ' result.
        Dim result As Image = CType(ImgNew.Clone(), Image)
        ImgNew.Dispose()
        Return result
    End Function

End Class
End Namespace
