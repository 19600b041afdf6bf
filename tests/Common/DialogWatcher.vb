Imports System.Reflection

''' <summary>
''' Answers the message boxes and modal forms that the code under test opens, so no run hangs on
''' one. It ticks inside their modal loops on the test's own thread and records what they said.
''' </summary>
Public Class DialogWatcher
    Implements IDisposable

    Public ReadOnly Seen As New List(Of String)
    Private ReadOnly answers As New Queue(Of DialogResult)
    Private ReadOnly onForm As Func(Of Form, Boolean)
    Private WithEvents timer As New Timer With {.Interval = 40}

    ''' <summary>Message boxes get the given answers in turn, then OK/Yes. onForm may close other modal forms (return True when handled).</summary>
    Public Sub New(Optional onForm As Func(Of Form, Boolean) = Nothing, Optional answers As DialogResult() = Nothing)
        Me.onForm = onForm
        If answers IsNot Nothing Then Array.ForEach(answers, Sub(a) Me.answers.Enqueue(a))
        timer.Start()
    End Sub

    ''' <summary>Runs the message loop until the condition holds or the time runs out.</summary>
    Public Shared Function WaitFor(condition As Func(Of Boolean), Optional seconds As Double = 20) As Boolean
        Dim until As Date = Date.Now.AddSeconds(seconds)
        Do Until condition()
            If Date.Now > until Then Return False
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
        Return True
    End Function

    Public Function Said(part As String) As Boolean
        Return Seen.Any(Function(s) s.Contains(part))
    End Function

    Private Sub timer_Tick(sender As Object, e As EventArgs) Handles timer.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If f.GetType().Name = "MessageBoxForm" Then
                Dim field As FieldInfo = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                Seen.Add(f.Text & ": " & CStr(field?.GetValue(f)))
                Dim answer As DialogResult = If(answers.Count > 0, answers.Dequeue(), DialogResult.OK)
                Dim buttons = CType(f.GetType().GetField("msgbox_buttons", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f), MessageBoxButtons)
                If answer = DialogResult.OK AndAlso (buttons = MessageBoxButtons.YesNo OrElse buttons = MessageBoxButtons.YesNoCancel) Then answer = DialogResult.Yes
                f.DialogResult = answer
                f.Close()
            ElseIf f.Modal AndAlso onForm IsNot Nothing Then
                onForm(f)
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        timer.Stop()
        timer.Dispose()
    End Sub
End Class
