Imports System.IO

Namespace MyDownloader.App
Public Class clsVars
    ''' <summary>
    ''' Holds the raw text returned by the server script in GetServerPaths.
    ''' </summary>
    Public Shared serverurl As String
    ''' <summary>
    ''' Also used as the scheduled task name and executable name in clsScheduler, and as the INI
    ''' section for the stored update date.
    ''' </summary>
    Public Shared appname As String = "ProjectNotify"
    Public Shared ClientMode As Boolean = False
    Public Shared SvrMode As Boolean = False
    Public Shared StdMode As Boolean = False
    Public Shared NetMode As Boolean = False
    Public Shared StdSvrMode As Boolean = False
    Public Shared pscat As String = ""
    Public Shared pscad As String = ""
    Public Shared psmfg As String = ""
    Public Shared pssym As String = ""
    Public Shared psstartpath As String = ""
    Public Shared progdata As String = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData)
    Public Shared appdata As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)
    Public Shared pspointer As String = ""
    Public Shared sympointer As String = ""
    Public Shared temppath As String = ""
    ''' <summary>
    ''' This INI's appname section holds the installed "Date" that clsWeb.AutoUpdate compares with
    ''' the server's.
    ''' </summary>
    Public Shared swpointer As String = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\LanleVel\PMVersions.ini"
    Public Shared helpguide As String = "http://www.lanlevel.example/downloads/documents/ProjectNotify%20Manual.pdf"
    Public Shared isBeta As Boolean = False
    Public Shared isBetaLocal As Boolean = False
    Public Shared isMax As Boolean = False
    Public Shared logPath As String = appdata & "\LanleVel\ProjectNotify"
    Public Shared is64 = Environment.Is64BitOperatingSystem

    ''' <summary>
    ''' Resolves the pointer INI files first, then reads each data folder from them and trims a
    ''' trailing backslash. A missing or empty value falls back to the matching folder under
    ''' LanleVel\Data in the common application data folder. pscat is read from pspointer, while the
    ''' other three come from sympointer.
    ''' </summary>
    Public Shared Sub GetPaths()
        GetPointers()
        pscat = clsCommon.ReadINI(pspointer, "PSCatalogsInstalledINI", "PATH", progdata & "\LanleVel\Data\Catalogs").TrimEnd("\"c)
        pscad = clsCommon.ReadINI(sympointer, "PSCatalogsInstalledINI", "PATH", progdata & "\LanleVel\Data\Catalogs").TrimEnd("\"c)
        psmfg = clsCommon.ReadINI(sympointer, "MfgSupportFiles", "PATH", progdata & "\LanleVel\Data\MfgSupportFiles").TrimEnd("\"c)
        pssym = clsCommon.ReadINI(sympointer, "SyladsSymbols", "PATH", progdata & "\LanleVel\Data\Symbols").TrimEnd("\"c)
        ' Covers a key that is present but empty, or made only of backslashes, which TrimEnd
        ' reduces to "".
        If pscat = "" Then
            pscat = progdata & "\LanleVel\Data\Catalogs"
        End If
        If pscad = "" Then
            pscad = progdata & "\LanleVel\Data\Catalogs"
        End If
        If psmfg = "" Then
            psmfg = progdata & "\LanleVel\Data\MfgSupportFiles"
        End If
        If pssym = "" Then
            pssym = progdata & "\LanleVel\Data\Symbols"
        End If
        psstartpath = Application.StartupPath.TrimEnd("\"c)
        ' This runs only when no download location is stored. It is set to a "LanleVel Installs"
        ' folder in the temp directory and the settings are saved; temppath is assigned only in
        ' this branch. GetTempPath ends with a backslash, so plain concatenation gives a valid
        ' path.
        If My.Settings.dllocation = "" Then
            My.Settings.dllocation = Path.GetTempPath() & "LanleVel Installs"
            temppath = Path.GetTempPath() & "LanleVel Installs"
            My.Settings.Save()
        End If

    End Sub
    ''' <summary>
    ''' Prefers the pointer INI files in the common application data folder and falls back to copies
    ''' in the Windows directory when those don't exist. Also sets the beta flags from marker files
    ''' beside the executable; beta.test wins over betalocal.test.
    ''' </summary>
    Public Shared Sub GetPointers()
        pspointer = progdata & "\LanleVel\PSInstalledPointer.ini"
        sympointer = progdata & "\LanleVel\PSSymbolsPointer.ini"
        If Not System.IO.File.Exists(pspointer) Then
            pspointer = Environment.GetEnvironmentVariable("windir") & "\PSInstalledPointer.ini"
        End If
        If Not System.IO.File.Exists(sympointer) Then
            sympointer = Environment.GetEnvironmentVariable("windir") & "\PSSymbolsPointer.ini"
        End If

        If IO.File.Exists(My.Application.Info.DirectoryPath & "\beta.test") Then
            isBeta = True
        ElseIf IO.File.Exists(My.Application.Info.DirectoryPath & "\betalocal.test") Then
            isBetaLocal = True
        Else
            isBeta = False
        End If

    End Sub

    ''' <summary>
    ''' Picks the server script by beta flag and stores its reply in serverurl. Any reply containing
    ''' "911" is treated as a shutdown notice: the text after the first ';' is shown and the process
    ''' exits. A "911" reply with no ';' fails on the index and is only logged. GetPHP returns "" on
    ''' failure, so an unreachable server leaves serverurl empty and the app running.
    ''' </summary>
    Public Shared Sub GetServerPaths()
        Dim url As String = ""

        Try
            If isBeta Then
                url = "http://www.lanlevel.example/scripts/PNServerBeta.php"
            ElseIf isBetaLocal Then
                url = "http://www.lanlevel.example/scripts/PNServerBetaLocal.php"

            Else
                url = "http://www.lanlevel.example/scripts/PNServer.php"
            End If

            serverurl = clsWeb.GetPHP(url)

            If serverurl.Contains("911") Then
                Dim srv911 = serverurl.Split(";"c)
                MsgBox(srv911(1), MsgBoxStyle.Exclamation, appname)
                Environment.Exit(0)
            End If
        Catch ex As Exception
            clsCommon.WriteErrorLog("Unable to get PNServer.php", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Derives the mode flags from settings; each matching branch clears all five flags and sets
    ''' one. With AdminTools on and a Mode other than Client or Server, the flags keep their earlier
    ''' values. pscat is read here, so GetPaths must run first.
    ''' </summary>
    Public Shared Sub GetMode()
        If My.Settings.Mode = "Client" And My.Settings.AdminTools Then
            StdMode = False
            ClientMode = True
            SvrMode = False
            NetMode = False
            StdSvrMode = False
        End If
        If My.Settings.Mode = "Server" And My.Settings.AdminTools Then
            StdMode = False
            ClientMode = False
            SvrMode = True
            NetMode = False
            StdSvrMode = False
            ' With autoinstall on, Server mode becomes StdSvrMode instead of SvrMode.
            If My.Settings.autoinstall Then
                StdMode = False
                ClientMode = False
                SvrMode = False
                NetMode = False
                StdSvrMode = True
            End If
        End If

        If My.Settings.AdminTools = False Then
            StdMode = True
            ClientMode = False
            SvrMode = False
            NetMode = False
            StdSvrMode = False
            ' A catalog path on a UNC share, or on any drive that is not fixed, switches
            ' standalone to NetMode. For example, "\\host\share\Catalogs" has root "\\host\share"
            ' and goes straight to NetMode; "E:\Catalogs" on a removable drive does so through the
            ' drive type check.
            Dim root As String = Path.GetPathRoot(pscat)
            If root.StartsWith("\\") Then
                StdMode = False
                ClientMode = False
                SvrMode = False
                NetMode = True
                StdSvrMode = False
            Else
                'Get drive info only if the path does not start with \\
                Dim drive = My.Computer.FileSystem.GetDriveInfo(root)
                If drive.DriveType <> IO.DriveType.Fixed Then
                    StdMode = False
                    ClientMode = False
                    SvrMode = False
                    NetMode = True
                    StdSvrMode = False
                End If
            End If
        End If
    End Sub
End Class
End Namespace
