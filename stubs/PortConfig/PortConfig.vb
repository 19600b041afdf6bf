' Stand-in for PortConfig.exe (opens the client port in the Windows firewall): changes no firewall; appends its
' command line as one line to the file named by PORTCONFIG_LOG, else to PortConfig.log beside it.
Module PortConfig
    Sub Main(args As String())
        Dim log As String = Environment.GetEnvironmentVariable("PORTCONFIG_LOG")
        If String.IsNullOrEmpty(log) Then log = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "PortConfig.log")
        IO.File.AppendAllText(log, String.Join(" ", args) & Environment.NewLine)
    End Sub
End Module
