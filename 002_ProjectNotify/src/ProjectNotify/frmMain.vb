' Gives the main ribbon window its service-connection state, configuration parsing helpers, a
' Windows power-state hook and a thread-safe status log. Status text from any thread goes through
' AppendStatus, which moves to the UI thread and appends a timestamped row to the clientlog grid.
' The loading animation fields are Shared, so every frmMain instance uses one timer, frame counter
' and image set. The client proxy and its instance context are declared WithEvents, so Handles
' clauses in this class can receive their events.
Imports System.Runtime.InteropServices
Imports System.Threading
Imports System.Xml.Serialization
Imports System.IO.Directory
Imports System.IO.Path
Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid
Imports Configura.Lib
Imports ProjectNotify.frmServerSettings
Imports ProjectNotify.Globals
Imports System.ServiceProcess
Imports System.Data.SqlClient.SqlTransaction
Imports System.IO.Compression
Imports System.Configuration
Imports Squirrel
Imports System.Windows.Forms
Imports SmoothProgressBar
Imports System.Drawing.Drawing2D
Imports System.ServiceModel
Imports ProjectNotify.ServiceReference1
Imports C1.Win.Calendar
Imports System.Security
Imports System.Text.RegularExpressions
Imports C1.Win.C1Input

#Disable Warning BC40000 ' Type or member is obsolete
Namespace ProjectNotify
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMain
#Enable Warning BC40000 ' Type or member is obsolete
    Inherits C1.Win.Ribbon.C1RibbonForm

#Region "Service Connection"
    Private Shared loadingAnimationTimer As System.Windows.Forms.Timer
    Private Shared loadingAnimationFrame As Integer = 0
    Private Shared loadingAnimationImages() As Image = Nothing
    Public Shared loading As PictureBox
    Public Shared loadingStatus As Label
    Private WithEvents client As DataSyncClient
    Private WithEvents instanceContext As System.ServiceModel.InstanceContext

#End Region

#Region "Connection Health Monitoring"

    ' Connection health monitoring for service stability
    Private WithEvents connectionHealthTimer As System.Timers.Timer

    ' Configuration helper methods
    Private Function SafeParseInt(ByVal value As String, ByVal defaultValue As Integer) As Integer
        ' Null or empty input returns the default without parsing. TryParse also falls back on
        ' failure, so "42" gives 42, while "abc" or "9999999999" (beyond Integer range) give
        ' defaultValue.
        If String.IsNullOrEmpty(value) Then Return defaultValue

        Dim result As Integer
        If Integer.TryParse(value, result) Then
            Return result
        End If

        Return defaultValue
    End Function

    ''' <summary>
    ''' Boolean.TryParse accepts only "True" or "False", in any case and ignoring surrounding
    ''' spaces, so "1" or "yes" return defaultValue.
    ''' </summary>
    Private Function SafeParseBool(ByVal value As String, ByVal defaultValue As Boolean) As Boolean
        If String.IsNullOrEmpty(value) Then Return defaultValue

        Dim result As Boolean
        If Boolean.TryParse(value, result) Then
            Return result
        End If

        Return defaultValue
    End Function

#End Region

    Private _pen As Pen
    Private _bmp As Bitmap
    Private _pen2 As Pen
    Private _bmp2 As Bitmap
    Private pct As Integer

    ''' <summary>
    ''' SetLastError lets Marshal.GetLastWin32Error report a failure. The Windows function returns
    ''' the previous execution state, or zero if it fails.
    ''' </summary>
    <DllImport("kernel32.dll", EntryPoint:="SetThreadExecutionState", CharSet:=CharSet.Auto, SetLastError:=True)>
    Private Shared Function SetThreadExecutionState(ByVal esFlags As EXECUTION_STATE) As UInteger
    End Function

#Region "Service Proxy class and communication"

    Public Sub AppendStatus(ByVal value As String,
                            Optional ByVal status_type As EventLogEntryType = EventLogEntryType.Information)
        ' Invoke is synchronous, so a worker thread waits here until the row is on the grid. The
        ' re-entered call then takes the Else branch.
        If InvokeRequired Then
            Invoke(New Action(Of String, EventLogEntryType)(AddressOf AppendStatus), value, status_type)
        Else
            ' Until the grid's columns exist, a message is dropped rather than raising an error.
            If clientlog.Columns.Count = 0 Then Return
            ' Values fill the columns in order: time, source, entry type name, message.
            clientlog.Rows.Add(DateTime.Now, "Notify", status_type.ToString, value)
        End If
    End Sub

#End Region

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents RibbonSeparator6 As C1.Win.Ribbon.RibbonSeparator
    Friend WithEvents ribEmailLogs As C1.Win.Ribbon.RibbonButton
    Friend WithEvents txtLogs As System.Windows.Forms.TextBox
    Friend WithEvents ribPath As C1.Win.Ribbon.RibbonButton
    Friend WithEvents ribPMAccess As Configura.Lib.Credentials.LoginButton
    Friend WithEvents ribNotifications As Configura.Lib.Credentials.NotificationsButton
    Friend WithEvents ribLogout As C1.Win.Ribbon.RibbonButton
    Friend WithEvents ribLogin As C1.Win.Ribbon.RibbonButton
    Friend WithEvents RibbonSeparator7 As C1.Win.Ribbon.RibbonSeparator
    Friend WithEvents ribLicenseManager As C1.Win.Ribbon.RibbonButton
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip

End Class
End Namespace
