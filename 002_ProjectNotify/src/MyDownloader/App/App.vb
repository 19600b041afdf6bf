Namespace MyDownloader.App

    ''' <summary>
    ''' The program's start: hands the command line to the application framework (My.Application),
    ''' which keeps one instance, runs the Startup handlers and opens frmMain.
    ''' </summary>
    Public Class App
        Public Shared ReadOnly Instance As New App()

        Public Sub Start(ByVal args() As String)
            My.Application.Run(args)
        End Sub
    End Class

End Namespace
