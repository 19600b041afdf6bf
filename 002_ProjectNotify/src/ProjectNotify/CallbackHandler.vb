Imports System.Net.Cache
Imports System.Net.Sockets
Imports System.Runtime.InteropServices
Imports System.ServiceModel
Imports System.ServiceModel.Description
Imports System.IO
Imports System.Data.SqlClient
Imports System.Net.WebRequestMethods
Imports System.Security.Principal
Imports System.Drawing.Printing
Imports System.Security.Permissions
Imports System.Drawing
Imports System.Media
Imports Microsoft.Win32
Imports System.Reflection
Imports System.ComponentModel
Imports System.Net.Mail
Imports System.Data.SqlTypes
Imports System.Drawing.Text
Imports C1.Win.C1FlexGrid
Imports System.Windows.Forms
Imports C1.Win.C1Themes
Imports C1.Win.C1Tile
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports Newtonsoft.Json
Imports C1.Framework
Imports Configura.[Lib]
Imports Configura.[Lib].Images

Namespace ProjectNotify
''' <summary>
''' Receives the service's callback notifications and turns each one into an update of frmMain:
''' status text, the progress bar, rows of the ds.status table, and the login ribbon items. Every
''' public callback first checks InvokeRequired. If it is called off the UI thread, it reposts
''' itself through the SafeBeginInvoke overload that matches its argument count and returns, so its
''' body only runs on the UI thread. The shared isLoggedIn flag is set by LoginComplete and cleared
''' by LoginErrored and Logout, and it decides whether other callbacks call UnlockGUI. Most bodies
''' log exceptions through logger.Error instead of letting them reach the caller.
''' </summary>
Public Class CallbackHandler
    Implements ServiceReference1.IDataSyncCallback


    ''' <summary>
    ''' Queues the action on frmMain's UI thread without waiting for it. BeginInvoke needs a live
    ''' window handle, so the action is posted only when the form exists, is not disposed and has
    ''' its handle. If the form closes between the check and the call, the exception is swallowed
    ''' and the action is silently dropped, so callers cannot count on it running.
    ''' </summary>
    Private Sub SafeBeginInvoke(ByVal action As Action)
        Try
            If frmMain IsNot Nothing AndAlso (Not frmMain.IsDisposed) AndAlso frmMain.IsHandleCreated Then
                frmMain.BeginInvoke(action)
            End If
        Catch ex As Exception
            ' Swallow exceptions
        End Try
    End Sub
    ''' <summary>
    ''' Same guarded post for a one-argument delegate. BeginInvoke receives param in its argument
    ''' array and passes it to the delegate when the delegate runs on the UI thread.
    ''' </summary>
    Private Sub SafeBeginInvoke(Of T)(ByVal action As Action(Of T), ByVal param As T)
        Try
            If frmMain IsNot Nothing AndAlso (Not frmMain.IsDisposed) AndAlso frmMain.IsHandleCreated Then
                frmMain.BeginInvoke(action, param)
            End If
        Catch ex As Exception
            ' Swallow exceptions
        End Try
    End Sub
    ''' <summary>
    ''' Two-argument form, used by PushData, PushStatus, UpdateRequired and DownloadsComplete to
    ''' repost themselves with their original arguments.
    ''' </summary>
    Private Sub SafeBeginInvoke(Of T1, T2)(ByVal action As Action(Of T1, T2), ByVal param1 As T1, ByVal param2 As T2)
        Try
            If frmMain IsNot Nothing AndAlso (Not frmMain.IsDisposed) AndAlso frmMain.IsHandleCreated Then
                frmMain.BeginInvoke(action, param1, param2)
            End If
        Catch ex As Exception
            ' Swallow exceptions
        End Try
    End Sub
    ''' <summary>
    ''' Four-argument form, used by ImportProgress and ExtractingProgress.
    ''' </summary>
    Private Sub SafeBeginInvoke(Of T1, T2, T3, T4)(ByVal action As Action(Of T1, T2, T3, T4), ByVal param1 As T1, ByVal param2 As T2, ByVal param3 As T3, ByVal param4 As T4)
        Try
            If frmMain IsNot Nothing AndAlso (Not frmMain.IsDisposed) AndAlso frmMain.IsHandleCreated Then
                frmMain.BeginInvoke(action, param1, param2, param3, param4)
            End If
        Catch ex As Exception
            ' Swallow exceptions
        End Try
    End Sub
    ''' <summary>
    ''' Five-argument form, used by DownloadProgress.
    ''' </summary>
    Private Sub SafeBeginInvoke(Of T1, T2, T3, T4, T5)(ByVal action As Action(Of T1, T2, T3, T4, T5), ByVal param1 As T1, ByVal param2 As T2, ByVal param3 As T3, ByVal param4 As T4, ByVal param5 As T5)
        Try
            If frmMain IsNot Nothing AndAlso (Not frmMain.IsDisposed) AndAlso frmMain.IsHandleCreated Then
                frmMain.BeginInvoke(action, param1, param2, param3, param4, param5)
            End If
        Catch ex As Exception
            ' Swallow exceptions
        End Try
    End Sub
    ''' <summary>
    ''' Six-argument form, used by TotalProgress.
    ''' </summary>
    Private Sub SafeBeginInvoke(Of T1, T2, T3, T4, T5, T6)(ByVal action As Action(Of T1, T2, T3, T4, T5, T6), ByVal param1 As T1, ByVal param2 As T2, ByVal param3 As T3, ByVal param4 As T4, ByVal param5 As T5, ByVal param6 As T6)
        Try
            If frmMain IsNot Nothing AndAlso (Not frmMain.IsDisposed) AndAlso frmMain.IsHandleCreated Then
                frmMain.BeginInvoke(action, param1, param2, param3, param4, param5, param6)
            End If
        Catch ex As Exception
            ' Swallow exceptions
        End Try
    End Sub

    ''' <summary>
    ''' On a worker thread this call only queues a second call to itself and returns. On that second
    ''' call InvokeRequired is False, so the body runs once, on the UI thread, and passes both
    ''' strings unchanged to BindData.
    ''' </summary>
    Public Sub PushData(result As String, result_schema As String) Implements ServiceReference1.IDataSyncCallback.PushData
        If frmMain.InvokeRequired Then
            SafeBeginInvoke(Of String, String)(AddressOf PushData, result, result_schema)
            Return
        End If
        Try
            ' The queued call can run after the form has begun closing, so disposal is checked
            ' again before the form is touched.
            If (frmMain.IsDisposed) Then
                Return
            End If
            frmMain.BindData(result, result_schema)
        Catch ex As Exception
            ' Any exception from binding is logged here, so it never reaches the service that made
            ' the callback.
            logger.Error(ex.ToString, ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the status table from two strings and hands the first table to frmMain.ReadStatus.
    ''' </summary>
    Public Sub PushStatus(result As String, result_schema As String) Implements ServiceReference1.IDataSyncCallback.PushStatus
        If frmMain.InvokeRequired Then
            SafeBeginInvoke(Of String, String)(AddressOf PushStatus, result, result_schema)
            Return
        End If
        Try
            If (frmMain.IsDisposed) Then
                Return
            End If
            Dim statusDS As New DataSet
            ' The schema is read before the XML so the data is loaded into the columns and types
            ' the service defined, not into ones inferred from the XML. If the XML yields no
            ' table, Tables(0) throws and the exception is logged below.
            statusDS.ReadXmlSchema(New StringReader(result_schema))
            statusDS.ReadXml(New StringReader(result))
            frmMain.ReadStatus(statusDS.Tables(0))
        Catch ex As Exception
            logger.Error(ex.ToString, ex, True)
        End Try
    End Sub

    Public Sub TotalComplete() Implements ServiceReference1.IDataSyncCallback.TotalComplete
        If frmMain.InvokeRequired Then
            SafeBeginInvoke(AddressOf TotalComplete)
            Return
        End If
        Try
            If (frmMain.IsDisposed) Then
                Return
            End If
            ' The GUI is unlocked only for a logged-in session. The inner Try discards any failure
            ' while unlocking, so LoadRecentlyAdded still runs.
            If isLoggedIn Then
                Try
                    If frmMain.IsHandleCreated AndAlso (Not frmMain.IsDisposed) Then
                        If frmMain.InvokeRequired Then
                            frmMain.BeginInvoke(New Action(Sub()
                                                               frmMain.UnlockGUI()
                                                           End Sub))
                        Else
                            frmMain.UnlockGUI()
                        End If
                    End If
                Catch
                End Try

            End If
            ' Runs whether the user is logged in or not.
            frmMain.LoadRecentlyAdded()
        Catch ex As Exception
            logger.Error(ex.ToString, ex, True)
        End Try
    End Sub

    Public Sub DeleteComplete() Implements ServiceReference1.IDataSyncCallback.DeleteComplete
        If frmMain.InvokeRequired Then
            SafeBeginInvoke(AddressOf DeleteComplete)
            Return
        End If
        Try
            If (frmMain.IsDisposed) Then
                Return
            End If
            ' Without loadingStatus this callback does nothing visible and writes nothing to the
            ' status log.
            If frmMain.loadingStatus IsNot Nothing Then
                frmMain.loadingStatus.Text = "Delete Complete"
                frmMain.AppendStatus(frmMain.loadingStatus.Text, EventLogEntryType.Information)
            End If
        Catch ex As Exception
            logger.Error(ex.ToString, ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Has no body, so a repair-complete notification leaves the form unchanged.
    ''' </summary>
    Public Sub RepairComplete() Implements ServiceReference1.IDataSyncCallback.RepairComplete

    End Sub

    Public Sub ErrorMessage(message As String) Implements ServiceReference1.IDataSyncCallback.ErrorMessage
        If frmMain.InvokeRequired Then
            SafeBeginInvoke(Of String)(AddressOf ErrorMessage, message)
            Return
        End If
        ' A logged-in user's GUI is unlocked, so a reported error does not leave the form locked.
        ' The message is then logged with the caption passed as the fourth argument and appended
        ' to the status log as an Information entry.
        If isLoggedIn Then
            frmMain.UnlockGUI()
        End If
        logger.Error(message, Nothing, True, "Error in Warehouse Service")
        frmMain.AppendStatus(message, EventLogEntryType.Information)
    End Sub

    Public Sub InfoMessage(message As String) Implements ServiceReference1.IDataSyncCallback.InfoMessage
        If frmMain.InvokeRequired Then
            SafeBeginInvoke(Of String)(AddressOf InfoMessage, message)
            Return
        End If
        ' Same sequence as ErrorMessage, but the message is logged at Info level.
        If isLoggedIn Then
            frmMain.UnlockGUI()
        End If
        logger.Info(message, True)
        frmMain.AppendStatus(message, EventLogEntryType.Information)
    End Sub

    Public Sub BusyMessage(message As String) Implements ServiceReference1.IDataSyncCallback.BusyMessage
        If frmMain.InvokeRequired Then
            SafeBeginInvoke(Of String)(AddressOf BusyMessage, message)
            Return
        End If
        Try
            If (frmMain.IsDisposed) Then
                Return
            End If
            ' All of the updates below depend on loadingStatus existing. Without it, the size
            ' label and the status log are not touched either.
            If frmMain.loadingStatus IsNot Nothing Then
                frmMain.loadingStatus.Text = message
                ' When the message carries the size prefix, the prefix is stripped and the rest is
                ' shown after "Total Size: ". For example, "Estimated Download Size: 120 MB"
                ' becomes "Total Size: 120 MB".
                If message.Contains("Estimated Download Size:") Then
                    frmMain.lblDownloadSize.Visible = True
                    frmMain.lblDownloadSize.BackColor = Color.Transparent
                    frmMain.lblDownloadSize.Text = "Total Size: " & message.Replace("Estimated Download Size: ", "")
                End If
                frmMain.AppendStatus(frmMain.loadingStatus.Text, EventLogEntryType.Information)
            End If
        Catch ex As Exception
            logger.Error(ex.ToString, ex, True)
        End Try
    End Sub

    Public Sub UpdateRequired(message As String, filename As String) Implements ServiceReference1.IDataSyncCallback.UpdateRequired
        If frmMain.InvokeRequired Then
            SafeBeginInvoke(Of String, String)(AddressOf UpdateRequired, message, filename)
            Return
        End If
        ' The GUI is unlocked before the modal box is shown. The outcomes are: OK with the file
        ' present starts it and exits, OK with the file absent shows a message and keeps running,
        ' and Cancel shows a message and exits.
        If isLoggedIn Then
            frmMain.UnlockGUI()
        End If
        ' The two style flags are added together. They occupy separate bits, so the sum equals
        ' combining them with Or.
        If MsgBox(message, MsgBoxStyle.Exclamation + vbOKCancel) = vbOK Then
            If System.IO.File.Exists(filename) Then
                'Start the installation program
                System.Diagnostics.Process.Start(filename)
                ' Process.Start returns once the process has been launched, so the application
                ' exits while the started program keeps running.
                Application.Exit()
            Else
                MsgBox(String.Format("File Missing: {0}. Cannot update the CI Library Warehouse. Verify you are on the correct computer.", filename), MsgBoxStyle.OkOnly)
            End If
        Else
            'Exit Notify application so the user is forced to update it
            MsgBox("Notify will now exit. You will not be able to use it until the CI Library Warehouse software is updated.", MsgBoxStyle.Information)
            Application.Exit()
        End If
    End Sub

    Public Sub isBusy(_isBusy As Boolean) Implements ServiceReference1.IDataSyncCallback.isBusy
        If frmMain.InvokeRequired Then
            SafeBeginInvoke(Of Boolean)(AddressOf isBusy, _isBusy)
            Return
        End If
        ' True locks the GUI with a fixed message. False unlocks it only when logged in, so a
        ' logged-out form keeps its current lock state.
        If _isBusy = True Then
            frmMain.LockGUI(True, "Downloads in progress")
        Else
            If isLoggedIn Then
                frmMain.UnlockGUI()
            End If
        End If
    End Sub

    Sub DownloadProgress(entid As String, catid As String, progress As Integer, filename As String, downloadspeed As String) Implements ServiceReference1.IDataSyncCallback.DownloadProgress
        If frmMain.InvokeRequired Then
            SafeBeginInvoke(Of String, String, Integer, String, String)(AddressOf DownloadProgress, entid, catid, progress, filename, downloadspeed)
            Return
        End If
        ' Updates the status row for one category and entry, plus the progress widgets. Unlike the
        ' import and extract callbacks, these frequent ticks are shown but never appended to the
        ' status log.
        Try
            If (frmMain.IsDisposed) Then
                Return
            End If
            ' With no ds, no status table or no rows, there is nothing to match, so the tick is
            ' ignored.
            If ds Is Nothing Then
                Return
            End If
            If ds.status Is Nothing Then
                Return
            End If
            If ds.status.Rows.Count = 0 Then
                Return
            End If
            ' Here the ids are quoted in the filter, so they are compared as string literals. An
            ' expression that Select cannot parse throws and ends up in the Catch below. Only the
            ' first matching row is updated.
            Dim queryDownloads() = ds.status.Select(String.Format("CAT_ID='{0}' And ENT_ID='{1}'", catid, entid))
            If queryDownloads.Count = 0 Then
                Return
            End If
            Dim thisRow = queryDownloads.First
            If thisRow IsNot Nothing Then
                thisRow("status") = "Downloading"
                ' The exact value " kbps" carries no speed figure, so the previously stored speed
                ' is kept.
                If downloadspeed <> " kbps" Then
                    thisRow("downloadspeed") = downloadspeed
                End If
                ' A progress of -1 updates only the status and speed columns. The percentage, the
                ' progress bar and both labels are left as they were.
                If Not (progress = -1) Then
                    thisRow("progress") = progress.ToString
                    If frmMain.SmoothProgressBar1.Visible Then
                        frmMain.SmoothProgressBar1.Value = progress
                    End If
                    If frmMain.loadingStatus IsNot Nothing Then
                        'Create the status text, include download speed if available
                        Dim statusText As String = String.Format("Downloading {1} ({0}%)", progress, thisRow("CAT_NAME"))
                        If Not String.IsNullOrEmpty(downloadspeed) AndAlso downloadspeed <> " kbps" Then
                            statusText &= String.Format(" - {0}", downloadspeed)
                        End If
                        frmMain.loadingStatus.Text = statusText
                    End If
                    If frmMain.lblStatus.Visible Then
                        frmMain.lblStatus.Text = (String.Format("Downloading... {0}%", progress))
                    End If
                End If
            End If
        Catch ex As Exception
            logger.Error(ex.ToString, ex, True)
        End Try
    End Sub

    'Intentionally omitting progress percentage here
    'People just want to see which category it's importing.
    Sub ImportProgress(entid As String, catid As String, progress As Integer, filename As String) Implements ServiceReference1.IDataSyncCallback.ImportProgress
        ' Marks the matching row as Importing and stores the progress in the progress column. The
        ' status text shows only the category name.
        If frmMain.InvokeRequired Then
            SafeBeginInvoke(Of String, String, Integer, String)(AddressOf ImportProgress, entid, catid, progress, filename)
            Return
        End If
        Try
            If (frmMain.IsDisposed) Then
                Return
            End If
            If ds Is Nothing Then
                Return
            End If
            If ds.status Is Nothing Then
                Return
            End If
            If ds.status.Rows.Count = 0 Then
                Return
            End If
            ' Here the ids are inserted without quotes, so the filter compares them as numeric
            ' literals. A non-numeric id makes the expression invalid, Select throws, and the
            ' exception is logged below.
            Dim queryDownloads() = ds.status.Select(String.Format("CAT_ID={0} AND ENT_ID={1}", catid, entid))
            If queryDownloads.Count = 0 Then
                Return
            Else
                queryDownloads(0)("status") = "Importing"
                queryDownloads(0)("progress") = progress.ToString
                If frmMain.loadingStatus IsNot Nothing Then
                    ' Unlike DownloadProgress, every import step is also appended to the status
                    ' log.
                    frmMain.loadingStatus.Text = String.Format("Importing {0}", queryDownloads(0)("CAT_NAME"))
                    frmMain.AppendStatus(frmMain.loadingStatus.Text, EventLogEntryType.Information)
                End If
            End If
        Catch ex As Exception
            logger.Error(ex.ToString, ex, True)
        End Try
    End Sub

    Public Sub DownloadsComplete(ByVal downloadscompleted As Integer, ByVal downloaderrors As Integer) Implements ServiceReference1.IDataSyncCallback.DownloadsComplete
        If frmMain.InvokeRequired Then
            SafeBeginInvoke(Of Integer, Integer)(AddressOf DownloadsComplete, downloadscompleted, downloaderrors)
            Return
        End If
        Try
            ' Both branches apply the same updates. The first posts them to the UI thread; the
            ' second runs them directly. With no errors the label shows the file count, for
            ' example "Downloads Completed (12 Files)". Otherwise it shows only the error count,
            ' for example "(3 Errors)". After that the Start button is re-enabled and the progress
            ' bar, status label and size label are hidden. Any exception is discarded.
            If frmMain.IsHandleCreated AndAlso (Not frmMain.IsDisposed) Then
                If frmMain.InvokeRequired Then
                    frmMain.BeginInvoke(New Action(Sub()
                                                       If downloaderrors = 0 Then
                                                           frmMain.lblStatus.Text = String.Format("Downloads Completed ({0} Files)", downloadscompleted)
                                                       Else
                                                           frmMain.lblStatus.Text = String.Format("Downloads Completed ({0} Errors)", downloaderrors)
                                                           ' myDownloadErrors is written only when
                                                           ' downloaderrors is nonzero.
                                                           myDownloadErrors = downloaderrors
                                                       End If
                                                       frmMain.AppendStatus(frmMain.lblStatus.Text, EventLogEntryType.Information)
                                                       If frmMain.loadingStatus IsNot Nothing Then
                                                           frmMain.loadingStatus.Text = frmMain.lblStatus.Text
                                                       End If
                                                       frmMain.btnStart2.Enabled = True
                                                       ' Space(1) puts one leading space before the button
                                                       ' caption.
                                                       frmMain.btnStart2.Text = Space(1) & "Start"
                                                       frmMain.SmoothProgressBar1.Visible = False
                                                       frmMain.lblStatus.Visible = False
                                                       frmMain.lblDownloadSize.Visible = False
                                                   End Sub))
                Else
                    If downloaderrors = 0 Then
                        frmMain.lblStatus.Text = String.Format("Downloads Completed ({0} Files)", downloadscompleted)
                    Else
                        frmMain.lblStatus.Text = String.Format("Downloads Completed ({0} Errors)", downloaderrors)
                        myDownloadErrors = downloaderrors
                    End If
                    frmMain.AppendStatus(frmMain.lblStatus.Text, EventLogEntryType.Information)
                    If frmMain.loadingStatus IsNot Nothing Then
                        frmMain.loadingStatus.Text = frmMain.lblStatus.Text
                    End If
                    frmMain.btnStart2.Enabled = True
                    frmMain.btnStart2.Text = Space(1) & "Start"
                    frmMain.SmoothProgressBar1.Visible = False
                    frmMain.lblStatus.Visible = False
                    frmMain.lblDownloadSize.Visible = False
                End If
            End If
        Catch
            'Do nothing
        End Try
        ' The unlock runs after the labels have been reset and only for a logged-in user. Failures
        ' are discarded so they cannot escape the callback.
        If isLoggedIn Then
            Try
                If frmMain.IsHandleCreated AndAlso (Not frmMain.IsDisposed) Then
                    If frmMain.InvokeRequired Then
                        frmMain.BeginInvoke(New Action(Sub()
                                                           frmMain.UnlockGUI()
                                                       End Sub))
                    Else
                        frmMain.UnlockGUI()
                    End If
                End If
            Catch
                'Do nothing
            End Try
        End If
    End Sub

    Public Sub ImportsComplete(ByVal importscompleted As Integer) Implements ServiceReference1.IDataSyncCallback.ImportsComplete
        If frmMain.InvokeRequired Then
            SafeBeginInvoke(Of Integer)(AddressOf ImportsComplete, importscompleted)
            Return
        End If
        ' The label is always updated, for example "Imports Completed (5 Imports)". The status log
        ' is appended to only when loadingStatus exists.
        frmMain.lblStatus.Text = String.Format("Imports Completed ({0} Imports)", importscompleted)
        If frmMain.loadingStatus IsNot Nothing Then
            frmMain.loadingStatus.Text = frmMain.lblStatus.Text
            frmMain.AppendStatus(frmMain.lblStatus.Text, EventLogEntryType.Information)
        End If
    End Sub

    Public Sub TotalProgress(completeddownloads As Integer, totaldownloads As Integer, filename As String, entid As String, catid As String, func As String) Implements ServiceReference1.IDataSyncCallback.TotalProgress
        If frmMain.InvokeRequired Then
            SafeBeginInvoke(Of Integer, Integer, String, String, String, String)(AddressOf TotalProgress, completeddownloads, totaldownloads, filename, entid, catid, func)
            Return
        End If
        ' Without the status table, the raw filename and counts are shown, for example
        ' "Downloaded: a.zip (2/5)". The method returns before the percentage below is computed,
        ' so the bar is not moved.
        If ds Is Nothing OrElse ds.status Is Nothing Then
            frmMain.lblStatus.Text = String.Format("{0}: {1} ({2}/{3})", func, filename, completeddownloads, totaldownloads)
            Return
        End If
        Dim queryDownloads() = ds.status.Select(String.Format("CAT_ID={0} AND ENT_ID={1}", catid, entid))
        ' If no row matches, the label and the status log stay unchanged, but the overall
        ' percentage below is still applied.
        If queryDownloads.Count = 0 Then
            'Nothing
        Else
            ' A 1-of-1 run shows only the function and category name. For catid "0" with any func
            ' other than "Downloaded", the filename is added after the name. All other cases show
            ' the name with the counts.
            If (completeddownloads = 1 And totaldownloads = 1) Then
                frmMain.lblStatus.Text = String.Format("{0}: {1}", func, queryDownloads(0)("CAT_NAME"))
            Else
                If catid = "0" And func <> "Downloaded" Then
                    frmMain.lblStatus.Text = String.Format("{0}: {1} - {4} ({2}/{3})", func, queryDownloads(0)("CAT_NAME"), completeddownloads, totaldownloads, filename)
                Else
                    frmMain.lblStatus.Text = String.Format("{0}: {1} ({2}/{3})", func, queryDownloads(0)("CAT_NAME"), completeddownloads, totaldownloads)
                End If
            End If
            frmMain.AppendStatus(frmMain.lblStatus.Text, EventLogEntryType.Information)
        End If
        If totaldownloads > 0 Then
            ' The division gives a Double, and Convert.ToInt32 rounds half to even. So 1 of 3
            ' gives 33, 2 of 3 gives 67, and 1 of 8 (12.5) gives 12. The totaldownloads > 0 check
            ' keeps a division by zero from reaching Convert.ToInt32.
            Dim progressValue As Integer = Convert.ToInt32(completeddownloads / totaldownloads * 100.0)
            If frmMain.SmoothProgressBar1.Visible Then
                frmMain.SmoothProgressBar1.Value = progressValue
            End If
            ' The overall text is written only when the label does not already contain it. After
            ' "Overall Progress: 25% (1/4)" is shown, later calls leave it as it is until another
            ' callback, such as DownloadProgress, replaces the text.
            If frmMain.loadingStatus IsNot Nothing AndAlso Not frmMain.loadingStatus.Text.Contains("Overall Progress") Then
                frmMain.loadingStatus.Text = String.Format("Overall Progress: {0}% ({1}/{2})", progressValue, completeddownloads, totaldownloads)
            End If
        End If
    End Sub

    Public Sub PreparingDownloads() Implements ServiceReference1.IDataSyncCallback.PreparingDownloads
        If frmMain.InvokeRequired Then
            SafeBeginInvoke(AddressOf PreparingDownloads)
            Return
        End If
        ' Sets the busy flag and locks the GUI with "Loading". It then resets the progress bar to
        ' 0 and mirrors "Preparing Downloads" into loadingStatus and the status log.
        Globals.isBusy = True
        frmMain.LockGUI(True, "Loading")
        frmMain.lblStatus.Text = "Preparing Downloads"
        frmMain.SmoothProgressBar1.Value = 0
        If frmMain.loadingStatus IsNot Nothing Then
            frmMain.loadingStatus.Text = frmMain.lblStatus.Text
            frmMain.AppendStatus(frmMain.loadingStatus.Text, EventLogEntryType.Information)
        End If
    End Sub

    Public Sub ExtractingProgress(entid As String, catid As String, percentage As Integer, filename As String) Implements ServiceReference1.IDataSyncCallback.ExtractingProgress
        If frmMain.InvokeRequired Then
            SafeBeginInvoke(Of String, String, Integer, String)(AddressOf ExtractingProgress, entid, catid, percentage, filename)
            Return
        End If
        Try
            ' Follows the same guards and unquoted numeric filter as ImportProgress. It marks the
            ' first matching row as Extracting and stores the percentage.
            If ds Is Nothing Then
                Return
            End If
            If ds.status Is Nothing Then
                Return
            End If
            If ds.status.Rows.Count = 0 Then
                Return
            End If
            Dim queryDownloads() = ds.status.Select(String.Format("CAT_ID={0} AND ENT_ID={1}", catid, entid))
            If queryDownloads.Count = 0 Then
                Return
            Else
                queryDownloads(0)("status") = "Extracting"
                queryDownloads(0)("progress") = percentage.ToString
                ' lblStatus is updated even when loadingStatus is absent, for example "Extracting:
                ' parts.zip (40%)". The loadingStatus text, written without the colon, is also
                ' appended to the status log.
                frmMain.lblStatus.Text = String.Format("Extracting: {0} ({1}%)", filename, percentage)
                If frmMain.loadingStatus IsNot Nothing Then
                    frmMain.loadingStatus.Text = String.Format("Extracting {0} ({1}%)", filename, percentage)
                    frmMain.AppendStatus(frmMain.loadingStatus.Text, EventLogEntryType.Information)
                End If
            End If
        Catch ex As Exception
            logger.Error(ex.ToString, ex, True)
        End Try
    End Sub

    Public Sub LoginComplete(data As String) Implements ServiceReference1.IDataSyncCallback.LoginComplete
        If frmMain.InvokeRequired Then
            SafeBeginInvoke(Of String)(AddressOf LoginComplete, data)
            Return
        End If
        Try
            ' Close the login form safely if it exists
            If frmMain.frmLogin IsNot Nothing Then
                frmMain.isLoginFormClosingProgrammatically = True
                frmMain.frmLogin.Close()
                frmMain.isLoginFormClosingProgrammatically = False
            End If

            ' With empty data the login form is still closed, but the login state, the ribbon and
            ' the GUI lock are left unchanged.
            If data = "" Then Return

            ' The flag is set before the fields are parsed, so it stays True if the parsing below
            ' throws.
            isLoggedIn = True
            ' The data is pipe-separated, and index 0 is not read. Indices 1 to 5 are first name,
            ' last name, email, a Base64 image and the notifications JSON. For example,
            ' "id|First|Last|mail|img|json" gives firstName "First". With fewer than six fields,
            ' indexing throws and the Catch below unlocks the GUI.
            Dim firstName As String = data.Split(StringExt.ToChar("|"))(1)
            Dim lastName As String = data.Split(StringExt.ToChar("|"))(2)
            Dim email As String = data.Split(StringExt.ToChar("|"))(3)
            Dim userimage As String = data.Split(StringExt.ToChar("|"))(4)

            ' Get the notifications from the login response
            Dim notificationsJson As String = data.Split(StringExt.ToChar("|"))(5)

            ' The default avatar is a circular cutout of the NoUser image plus a shrunk copy. Both
            ' are replaced when the response carries an image.
            Dim img1 As System.Drawing.Image = ImageUtil.CreateCircularImageCutout(Credentials.UI.Images.NoUser)
            ' Create circular image
            Dim smallImg1 As System.Drawing.Image = ImageUtil.ShrinkImage(img1)
            ' The smaller circular image

            ' hide login, show logout
            frmMain.ribLogin.Visible = False
            frmMain.ribLogout.Visible = True
            frmMain.ribPMAccess.Text = firstName
            If Not userimage = "" Then
                img1 = ImageUtil.CreateCircularImageCutout(ImageUtil.Base64ToImage(userimage))
                smallImg1 = ImageUtil.ShrinkImage(img1)
            End If
            ' Each ribbon item's icons are cleared before the 32-pixel and 16-pixel versions are
            ' added, so repeated logins do not pile up icons.
            frmMain.ribPMAccess.IconSet.Clear()
            frmMain.ribPMAccess.IconSet.Add(New C1BitmapIcon(Nothing, New Size(32, 32), Color.Transparent, img1))
            frmMain.ribPMAccess.IconSet.Add(New C1BitmapIcon(Nothing, New Size(16, 16), Color.Transparent, smallImg1))

            'Change Logout small icon
            frmMain.ribLogout.IconSet.Clear()
            frmMain.ribLogout.IconSet.Add(New C1BitmapIcon(Nothing, New Size(32, 32), Color.Transparent, img1))
            frmMain.ribLogout.IconSet.Add(New C1BitmapIcon(Nothing, New Size(16, 16), Color.Transparent, smallImg1))

            frmMain.ribPMAccess.LoadUserProfile("Notify", firstName & " " & lastName, email, img1)

            ' Load notifications from the JSON data received at login
            frmMain.AppendStatus(String.Format("Loading notifications from login: {0}", notificationsJson), EventLogEntryType.Information)
            ' The GUI is unlocked only after the notifications have loaded. If they fail, the
            ' Catch path unlocks it instead.
            frmMain.ribNotifications.LoadNotifications(notificationsJson)
            frmMain.UnlockGUI()
            frmMain.AppendStatus(String.Format("Login completed successfully for {0} {1}", firstName, lastName), EventLogEntryType.Information)
        Catch ex As Exception
            ' Reports the failure, then still tries to unlock the GUI. A second failure is only
            ' written to the status log, so nothing escapes the callback.
            frmMain.AppendStatus(String.Format("Error during login completion: {0}", ex.Message), EventLogEntryType.Information)
            logger.Error(String.Format("Error in LoginComplete callback: {0}", ex.Message), ex, True)

            ' Make sure to unlock the GUI even if there's an error
            Try
                frmMain.UnlockGUI()
            Catch innerEx As Exception
                frmMain.AppendStatus(String.Format("Error unlocking GUI: {0}", innerEx.Message), EventLogEntryType.Information)
            End Try
        End Try
    End Sub

    Public Sub LoginErrored(message As String) Implements ServiceReference1.IDataSyncCallback.LoginErrored
        If frmMain.InvokeRequired Then
            SafeBeginInvoke(Of String)(AddressOf LoginErrored, message)
            Return
        End If
        ' The GUI is locked with False and a retry message before frmMain.Login receives the
        ' failure message.
        frmMain.AppendStatus(String.Format("Login failed: {0}", message), EventLogEntryType.Information)
        frmMain.LockGUI(False, "Login failed - Please try again")
        frmMain.Login(message)
        ' After Login runs, the login state is cleared and the ribbon is switched back to showing
        ' Login instead of Logout.
        isLoggedIn = False
        frmMain.ribLogin.Visible = True
        frmMain.ribLogout.Visible = False
        ' LoginStatus runs directly here because this body is already on the UI thread. An empty
        ' message is not forwarded.
        If message <> "" Then LoginStatus(message)
    End Sub

    Public Sub LoginStatus(message As String) Implements ServiceReference1.IDataSyncCallback.LoginStatus
        If frmMain.InvokeRequired Then
            SafeBeginInvoke(Of String)(AddressOf LoginStatus, message)
            Return
        End If
        ' The message goes to the login form when it is set, otherwise to loadingStatus. With
        ' neither present, it is dropped.
        If frmMain.frmLogin IsNot Nothing Then
            frmMain.frmLogin.SetStatus(message)
        ElseIf frmMain.loadingStatus IsNot Nothing Then
            frmMain.loadingStatus.Text = message
        End If
    End Sub

    Public Sub Logout() Implements ServiceReference1.IDataSyncCallback.Logout
        ' Uses If/Else instead of an early Return. The off-thread call only queues itself, and the
        ' reset below runs on the UI thread.
        If frmMain.InvokeRequired Then
            SafeBeginInvoke(AddressOf Logout)
        Else
            ' Clears the login state and shows Login again. The user name and avatar icons are
            ' replaced with three preset icons at 16, 20 and 32 pixels.
            isLoggedIn = False
            frmMain.ribLogin.Visible = True
            frmMain.ribLogout.Visible = False
            frmMain.ribPMAccess.Text = ""
            frmMain.ribPMAccess.IconSet.Clear()
            frmMain.ribPMAccess.IconSet.Add(New C1BitmapIcon("User", New Size(16, 16), Color.Transparent, "Preset_SmallImages", 482))
            frmMain.ribPMAccess.IconSet.Add(New C1BitmapIcon("User", New Size(20, 20), Color.Transparent, "Preset_MediumImages", 482))
            frmMain.ribPMAccess.IconSet.Add(New C1BitmapIcon("User", New Size(32, 32), Color.Transparent, "Preset_LargeImages", 331))
            ' Login is called with an empty message, unlike LoginErrored, which passes the failure
            ' text.
            frmMain.Login("")
        End If
    End Sub
End Class
End Namespace
