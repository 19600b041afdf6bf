Namespace MyDownloader.App

''' <summary>Help > About: the program's name, version and copyright.</summary>
Public Class frmAbout

    Private Sub frmAbout_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Label1.Text = clsVars.appname
        Label2.Text = "Version " & My.Application.Info.Version.ToString & vbCrLf & My.Application.Info.Copyright
    End Sub
End Class

End Namespace
