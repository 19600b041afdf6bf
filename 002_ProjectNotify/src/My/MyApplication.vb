' Handles application events: a first launch waits for a configured delay and exits on /t, while a
' later launch goes to the running instance, which on /t closes the popup and sets notify before
' calling startpn.
Namespace My

    Partial Friend Class MyApplication

        Private Sub MyApplication_Startup(sender As Object, e As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs) Handles Me.Startup
            Dim delay As Integer = My.Settings.startupdelay
            ' Thread.Sleep takes milliseconds, so the setting is read as milliseconds.
            System.Threading.Thread.Sleep(delay)
            For Each arg As String In e.CommandLine
                ' Cancelling here ends the application before the main form opens.
                If arg = "/t" Then e.Cancel = True
            Next
        End Sub

        Private Sub MyApplication_StartupNextInstance(sender As Object, e As Microsoft.VisualBasic.ApplicationServices.StartupNextInstanceEventArgs) Handles Me.StartupNextInstance
            Try
                For Each arg As String In e.CommandLine
                    If arg = "/t" Then
                        ' A /t launch leaves the running window in the background.
                        e.BringToForeground = False
                        My.Forms.frmPopup.Close()
                        My.Forms.frmMain.notify = True
                    End If
                Next
                My.Forms.frmMain.startpn()
            Catch ex As Exception
                MsgBox(ex.ToString())
            End Try
        End Sub

        Private Sub MyApplication_UnhandledException(sender As Object, e As Microsoft.VisualBasic.ApplicationServices.UnhandledExceptionEventArgs) Handles Me.UnhandledException
            MessageBox.Show(e.Exception.Message, "Error", MessageBoxButtons.OK)
        End Sub

    End Class

End Namespace
