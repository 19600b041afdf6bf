Namespace ProjectNotify
''' <summary>
''' Shows the update's progress. Label1 holds the new version, Label2 the installed one.
''' </summary>
Public Class frmUpgrade

    ''' <summary>
    ''' Called from the updater's worker threads: the display is changed on the UI thread.
    ''' </summary>
    Public Function StepProgress(progress As Integer, action As String) As Boolean
        If InvokeRequired Then
            BeginInvoke(New Func(Of Integer, String, Boolean)(AddressOf StepProgress), progress, action)
            Return True
        End If
        ProgressBar1.Value = Math.Max(0, Math.Min(100, progress))
        Label3.Text = String.Format("{0}: {1}%", action, progress)
        Return True
    End Function

End Class
End Namespace
