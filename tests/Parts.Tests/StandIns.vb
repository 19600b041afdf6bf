Imports System.IO
Imports Microsoft.Win32

' Sets the machine up as start.sh does (hosts entries, trusted certificate, web host stand-in on ports 80 and 443)
' and writes the registration values that the installer writes.
<SetUpFixture>
Public Class StandIns
    Public Shared ReadOnly Root As String = Path.GetFullPath(Path.Combine(TestContext.CurrentContext.TestDirectory, "..", "..", "..", ".."))
    Public Shared ReadOnly Posts As String = Path.Combine(Root, "stubs", "WebHost", "posts")

    <OneTimeSetUp>
    Public Sub SetUp()
        StartWebHost()
        Directory.CreateDirectory(Posts)
        Dim rk As RegistryKey = Registry.CurrentUser.CreateSubKey("Software\LanleVel\Registration")
        For Each pair In {"First Name|Ada", "Last Name|Lovelace", "City|London", "State|LDN", "Zip|W1", "Country|UK", "Business Phone|555-0100", "Email|ada@example.org"}
            rk.SetValue(pair.Split("|"c)(0), pair.Split("|"c)(1))
        Next
        rk.Close()
    End Sub

    ''' <summary>Starts a program; env holds name, value, name, value...</summary>
    Public Shared Function Start(file As String, args As String, dir As String, ParamArray env() As String) As Process
        Dim info As New ProcessStartInfo(file, args) With {.UseShellExecute = False, .WorkingDirectory = dir}
        For i As Integer = 0 To env.Length - 1 Step 2
            info.EnvironmentVariables(env(i)) = env(i + 1)
        Next
        Return Process.Start(info)
    End Function

    ''' <summary>Presses key in the visible window titled title, once it shows.</summary>
    Public Shared Sub Press(title As String, key As String)
        Using p As Process = Start("timeout", "30 xdotool search --sync --onlyvisible --name ^" & title & "$ sleep 0.5 windowfocus --sync %1 key " & key, ".")
            p.WaitForExit()
        End Using
    End Sub

    Public Shared Function NewFolder() As String
        NewFolder = Path.Combine(Path.GetTempPath(), "parts-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(NewFolder)
    End Function
End Class
