' Entry point that passes the command-line arguments to the shared App instance's Start method.
Imports MyDownloader.App.SingleInstancing

Namespace MyDownloader.App

Class Program
    <STAThread()> _
   Friend Shared Sub Main(args() As String)
       Dim appInstance As App = App.Instance
       appInstance.Start(args)
   End Sub
End Class

End Namespace
