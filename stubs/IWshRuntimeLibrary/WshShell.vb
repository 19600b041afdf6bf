' Stand-in for IWshRuntimeLibrary (WScript.Shell): CreateObject("WScript.Shell") finds WshShell by its ProgId in this referenced assembly; IWshShortcut.Save writes a Windows shell link (.lnk) file.
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Text

Namespace IWshRuntimeLibrary
    <ProgId("WScript.Shell")>
    Public Class WshShell
        Public Function CreateShortcut(pathLink As String) As IWshShortcut
            Return New IWshShortcut(pathLink)
        End Function
    End Class

    ''' <summary>A shortcut to be saved at FullName (named as the interface that the code casts to).</summary>
    Public Class IWshShortcut
        Public ReadOnly Property FullName As String
        Public Property TargetPath As String = ""
        Public Property WorkingDirectory As String = ""
        Public Property IconLocation As String = ""
        Public Property Description As String = ""

        Friend Sub New(fullName As String)
            Me.FullName = fullName
        End Sub

        ''' <summary>Writes the link: header, link info with the target as local base path, then name, working directory and icon strings.</summary>
        Public Sub Save()
            Const HasLinkInfo = &H2, HasName = &H4, HasWorkingDir = &H10, HasIconLocation = &H40, IsUnicode = &H80
            Dim target As Byte() = Encoding.Default.GetBytes(TargetPath & vbNullChar)
            Using w As New BinaryWriter(File.Create(FullName))
                w.Write(&H4C)
                w.Write(New Guid("00021401-0000-0000-C000-000000000046").ToByteArray())
                w.Write(HasLinkInfo Or HasName Or HasWorkingDir Or HasIconLocation Or IsUnicode)
                w.Write(New Byte(35) {}) ' attributes, three file times, file size, icon index
                w.Write(1) ' show normal
                w.Write(New Byte(11) {}) ' hot key and reserved
                ' Link info: 28-byte header, a 17-byte volume id (fixed drive, empty label), the base path, an empty suffix.
                w.Write(28 + 17 + target.Length + 1)
                w.Write(28)
                w.Write(1)
                w.Write(28)
                w.Write(28 + 17)
                w.Write(0)
                w.Write(28 + 17 + target.Length)
                w.Write(17) : w.Write(3) : w.Write(0) : w.Write(16) : w.Write(CByte(0))
                w.Write(target)
                w.Write(CByte(0))
                For Each s In {Description, WorkingDirectory, IconLocation}
                    w.Write(CUShort(s.Length))
                    w.Write(Encoding.Unicode.GetBytes(s))
                Next
                w.Write(0)
            End Using
        End Sub
    End Class
End Namespace
