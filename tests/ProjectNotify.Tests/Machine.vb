Imports System.IO

' Sets the machine up as start.sh does for ProjectNotify: the web host stand-in runs, and the INI files that the
' installer and the data installs write (ProgramData\LanleVel) say what is installed, some of it with older dates.
<SetUpFixture>
Public Class Machine
    Public Shared ReadOnly Root As String = Path.GetFullPath(Path.Combine(TestContext.CurrentContext.TestDirectory, "..", "..", "..", ".."))
    Public Shared ReadOnly LanleVel As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "LanleVel")

    <OneTimeSetUp>
    Public Sub SetUp()
        StartWebHost()
        Dim data As String = Path.Combine(Root, "stubs", "ProgramData", "LanleVel")
        For Each f As String In Directory.GetFiles(data, "*.ini", SearchOption.AllDirectories)
            Dim target As String = Path.Combine(LanleVel, f.Substring(data.Length + 1))
            Directory.CreateDirectory(Path.GetDirectoryName(target))
            File.Copy(f, target, True)
        Next
    End Sub

    ''' <summary>
    ''' The program has one frmMain per process, which takes the download manager's events while the process lives;
    ''' a test's window lets go of them when the test ends, as if its process had ended.
    ''' </summary>
    Public Shared Sub Release(frm As MyDownloader.App.frmMain)
        If frm IsNot Nothing Then GetType(MyDownloader.App.frmMain).GetProperty("dlManager", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(frm, Nothing)
    End Sub
End Class
