' Stand-in for Windows Installer's msiexec.exe: installs nothing; appends its command line as one line to the
' file named by MSIEXEC_LOG, else to msiexec.log beside it, so a run can read what it was asked to do.
Module msiexec
    Sub Main(args As String())
        Dim log As String = Environment.GetEnvironmentVariable("MSIEXEC_LOG")
        If String.IsNullOrEmpty(log) Then log = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "msiexec.log")
        Dim quoted = args.Select(Function(a) If(a.Contains(" "), """" & a & """", a))
        IO.File.AppendAllText(log, String.Join(" ", quoted) & Environment.NewLine)
    End Sub
End Module
