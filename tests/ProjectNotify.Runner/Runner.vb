Imports System.IO
Imports System.Reflection

''' <summary>
''' Runs ProjectNotify.exe's start (Program.Main with this command line) in this process, so tests can see it from
''' outside: it writes "OPEN name" for each form that opens, answers message boxes (OK/Yes) and modal forms (OK) with
''' a DialogWatcher, and writes "SEEN caption: text" for each message box (the last ones also on Environment.Exit).
''' </summary>
Module Runner
    Private ReadOnly opened As New HashSet(Of Form)
    Private watcher As DialogWatcher
    Private told As Integer
    Private WithEvents timer As New Timer With {.Interval = 50}

    <STAThread>
    Sub Main(args As String())
        watcher = New DialogWatcher(Function(f)
                                        Tell(f)
                                        f.DialogResult = DialogResult.OK
                                        Return True
                                    End Function)
        AddHandler AppDomain.CurrentDomain.ProcessExit, Sub() TellSeen()
        timer.Start()
        Assembly.LoadFrom(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ProjectNotify.exe")).EntryPoint.Invoke(Nothing, {args})
    End Sub

    Private Sub Tell(f As Form)
        If opened.Add(f) Then Console.WriteLine("OPEN " & f.GetType().Name)
    End Sub

    Private Sub TellSeen()
        SyncLock opened
            Do While told < watcher.Seen.Count
                Console.WriteLine("SEEN " & watcher.Seen(told))
                told += 1
            Loop
        End SyncLock
    End Sub

    Private Sub timer_Tick(sender As Object, e As EventArgs) Handles timer.Tick
        Application.OpenForms.Cast(Of Form)().ToList().ForEach(AddressOf Tell)
        TellSeen()
    End Sub
End Module
