Imports Microsoft.Win32

Public Class Form1

	''' <summary>
	''' Stops every running copy of the program and sets the package name in the installer's source
	''' list to the same file name the download uses, then starts the download off the UI thread.
	''' </summary>
	Private Sub Form1_Load(sender As Object, e As EventArgs) Handles Me.Load
		Try
			' Failures are ignored, so a missing file or lack of rights does not stop the update.
			IO.File.Delete(Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles) & "\LanleVel\ProjectNotify\pnupdater.exe")
		Catch
		End Try
		For Each Instance As Process In Process.GetProcessesByName("ProjectNotify")
			' Each process is waited on after the kill, so no running copy still holds its files
			' when the installer replaces them.
			Instance.Kill()
			Instance.WaitForExit()
		Next

		Try
			My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Classes\Installer\Products\AD6CE82DCD78BD340A516859707F3BB4\SourceList", "PackageName", "ProjectNotify.msi", RegistryValueKind.String)
		Catch
		End Try

		BackgroundWorker1.RunWorkerAsync()
	End Sub

	Private Sub BackgroundWorker1_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
		Dim urlAddress As String = "https://www.lanlevel.example/downloads/software/ProjectNotify.msi"
		Dim localFile As String = "ProjectNotify.msi"

        ' Either marker file beside the executable selects the beta URL; both give the same
        ' result.
        If System.IO.File.Exists(My.Application.Info.DirectoryPath & "\beta.test") Then
            urlAddress = "https://www.lanlevel.example/downloads/software/Beta/ProjectNotify.msi"
        End If

        If System.IO.File.Exists(My.Application.Info.DirectoryPath & "\betalocal.test") Then
            urlAddress = "https://www.lanlevel.example/downloads/software/Beta/ProjectNotify.msi"
        End If

        Using client As New System.Net.WebClient()
            ' The package is saved to the temp folder under the fixed name that the completion
            ' handler passes to msiexec.
            client.DownloadFile(New Uri(urlAddress), IO.Path.GetTempPath() & "\" & localFile)
        End Using
        System.Windows.Forms.Application.DoEvents()
	End Sub

	Private Sub BackgroundWorker1_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
		If e.Error IsNot Nothing Then
			MsgBox("ProjectNotify could not be downloaded: " & e.Error.Message, MsgBoxStyle.Critical)
			System.Windows.Forms.Application.Exit()
			Return
		End If
		Dim installer As New Process()
		installer.StartInfo.FileName = "msiexec.exe"
		' REINSTALL=ALL applies the forced reinstall mode to every feature.
		installer.StartInfo.Arguments = "/fvomus """ & IO.Path.GetTempPath() & "\ProjectNotify.msi"" REINSTALL=ALL REINSTALLMODE=vomus MSIENFORCEUPGRADECOMPONENTRULES=1"
		installer.Start()
		' Close releases only the process handle, so the app exits without waiting for the
		' installer.
		installer.Close()
		System.Windows.Forms.Application.Exit()
	End Sub
End Class
