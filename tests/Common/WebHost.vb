Imports System.IO

Public Module WebHost
    ''' <summary>Runs "start.sh webhost" as a start does: the hosts entries, the trusted certificate and the web host stand-in.</summary>
    Public Sub StartWebHost()
        Dim root As String = Path.GetFullPath(Path.Combine(TestContext.CurrentContext.TestDirectory, "..", "..", "..", ".."))
        Using p As Process = Process.Start(New ProcessStartInfo("bash", "start.sh webhost") With {.UseShellExecute = False, .WorkingDirectory = root})
            p.WaitForExit()
        End Using
    End Sub
End Module
