' Stand-in for Configura.Lib.Logger: appends dated lines to <name>.log in the Logs folder under PMPointer.GetPMFolder and shows a message box when asked.
Namespace Configura.Lib
    Public Class Logger
        Private ReadOnly _name As String
        Private Shared ReadOnly _lock As New Object

        Public Sub New(name As String)
            _name = name
        End Sub

        ''' <summary>The log file of the given program name; "" means this logger's own file.</summary>
        Public Function GetFileName(name As String) As String
            Return Path.Combine(PMPointer.GetPMFolder, "Logs", If(name = "", _name, name) & ".log")
        End Function

        Public Sub [Error](message As String, Optional ex As Exception = Nothing, Optional show As Boolean = False, Optional title As String = "Error", Optional owner As IWin32Window = Nothing)
            Write("ERROR", If(ex Is Nothing OrElse message = ex.ToString, message, message & Environment.NewLine & ex.ToString))
            If show Then MessageBox.Show(owner, message, title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Sub

        Public Sub Warn(message As String, Optional show As Boolean = False, Optional title As String = "Warning")
            Write("WARN", message)
            If show Then MessageBox.Show(message, title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Sub

        Public Sub Info(message As String, Optional show As Boolean = False, Optional title As String = "Information")
            Write("INFO", message)
            If show Then MessageBox.Show(message, title, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Sub

        Public Sub Debug(message As String)
            Write("DEBUG", message)
        End Sub

        Private Sub Write(level As String, message As String)
            Dim logFile As String = GetFileName("")
            SyncLock _lock
                Directory.CreateDirectory(Path.GetDirectoryName(logFile))
                File.AppendAllText(logFile, String.Format("{0:yyyy-MM-dd HH:mm:ss} [{1}] {2}{3}", Date.Now, level, message, Environment.NewLine))
            End SyncLock
        End Sub
    End Class
End Namespace
