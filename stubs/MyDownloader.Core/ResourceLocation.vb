' Stand-in for MyDownloader.Core's ResourceLocation: the address of a file to download.
Public Class ResourceLocation
    Public Property URL As String
    ''' <summary>The scheme of URL once BindProtocolProviderType has checked it (http, https, ftp, file).</summary>
    Public Property ProtocolProviderType As String

    Public Shared Function FromURL(url As String) As ResourceLocation
        Return New ResourceLocation With {.URL = url}
    End Function

    ''' <summary>Binds the location to the protocol of its URL; throws when the URL cannot be fetched.</summary>
    Public Sub BindProtocolProviderType()
        Dim scheme As String = New Uri(URL).Scheme
        If Not {"http", "https", "ftp", "file"}.Contains(scheme) Then
            Throw New NotSupportedException("No protocol provider for " & URL)
        End If
        ProtocolProviderType = scheme
    End Sub

    Public Overrides Function ToString() As String
        Return URL
    End Function
End Class
