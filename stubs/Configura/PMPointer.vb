' Stand-in for Configura.Lib.PMPointer: the program's folder under ProgramData and the data path chosen in UI.frmProjectSpec (kept in DataPath.txt there).
Namespace Configura.Lib
    Public NotInheritable Class PMPointer
        Public Shared Function GetPMFolder() As String
            Dim programData As String = If(Environment.GetEnvironmentVariable("ProgramData"), Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData))
            Return Path.Combine(programData, "LanLevel", "ProjectNotify")
        End Function

        ''' <summary>The data path saved by frmProjectSpec, else the Data folder under GetPMFolder.</summary>
        Public Shared Function GetDataPath() As String
            If File.Exists(PointerFile) Then Return File.ReadAllText(PointerFile).Trim()
            Return Path.Combine(GetPMFolder, "Data")
        End Function

        Friend Shared Sub SetDataPath(value As String)
            Directory.CreateDirectory(GetPMFolder)
            File.WriteAllText(PointerFile, value)
        End Sub

        Private Shared ReadOnly Property PointerFile As String
            Get
                Return Path.Combine(GetPMFolder, "DataPath.txt")
            End Get
        End Property
    End Class
End Namespace
