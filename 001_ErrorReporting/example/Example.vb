' Example caller of ErrorReporting.dll: a program that meets an error and shows the report dialog with
' ErrorReportForm.ShowForm(method, file, line, productcode).
Imports ErrorReporting

Module Example
    Sub Main()
        Try
            LoadSettings()
        Catch ex As Exception
            Dim frame As StackFrame = New StackTrace(ex, True).GetFrame(0)
            Dim report As New ErrorReportForm()
            report.ShowForm(frame.GetMethod().Name, IO.Path.GetFileName(frame.GetFileName()), frame.GetFileLineNumber().ToString(), "ProjectNotify")
            Application.Run(report)
        End Try
    End Sub

    Sub LoadSettings()
        Dim settings As String = Nothing
        Dim interval As Integer = CInt(settings.Trim())
    End Sub
End Module
