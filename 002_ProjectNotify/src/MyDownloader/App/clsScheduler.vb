Imports Microsoft.Win32.TaskScheduler
Imports MyDownloader.App
Namespace MyDownloader.App
Public Class clsScheduler

    ''' <summary>
    ''' Searches every folder of the task scheduler for the name (second argument True) and returns
    ''' True only when a task is found; any scheduler error is shown to the user and reported as
    ''' False.
    ''' </summary>
    Public Shared Function ScheduleExists(ByVal taskname As String) As Boolean

        Try
            Using ts As TaskService = New TaskService()
                Dim st = ts.FindTask(taskname, True)
                If st Is Nothing Then Return False
            End Using
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Registers a task named after the app with " Startup" appended, which runs the executable
    ''' with no arguments at each user logon; any error is logged and returned as False.
    ''' </summary>
    Public Shared Function AddStartupSchedule() As Boolean
        Try
            Using ts As TaskService = New TaskService()
                'Create New Task
                Dim td As TaskDefinition
                td = ts.NewTask

                'Add Authur and Description
                td.RegistrationInfo.Description = clsVars.appname & " " & "Startup"
                td.RegistrationInfo.Author = "LanleVel"

                'Change Settings
                td.Settings.DisallowStartIfOnBatteries = False
                ' TimeSpan.Zero gives the task no execution time limit, so the scheduler does not
                ' stop a long-running session.
                td.Settings.ExecutionTimeLimit = TimeSpan.Zero

                'Add Trigger, At Startup
                td.Triggers.Add(Of LogonTrigger)(New LogonTrigger())

                'Run with highest privileges
                Dim OS As OperatingSystem = Environment.OSVersion
                ' The highest run level is requested only when the OS major version is 5 or above.
                If (OS.Version.Major >= 5) Then td.Principal.RunLevel = TaskRunLevel.Highest

                ' The executable is expected beside the running program and named exactly as
                ' clsVars.appname, e.g. "<startup folder>\ProjectNotify.exe".
                Dim myExecPath As String = String.Format("{0}\{1}.exe", Application.StartupPath, clsVars.appname)

                'Add Action, Start Program
                td.Actions.Add(Of ExecAction)(New ExecAction(myExecPath, Nothing, Nothing))

                'Register task
                ts.RootFolder.RegisterTaskDefinition(clsVars.appname & " " & "Startup", td)
            End Using
        Catch ex As Exception
            clsCommon.WriteErrorLog("AddSchedule", ex.ToString)
            Return False
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Registers the main task under clsVars.appname with no trigger, running the executable with
    ''' the "/t" switch. smonthly, sweekly and sdaily later look this task up by the same name and
    ''' add triggers to it, so this must have succeeded first.
    ''' </summary>
    Public Shared Function AddSchedule() As Boolean

        Try
            Using ts As TaskService = New TaskService()
                'Create New Task
                Dim td As TaskDefinition
                td = ts.NewTask

                'Add Authur and Description
                td.RegistrationInfo.Description = clsVars.appname
                td.RegistrationInfo.Author = "LanleVel"

                'Change Settings
                td.Settings.DisallowStartIfOnBatteries = False
                td.Settings.ExecutionTimeLimit = TimeSpan.Zero

                'Run with highest privileges
                Dim OS As OperatingSystem = Environment.OSVersion
                If (OS.Version.Major >= 5) Then td.Principal.RunLevel = TaskRunLevel.Highest

                'Get exec path
                Dim myExecPath As String = String.Format("{0}\{1}.exe", Application.StartupPath, clsVars.appname)

                'Add Action, Start Program
                td.Actions.Add(Of ExecAction)(New ExecAction(myExecPath, "/t", Nothing))

                'Register task
                ts.RootFolder.RegisterTaskDefinition(clsVars.appname, td)
            End Using
        Catch ex As Exception
            clsCommon.WriteErrorLog("AddSchedule", ex.ToString)
            Return False
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Adds a trigger for the given day of every month, starting from schmonthtime, then
    ''' re-registers the whole definition under the same name so the new trigger is stored with the
    ''' existing ones. Returns 1 whether or not this worked; failure is only shown in a message box.
    ''' </summary>
    Public Shared Function smonthly(schdayofmonth As Integer, ByRef schmonthtime As Date) As Integer

        Try
            Using ts As TaskService = New TaskService()
                Dim pntask = ts.GetTask(clsVars.appname)
                Dim trig As Trigger = pntask.Definition.Triggers.Add(New MonthlyTrigger(schdayofmonth, MonthsOfTheYear.AllMonths))
                ' StartBoundary sets both the first date and the time of day at which the trigger
                ' fires.
                trig.StartBoundary = schmonthtime
                ts.RootFolder.RegisterTaskDefinition(clsVars.appname, pntask.Definition)
            End Using
        Catch ex As Exception
            MsgBox("Cannot add task to task scheduler. Please reinstall ProjectNotify to add task.")
        End Try

        Return 1

    End Function
    ''' <summary>
    ''' Same pattern as smonthly, with a trigger on the given weekday(s) that repeats every
    ''' schweekint weeks.
    ''' </summary>
    Public Shared Function sweekly(ByRef schdayofweek As DaysOfTheWeek, schweekint As Integer, ByRef schweektime As Date) As Integer

        Try
            Using ts As TaskService = New TaskService()
                Dim pntask = ts.GetTask(clsVars.appname)
                Dim trig As Trigger = pntask.Definition.Triggers.Add(New WeeklyTrigger(schdayofweek, schweekint))
                trig.StartBoundary = schweektime
                ts.RootFolder.RegisterTaskDefinition(clsVars.appname, pntask.Definition)
            End Using
        Catch ex As Exception
            MsgBox("Cannot add task to task scheduler. Please reinstall ProjectNotify to add task.")
        End Try

        Return 1
    End Function
    ''' <summary>
    ''' Same pattern as smonthly, with a trigger that repeats every schdaily days from schdailytime.
    ''' </summary>
    Public Shared Function sdaily(ByRef schdaily As Integer, ByRef schdailytime As Date) As Integer

        Try
            Using ts As TaskService = New TaskService()
                Dim pntask = ts.GetTask(clsVars.appname)

                Dim trig As Trigger = pntask.Definition.Triggers.Add(New DailyTrigger(schdaily))
                trig.StartBoundary = schdailytime
                ts.RootFolder.RegisterTaskDefinition(clsVars.appname, pntask.Definition)
            End Using
        Catch ex As Exception
            MsgBox("Cannot add task to task scheduler. Please reinstall ProjectNotify to add task.")
        End Try

        Return 1

    End Function

    ''' <summary>
    ''' Deletes the trigger whose position equals the grid's selected row index. This relies on
    ''' Refschedlist having filled the grid with one row per trigger, in trigger order. The grid is
    ''' then rebuilt so the indexes stay in step. A missing selection or an out-of-range index ends
    ''' in the error message.
    ''' </summary>
    Public Shared Sub RemoveTask(ByVal datagrid As DataGridView)
        Try
            Using ts As TaskService = New TaskService()
                Dim td As TaskFolder = ts.RootFolder
                For Each pntask As Task In td.Tasks
                    If pntask.Name = clsVars.appname Then
                        pntask.Definition.Triggers.RemoveAt(datagrid.CurrentRow.Index)
                        ts.RootFolder.RegisterTaskDefinition(clsVars.appname, pntask.Definition)
                    End If
                Next
            End Using
            Refschedlist(datagrid)
        Catch ex As Exception
            MsgBox("Cannot remove task from task scheduler.")
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds the grid with one row per trigger of the app's task: the trigger type, the
    ''' trigger's text description, and Enabled or Disabled. Rows follow trigger order, which
    ''' RemoveTask depends on.
    ''' </summary>
    Public Shared Sub Refschedlist(ByVal datagrid As DataGridView)
        ' The grid is cleared before the lookup, so a failure leaves it empty rather than showing
        ' stale rows.
        datagrid.Rows.Clear()
        ' Any scheduler error is swallowed silently, keeping only the rows added before it.
        Try
            Using ts As TaskService = New TaskService()
                Dim td As TaskFolder = ts.RootFolder
                For Each pntask As Task In td.Tasks
                    If pntask.Name = clsVars.appname Then
                        For Each trig As Trigger In pntask.Definition.Triggers
                            Dim dgvr As New DataGridViewRow
                            dgvr.Cells.Add(New DataGridViewTextBoxCell With {.Value = trig.TriggerType})
                            dgvr.Cells.Add(New DataGridViewTextBoxCell With {.Value = trig.ToString})
                            Dim tcell As New DataGridViewTextBoxCell
                            If trig.Enabled Then
                                tcell.Value = "Enabled"
                            Else
                                tcell.Value = "Disabled"
                            End If
                            dgvr.Cells.Add(tcell)

                            datagrid.Rows.Add(dgvr)

                        Next
                    End If
                Next
            End Using
        Catch
        End Try

    End Sub

End Class
End Namespace
