' Handles the sign-in dialog's OK button. It makes sure the service client is open, packs the
' username and the separately encrypted password into one encrypted string, and sends it through
' the asynchronous login call. Progress and errors go to the dialog's status line, the form's
' status log and the logger, and each failure path clears the dialog's busy state. Communication
' faults trigger a reconnect through ClientFaulted, after which the user must press OK again. The
' file also declares power-state flags for the form.
Imports System.ServiceModel
Imports Configura.Lib.Credentials

Namespace ProjectNotify
Partial Public Class frmMain
    Inherits C1.Win.Ribbon.C1RibbonForm

#Region "Login"
    Private Async Sub btnOK_Click(sender As Object, e As EventArgs)
        Try
            frmLogin.SetBusy(True)
            frmLogin.SetStatus("Attempting Login")

            ' Ensure client is open before attempting login
            If client.State <> ServiceModel.CommunicationState.Opened Then
                frmLogin.SetStatus("Reconnecting to service...")
                Try
                    ' If Open throws, the catch ends the attempt before any credentials are built
                    ' or sent.
                    client.Open()
                Catch connEx As Exception
                    frmLogin.SetStatus("Failed to connect to service")
                    AppendStatus($"Failed to connect to service: {connEx.Message}", EventLogEntryType.Information)
                    frmLogin.SetBusy(False)
                    logger.Error($"Failed to open connection: {connEx.Message}", connEx)
                    Return
                End Try
            End If

            Dim crypt As New clsEncryption("YOUR-32-CHARACTER-ENCRYPTION-KEY")

            ' The plain username and the password, already encrypted by Crypto.EncryptString, are
            ' joined with a pipe, and the whole string is encrypted again before it leaves the
            ' client.
            Dim encryptedcreds As String = crypt.EncryptData(Me.frmLogin.txtUN.Text & "|" & Crypto.EncryptString(Me.frmLogin.txtPW.Text))
            ' Awaiting inside the Try means faults raised by the service call reach the handlers
            ' below instead of escaping the Async Sub.
            Await client.LoginAsync(encryptedcreds)

        Catch cEx As System.ServiceModel.CommunicationObjectAbortedException
            ' This handler must come before the CommunicationException handler because the aborted
            ' exception derives from it; if the order were reversed, this handler would never run.
            frmLogin.SetStatus("Connection was aborted - reconnecting...")
            AppendStatus($"Connection was aborted during login: {cEx.Message}", EventLogEntryType.Information)

            ' Try to recover the connection
            Try
                ' Recovery does not replay the login; the status text asks the user to press OK
                ' again.
                ClientFaulted()
                frmLogin.SetStatus("Reconnected - please try login again")
                AppendStatus("Connection recovered - please retry login", EventLogEntryType.Information)
            Catch reconnectEx As Exception
                frmLogin.SetStatus("Reconnection failed - service may be unavailable")
                AppendStatus($"Failed to recover connection: {reconnectEx.Message}", EventLogEntryType.Information)
                logger.Error($"Failed to recover connection: {reconnectEx.Message}", reconnectEx)
            End Try

            frmLogin.SetBusy(False)
            logger.Error($"Communication object aborted during login: {cEx.Message}", cEx)

        Catch cEx As System.ServiceModel.CommunicationException
            frmLogin.SetStatus("Connection error - checking connection state...")
            AppendStatus($"Login failed due to communication error: {cEx.Message}", EventLogEntryType.Information)

            ' Check if the connection is faulted or closed and needs recovery
            If Me.client IsNot Nothing Then
                ' Only a Faulted or Closed client is rebuilt; a client that is still Opened after
                ' a transient error is left as it is.
                If Me.client.State = ServiceModel.CommunicationState.Faulted OrElse
                   Me.client.State = ServiceModel.CommunicationState.Closed Then
                    Try
                        frmLogin.SetStatus("Connection faulted - attempting recovery...")
                        ClientFaulted()
                        frmLogin.SetStatus("Connection recovered - please try login again")
                        AppendStatus("Connection recovered - please retry login", EventLogEntryType.Information)
                    Catch reconnectEx As Exception
                        frmLogin.SetStatus("Recovery failed - service may be unavailable")
                        AppendStatus($"Failed to recover connection: {reconnectEx.Message}", EventLogEntryType.Information)
                        logger.Error($"Failed to recover connection: {reconnectEx.Message}", reconnectEx)
                    End Try
                Else
                    frmLogin.SetStatus("Connection error - service may be unavailable")
                End If
            Else
                frmLogin.SetStatus("Connection error - service may be unavailable")
            End If

            frmLogin.SetBusy(False)
            logger.Error($"Communication error during login: {cEx.Message}", cEx)

        Catch tEx As TimeoutException
            ' TimeoutException does not derive from CommunicationException, so it needs its own
            ' handler.
            frmLogin.SetStatus("Login timeout - service may be slow to respond")
            AppendStatus($"Login failed due to timeout: {tEx.Message}", EventLogEntryType.Information)
            frmLogin.SetBusy(False)
            logger.Error($"Timeout error during login: {tEx.Message}", tEx)

        Catch ex As Exception
            ' This last handler keeps any other exception from escaping, since an Async Sub has no
            ' caller that could observe it.
            frmLogin.SetStatus("Login failed - unexpected error")
            AppendStatus($"Login failed due to unexpected error: {ex.Message}", EventLogEntryType.Information)
            frmLogin.SetBusy(False)
            logger.Error($"Unexpected error during login: {ex.Message}", ex)

        End Try
    End Sub


#End Region

#Region "Power Management"

    ''' <summary>
    ''' These are bit flags that are meant to be combined with Or. The enum is declared As UInteger
    ''' so that the high-bit value &amp;H80000000 stays positive rather than becoming a negative
    ''' Integer.
    ''' </summary>
    Private Enum EXECUTION_STATE As UInteger
        ES_CONTINUOUS = &H80000000UI
        ES_SYSTEM_REQUIRED = &H1UI
        ES_DISPLAY_REQUIRED = &H2UI
    End Enum

#End Region

End Class
End Namespace
