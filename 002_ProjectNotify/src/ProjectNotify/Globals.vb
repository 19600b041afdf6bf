' Holds the program's shared state and its self-update logic: theme colours, status flags, a
' shared logger and the Squirrel update flow. UpdateApp reads the feed address from a SquirrelURL
' file beside the executable. When releases are pending, it downloads and applies them behind a
' progress form, backs up the per-user settings file, rebuilds the shortcuts and restarts. On a
' start with nothing to apply, it calls RestoreSettings instead, which copies that backup back and
' upgrades the settings once. Squirrel's install and uninstall hooks, wired through HandleEvents,
' create or remove the shortcuts.
Imports System.Drawing
Imports System.Configuration
Imports Configura.Lib
Imports System.IO.Compression
Imports System.IO
Imports System.Reflection
Imports System.Data
Imports C1.Win.C1Themes
Imports Squirrel

Namespace ProjectNotify
Module Globals
    Public clientlog As New DataTable
    ''' <summary>
    ''' Built once, when the module is first used, from the folder that PMPointer.GetPMFolder
    ''' returns plus a Logos subfolder.
    ''' </summary>
    Public images_path As String = PMPointer.GetPMFolder + "\Logos"

    Public logger As New Logger("Notify")
    Public ds As clsDataSet
    Public isBusy As Boolean
    Public myDownloadErrors As Integer

    Public isLoggedIn As Boolean
    Public isOfflineMode As Boolean

    'THEME VARIABLES
    Public myTheme As String
    Public myFooterColor As Color
    Public myTextColor As Color
    Public myAccentColor As Color
    Public myLightColor As Color
    Public myDarkColor As Color


    ''' <summary>
    ''' Picks the light or dark C1 theme from the isDarkTheme user setting and fills the colour
    ''' fields to match. Accent, light and dark are the same purple (116, 81, 188) in both branches,
    ''' so only the footer and text colours differ. Until this runs, myTheme is Nothing and the
    ''' colours are Color.Empty.
    ''' </summary>
    Public Sub SetTheme()
        If My.Settings.isDarkTheme Then
            C1ThemeController.ApplicationTheme = "NotifyDark"
            myTheme = "NotifyDark"
            myFooterColor = Color.FromArgb(45, 45, 48)
            myTextColor = Color.White
            myAccentColor = Color.FromArgb(255, 116, 81, 188)
            myLightColor = Color.FromArgb(255, 116, 81, 188)
            myDarkColor = Color.FromArgb(255, 116, 81, 188)
        Else
            C1ThemeController.ApplicationTheme = "Notify"
            myTheme = "Notify"
            myFooterColor = Color.FromArgb(242, 242, 242)
            myTextColor = Color.Black
            myAccentColor = Color.FromArgb(255, 116, 81, 188)
            myLightColor = Color.FromArgb(255, 116, 81, 188)
            myDarkColor = Color.FromArgb(255, 116, 81, 188)
        End If
    End Sub

    Public mychannel As String = ""
    ''' <summary>
    ''' Reads the feed address verbatim from a file named SquirrelURL in the entry assembly's
    ''' folder. If the file is missing, it logs an error and returns an empty string, which makes
    ''' UpdateApp skip updating entirely.
    ''' </summary>
    Private Function GetUpdateURL() As String
        Dim UpdateUrl As String = ""
        Dim appfolder As String = System.IO.Path.GetDirectoryName(Assembly.GetEntryAssembly.Location)
        Dim filename As String = String.Format("{0}\SquirrelURL", appfolder)

        If IO.File.Exists(filename) Then
            UpdateUrl = IO.File.ReadAllText(filename)
        Else
            logger.Error(String.Format("{0} missing from the directory. Cannot update application.", filename))
        End If

        Return UpdateUrl
    End Function

    ''' <summary>
    ''' The per-user settings file that .NET uses for this executable. Its path includes the
    ''' assembly version, so each installed version looks for its settings in a different folder.
    ''' </summary>
    Dim currentConfig As String = ConfigurationManager.OpenExeConfiguration(ConfigurationUserLevel.PerUserRoamingAndLocal).FilePath
    Dim appfolderpath As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)
    Dim rootFolder As String = String.Format("{0}\ProjectMatrix", appfolderpath)
    ''' <summary>
    ''' Version-independent copy of that file, kept under AppData\ProjectMatrix and named after the
    ''' assembly. It carries settings from the version that applies an update to the version that
    ''' starts after it.
    ''' </summary>
    Dim lastConfig As String = String.Format("{0}\{1}.config", rootFolder, My.Application.Info.AssemblyName)

    ''' <summary>
    ''' Overwrites any older copy, creating the ProjectMatrix folder first if needed. It does
    ''' nothing when the settings were never saved, because the file then does not exist.
    ''' </summary>
    Public Sub BackupSettings()
        If IO.File.Exists(currentConfig) Then
            If Not IO.Directory.Exists(rootFolder) Then
                IO.Directory.CreateDirectory(rootFolder)
            End If
            IO.File.Copy(currentConfig, lastConfig, True)
        End If
    End Sub
    ''' <summary>
    ''' Copies a backup left by BackupSettings over the new version's settings file, creating its
    ''' version folder if absent. It then reloads the settings from disk and deletes the backup, so
    ''' the restore happens only once.
    ''' </summary>
    Private Sub RestoreSettings()
        Try
            If IO.File.Exists(lastConfig) Then
                If Not IO.Directory.Exists(System.IO.Path.GetDirectoryName(currentConfig)) Then
                    Dim dirname As String = IO.Directory.GetParent(currentConfig).FullName
                    IO.Directory.CreateDirectory(dirname)
                End If
                IO.File.Copy(lastConfig, currentConfig, True)
                My.Settings.Reload()
                IO.File.Delete(lastConfig)
            End If

            With My.Settings
                ' While isUpgraded equals "False", the settings are upgraded from the previous
                ' version's file. The flag is then saved as "True" so later starts skip this step.
                If .isUpgraded = "False" Then
                    .Upgrade()
                    .isUpgraded = "True"
                    .Save()
                End If
            End With
        Catch ex As Exception
            ' A failed restore deletes the backup so the next start does not retry the same file.
            ' The failure is logged only as a warning, and startup continues.
            If IO.File.Exists(lastConfig) Then
                IO.File.Delete(lastConfig)
            End If
            logger.Warn(ex.ToString)
        End Try
    End Sub

    Private Sub OnFirstRun(ByRef mgr As Squirrel.UpdateManager)
    End Sub
    Private Sub OnInitialInstall(ByRef mgr As Squirrel.UpdateManager, ver As Version)
        Dim v As New NuGet.SemanticVersion(ver.Major, ver.Minor, ver.Build, "")
        CreateShortcuts(String.Format("{0}.{1}.{2}", v.Version.Major, v.Version.Minor, v.Version.Build))
    End Sub

    Private Sub OnUninstall(ByRef mgr As Squirrel.UpdateManager)
        RemoveShortcuts()

        If IO.File.Exists(currentConfig) Then IO.File.Delete(currentConfig)
        If IO.File.Exists(lastConfig) Then IO.File.Delete(lastConfig)
    End Sub
    ''' <summary>
    ''' All four calls pass the link name "Notify", so both desktop calls write the same .lnk, and
    ''' likewise for the Start menu. Each call writes only if its exe is found. If both exes are
    ''' found, the Notify.exe target, saved second, is the one kept.
    ''' </summary>
    Private Sub CreateShortcuts(version As String)
        CreateShortcutForDesktop("Notify", version, "ProjectNotify")
        CreateShortcutForDesktop("Notify", version, "Notify")
        CreateShortcutForStartMenu("Notify", version, "ProjectNotify")
        CreateShortcutForStartMenu("Notify", version, "Notify")
    End Sub
    Private Sub RemoveShortcuts()
        RemoveDesktopShortcut("ProjectNotify")
        RemoveDesktopShortcut("Notify")
        RemoveStartMenuShortcut("ProjectNotify")
        RemoveStartMenuShortcut("Notify")
    End Sub
    Private Sub CreateShortcutForDesktop(name As String, version As String, exename As String)
        Try
            ' Two folder levels up from the running assembly, i.e. the install root that holds the
            ' app-<version> folders. For example, root\app-1.4.2\X.exe gives the target
            ' root\ProjectNotify.exe and the working directory root\app-1.4.2.
            Dim appfolder As String = Path.GetDirectoryName(Path.GetDirectoryName(Assembly.GetEntryAssembly.Location))
            Dim exepath As String = String.Format("{0}\{1}.exe", appfolder, exename)
            Dim WorkingDirectory As String = String.Format("{0}\app-{1}", appfolder, version)

            Dim DesktopPath As String = Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory)
            Dim linklocation As String = String.Format("{0}\{1}{2}.lnk", DesktopPath, name, getDevelopmentString(exepath))

            ' Errors are logged, not thrown, so one failed shortcut does not stop the remaining
            ' calls.
            If IO.File.Exists(exepath) Then
                CreateShortcut(exepath, linklocation, WorkingDirectory)
            End If
        Catch ex As Exception
            logger.Error(ex.ToString, ex)
        End Try
    End Sub
    Private Sub CreateShortcutForStartMenu(name As String, version As String, exename As String)
        Try
            ' Here existence is tested on the exe beside the running assembly, while the link
            ' still targets the same-named exe in the install root.
            Dim appfolder As String = Path.GetDirectoryName(Assembly.GetEntryAssembly.Location)
            Dim programsfolder As String = Path.GetDirectoryName(appfolder)
            Dim exepathCurrent As String = String.Format("{0}\{1}.exe", appfolder, exename)
            Dim exepath As String = String.Format("{0}\{1}.exe", programsfolder, exename)
            Dim WorkingDirectory As String = String.Format("{0}\app-{1}", programsfolder, version)

            Dim StartMenuPath As String = Environment.GetFolderPath(Environment.SpecialFolder.StartMenu) + "\Programs\Configura"
            Dim linklocation As String = String.Format("{0}\{1}{2}.lnk", StartMenuPath, name, getDevelopmentString(exepath))

            If Not IO.Directory.Exists(StartMenuPath) Then
                IO.Directory.CreateDirectory(StartMenuPath)
            End If

            If IO.File.Exists(exepathCurrent) Then
                CreateShortcut(exepath, linklocation, WorkingDirectory)
            End If
        Catch ex As Exception
            logger.Error(ex.ToString, ex)
        End Try
    End Sub
    Private Sub CreateShortcut(exepath As String, linklocation As String, WorkingDirectory As String)
        Try
            ' Late-binds the Windows Script Host shell through COM. CreateShortcut returns an
            ' object for the path, and Save writes it, replacing any existing .lnk.
            Dim shell As IWshRuntimeLibrary.WshShell = CType(CreateObject("WScript.Shell"), IWshRuntimeLibrary.WshShell)
            Dim shortcut As IWshRuntimeLibrary.IWshShortcut = CType(shell.CreateShortcut(linklocation), IWshRuntimeLibrary.IWshShortcut)

            shortcut.TargetPath = exepath
            shortcut.WorkingDirectory = WorkingDirectory
            shortcut.IconLocation = exepath
            shortcut.Description = Path.GetFileNameWithoutExtension(linklocation) + " " & vbNewLine & "By Configura"
            shortcut.Save()
        Catch ex As Exception
            logger.Error("Error creating shortcut: " & linklocation & " Exe Path: " & exepath & " Working Directory: " & WorkingDirectory & " Exception: " & ex.Message, ex)
        End Try
    End Sub
    Private Function getDevelopmentString(exepath As String) As String
        If isDevelopment(exepath) Then
            Return " (Development)"
        Else
            Return ""
        End If
    End Function
    Private Function isDevelopment(exepath As String) As Boolean
        ' Case-sensitive substring test anywhere in the path. A folder such as "Notify
        ' Development" makes link names end in " (Development)".
        Return exepath.Contains("Development")
    End Function
    Private Sub RemoveDesktopShortcut(name As String)
        Try
            Dim exepath As String = Assembly.GetEntryAssembly.Location
            Dim DesktopPath As String = Environment.GetFolderPath(Environment.SpecialFolder.Desktop)
            Dim linklocation As String = String.Format("{0}\{1}{2}.lnk", DesktopPath, name, getDevelopmentString(exepath))
            If IO.File.Exists(linklocation) Then
                IO.File.Delete(linklocation)
            End If
        Catch ex As Exception
            logger.Error(ex.ToString, ex)
        End Try
    End Sub
    Private Sub RemoveStartMenuShortcut(name As String)
        Try
            Dim exepath As String = Assembly.GetEntryAssembly.Location
            'New
            Dim StartMenuPath As String = Environment.GetFolderPath(Environment.SpecialFolder.StartMenu) + "\Programs\Configura"
            Dim linklocation As String = String.Format("{0}\{1}{2}.lnk", StartMenuPath, name, getDevelopmentString(exepath))

            If IO.File.Exists(linklocation) Then
                IO.File.Delete(linklocation)
            End If

            'OLD
            StartMenuPath = Environment.GetFolderPath(Environment.SpecialFolder.StartMenu) + "\Programs\ProjectMatrix"
            ' Repeats the delete in a ProjectMatrix Start menu folder. A link missing from either
            ' folder is skipped.
            linklocation = String.Format("{0}\{1}{2}.lnk", StartMenuPath, name, getDevelopmentString(exepath))

            If IO.File.Exists(linklocation) Then
                IO.File.Delete(linklocation)
            End If

        Catch ex As Exception
            logger.Error(ex.ToString, ex)
        End Try
    End Sub


    ''' <summary>
    ''' ShowPopup defaults to True and DisableSoftware to False. Message and Title start as Nothing.
    ''' </summary>
    Public Class DeprecationInfo
        Public Property Message As String
        Public Property Title As String
        Public Property ShowPopup As Boolean = True
        Public Property DisableSoftware As Boolean = False
    End Class
    Public isRestartRequired As Boolean = False
    ''' <summary>
    ''' Becomes True only when UpdateApp finishes without an exception, including when there is no
    ''' feed address or no release. A failed check, download or apply leaves it False.
    ''' </summary>
    Public UpdateAppComplete As Boolean = False
    Public Async Sub UpdateApp()
        Try
            ' First, we use the Squirrel API to perform the actual update.
            Dim updateurl As String = GetUpdateURL()
            If updateurl <> "" Then

                Using manager = New Squirrel.UpdateManager(updateurl)
                    ' Runs the matching callback when Squirrel launched the process for install,
                    ' uninstall or first run. The update hook is left empty.
                    Squirrel.SquirrelAwareApp.HandleEvents(
                        onInitialInstall:=Sub(v) OnInitialInstall(manager, v),
                        onAppUpdate:=Nothing,
                        onAppUninstall:=Sub(v) OnUninstall(manager),
                        onFirstRun:=Sub() OnFirstRun(manager))
                    ' Squirrel.UpdateInfo is used to get version information about the new release

                    Dim ui = Await manager.CheckForUpdate()
                    ' Releases are sorted by version so that Last is the newest, which the form
                    ' shows beside the installed version.
                    If ui.ReleasesToApply.Any() Then
                        isRestartRequired = True
                        Dim orderedreleases = From x In ui.ReleasesToApply Order By x.Version
                        Dim latestversion = orderedreleases.Last()
                        Dim currentversion = ui.CurrentlyInstalledVersion
                        Dim updateform As New frmUpgrade
                        With updateform
                            .Label1.Text = latestversion.Version.ToString()
                            .Label2.Text = currentversion.Version.ToString()
                            .Show()
                        End With

                        Try
                            Await manager.DownloadReleases(orderedreleases, Function(progress) updateform.StepProgress(progress, "Downloading"))

                            Await manager.ApplyReleases(ui,
                            Function(progress) updateform.StepProgress(progress, "Applying"))

                            Await manager.UpdateApp(Function(progress) updateform.StepProgress(progress, "Updating"))
                        Finally
                            ' The form closes even on failure. The exception then reaches the
                            ' outer Catch, skipping the settings backup, the shortcut rebuild and
                            ' the restart.
                            updateform.Close()
                        End Try

                        ' The backup must be taken before the restart, so that the new version,
                        ' finding nothing to apply, restores it in RestoreSettings.
                        BackupSettings()
                        RemoveShortcuts()
                        CreateShortcuts(latestversion.Version.ToString)
                    Else
                        RestoreSettings()
                    End If
                End Using
                If isRestartRequired = True Then
                    Squirrel.UpdateManager.RestartApp()
                End If
            End If
            UpdateAppComplete = True
        Catch ex As Exception
            Dim msg As String = "Couldn't acquire lock, is another instance running"
            ' A failure whose message asks whether another instance is running is logged as a
            ' warning. Any other failure is logged as an error.
            If ex.Message.Contains(msg) Then
                logger.Warn(msg)
            Else
                logger.Error(ex.ToString, ex)
            End If
        End Try
    End Sub
End Module

End Namespace
