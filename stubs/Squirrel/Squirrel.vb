' Stand-in for Squirrel: UpdateManager reads the RELEASES list ("SHA1 name-x.y.z-full.nupkg size" lines) at a folder or HTTP
' address, compares it with the installed version (the running exe's app-x.y.z folder or assembly version, or a newer app-x.y.z
' beside it), downloads the packages into packages\ of the install root (the folder above the running exe's folder) and
' unpacks the newest one's lib\<framework>\ files into app-x.y.z there; RestartApp starts the newest app-x.y.z's copy of the
' running exe. SquirrelAwareApp.HandleEvents runs the callbacks for the --squirrel-* arguments.
Imports System.IO
Imports System.IO.Compression
Imports System.Net
Imports System.Reflection
Imports System.Security.Cryptography
Imports System.Text.RegularExpressions
Imports NuGet

Namespace Squirrel
    Public Class ReleaseEntry
        Public Property SHA1 As String
        Public Property Filename As String
        Public Property Filesize As Long
        Public Property Version As SemanticVersion

        Friend Shared Function Parse(line As String) As ReleaseEntry
            ' Only full-package lines match; a delta line (…-delta.nupkg) gives Nothing, which
            ' CheckForUpdate then drops. Squirrel's own ReleaseEntry parsing also reads delta
            ' packages.
            Dim m = Regex.Match(line.Trim(), "^([0-9a-fA-F]{40})\s+(\S+?-(\d+(\.\d+)+)-full\.nupkg)\s+(\d+)$")
            If Not m.Success Then Return Nothing
            Return New ReleaseEntry With {.SHA1 = m.Groups(1).Value, .Filename = m.Groups(2).Value, .Version = SemanticVersion.Parse(m.Groups(3).Value), .Filesize = CLng(m.Groups(5).Value)}
        End Function
    End Class

    Public Class UpdateInfo
        Public Property CurrentlyInstalledVersion As ReleaseEntry
        Public Property ReleasesToApply As List(Of ReleaseEntry)
    End Class

    Public Class UpdateManager
        Implements IDisposable
        Private Shared ReadOnly AppFolder As String = Path.GetDirectoryName(Assembly.GetEntryAssembly.Location)
        Private Shared ReadOnly RootFolder As String = Path.GetDirectoryName(AppFolder)
        Private ReadOnly _url As String

        Public Sub New(urlOrPath As String)
            _url = urlOrPath
        End Sub

        Public Function CheckForUpdate() As Task(Of UpdateInfo)
            Return Task.Run(Function()
                                Dim current = {If(VersionOf(AppFolder), New SemanticVersion(Assembly.GetEntryAssembly.GetName.Version))}.Concat(Directory.GetDirectories(RootFolder, "app-*").Select(AddressOf VersionOf)).Max()
                                Dim releases As String
                                Using reader As New StreamReader(New MemoryStream(Fetch("RELEASES")))
                                    releases = reader.ReadToEnd()
                                End Using
                                Return New UpdateInfo With {
                                    .CurrentlyInstalledVersion = New ReleaseEntry With {.Version = current},
                                    .ReleasesToApply = releases.Split({vbCr, vbLf}, StringSplitOptions.RemoveEmptyEntries).Select(AddressOf ReleaseEntry.Parse).Where(Function(r) r IsNot Nothing AndAlso r.Version.CompareTo(current) > 0).ToList()}
                            End Function)
        End Function

        Public Function DownloadReleases(releasesToDownload As IEnumerable(Of ReleaseEntry), Optional progress As Action(Of Integer) = Nothing) As Task
            Return Task.Run(Sub()
                                Dim list = releasesToDownload.ToList()
                                Directory.CreateDirectory(PackagesFolder)
                                For i = 0 To list.Count - 1
                                    Dim data = Fetch(list(i).Filename)
                                    Using sha = SHA1.Create()
                                        If BitConverter.ToString(sha.ComputeHash(data)).Replace("-", "") <> list(i).SHA1.ToUpperInvariant() Then Throw New InvalidDataException("Checksum mismatch: " & list(i).Filename)
                                    End Using
                                    File.WriteAllBytes(Path.Combine(PackagesFolder, list(i).Filename), data)
                                    progress?.Invoke((i + 1) * 100 \ list.Count)
                                Next
                            End Sub)
        End Function

        Public Function ApplyReleases(updateInfo As UpdateInfo, Optional progress As Action(Of Integer) = Nothing) As Task
            Return Task.Run(Sub()
                                If Not updateInfo.ReleasesToApply.Any() Then Return
                                Dim latest = updateInfo.ReleasesToApply.OrderBy(Function(r) r.Version).Last()
                                Dim target = Path.Combine(RootFolder, "app-" & latest.Version.ToString)
                                Using zip = ZipFile.OpenRead(Path.Combine(PackagesFolder, latest.Filename))
                                    Dim files = zip.Entries.Where(Function(en) en.FullName.StartsWith("lib/") AndAlso en.Name <> "").ToList()
                                    For i = 0 To files.Count - 1
                                        Dim dest = Path.Combine(target, files(i).FullName.Split({"/"c}, 3)(2))
                                        Directory.CreateDirectory(Path.GetDirectoryName(dest))
                                        files(i).ExtractToFile(dest, True)
                                        progress?.Invoke((i + 1) * 100 \ files.Count)
                                    Next
                                End Using
                            End Sub)
        End Function

        ''' <summary>Check, download and apply in one; the halves of the progress are download and apply.</summary>
        Public Async Function UpdateApp(Optional progress As Action(Of Integer) = Nothing) As Task
            Dim info = Await CheckForUpdate()
            If info.ReleasesToApply.Any() Then
                Await DownloadReleases(info.ReleasesToApply, Sub(p) progress?.Invoke(p \ 2))
                Await ApplyReleases(info, Sub(p) progress?.Invoke(50 + p \ 2))
            End If
            progress?.Invoke(100)
        End Function

        ''' <summary>Starts the newest app-x.y.z's copy of the running exe and ends this process.</summary>
        Public Shared Sub RestartApp()
            Dim newest = Directory.GetDirectories(RootFolder, "app-*").OrderBy(AddressOf VersionOf).Last()
            Process.Start(Path.Combine(newest, Path.GetFileName(Assembly.GetEntryAssembly.Location)))
            Environment.Exit(0)
        End Sub

        ''' <summary>
        ''' Does nothing in this stub, whereas Squirrel's UpdateManager releases the resources it
        ''' holds when disposed.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub

        Private ReadOnly Property PackagesFolder As String
            Get
                Return Path.Combine(RootFolder, "packages")
            End Get
        End Property

        Private Function Fetch(name As String) As Byte()
            If _url.StartsWith("http://", StringComparison.OrdinalIgnoreCase) OrElse _url.StartsWith("https://", StringComparison.OrdinalIgnoreCase) Then
                Using client As New WebClient
                    Return client.DownloadData(_url.TrimEnd("/"c) & "/" & name)
                End Using
            End If
            Return File.ReadAllBytes(Path.Combine(_url, name))
        End Function

        ''' <summary>The version in a folder name app-x.y.z, else Nothing.</summary>
        Private Shared Function VersionOf(folder As String) As SemanticVersion
            Dim v As SemanticVersion = Nothing
            Dim name = Path.GetFileName(folder)
            If name.StartsWith("app-") AndAlso SemanticVersion.TryParse(name.Substring(4), v) Then Return v
            Return Nothing
        End Function
    End Class

    Public NotInheritable Class SquirrelAwareApp
        ''' <summary>Runs the callback for --squirrel-firstrun, or for --squirrel-install/-updated/-uninstall x.y.z and then ends the process.</summary>
        Public Shared Sub HandleEvents(Optional onInitialInstall As Action(Of Version) = Nothing, Optional onAppUpdate As Action(Of Version) = Nothing, Optional onAppUninstall As Action(Of Version) = Nothing, Optional onFirstRun As Action = Nothing)
            Dim args = Environment.GetCommandLineArgs().Skip(1).ToArray()
            If args.Length = 1 AndAlso args(0) = "--squirrel-firstrun" Then onFirstRun?.Invoke()
            If args.Length <> 2 Then Return
            ' This stub has no --squirrel-obsolete and no obsoleted callback. In Squirrel's
            ' HandleEvents the third parameter is onAppObsoleted, so callers passing callbacks by
            ' position bind them differently in the two.
            Dim handlers As New Dictionary(Of String, Action(Of Version)) From {{"--squirrel-install", onInitialInstall}, {"--squirrel-updated", onAppUpdate}, {"--squirrel-uninstall", onAppUninstall}}
            If handlers.ContainsKey(args(0)) Then
                handlers(args(0))?.Invoke(Version.Parse(args(1)))
                Environment.Exit(0)
            End If
        End Sub
    End Class
End Namespace
