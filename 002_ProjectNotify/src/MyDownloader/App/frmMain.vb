' Declares the main form's controls, two BackgroundWorker components and public state, and
' disposes the form's component container. Shared DataTables, an ArrayList and a Queue are created
' once per AppDomain and shared by every frmMain instance. Window message constants sit beside a
' user32 SendMessage import.
Imports System.Runtime.InteropServices

Namespace MyDownloader.App
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes the base Dispose run even if disposing the component container throws.
        Try
            ' When disposing is False the call comes from the finalizer, so managed components are
            ' left alone; components stays Nothing if no designer component was added.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses bind to these controls, and assigning a new object to one of
    ''' these fields moves those handlers onto it.
    ''' </summary>
    Friend WithEvents mnuLogout As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsLogout As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents DataTab As System.Windows.Forms.TabPage
    Friend WithEvents SWTab As System.Windows.Forms.TabPage
    Friend WithEvents SWGrid As System.Windows.Forms.DataGridView
    Friend WithEvents mnuGuide As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BasicSettingsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AdvancedSettingsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OptionsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ClientServerSettingsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SelectAllUpdateRequiredToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SelectAllUpdateRequiredToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDataTools As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSortCats As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSortSyms As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuExportGrid As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TechToolsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuShowLegacy As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' A BackgroundWorker runs DoWork on a thread-pool thread, so that handler must not touch
    ''' controls directly; ProgressChanged and RunWorkerCompleted are raised on the UI thread when
    ''' the worker is started from it.
    ''' </summary>
    Friend WithEvents bgwrkSWInstall As System.ComponentModel.BackgroundWorker
    Friend WithEvents ExportCatalogListToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExportSymbolsCatalogListToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ConvertToLegacyCatalogToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents bgwrkDatesINI As System.ComponentModel.BackgroundWorker
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents DownloadLogToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SendErrorLogToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox

    ''' <summary>
    ''' Field initializers run before the constructor body, so these defaults are set before
    ''' InitializeComponent.
    ''' </summary>
    Public notify As Boolean = False
    Public dwm As String
    Public totaldls As Integer = 0
    Public firstuse As Boolean = False
    Public foundRows As DataRow()
    Public InstallLast As Boolean
    ''' <summary>
    ''' 1024 is 0x400, the Windows base for application-defined message numbers.
    ''' </summary>
    Private Const WM_USER As Integer = 1024
    Private refreshtime As DateTime

    ''' <summary>
    ''' CharSet.Auto selects SendMessageW on Unicode Windows, and SetLastError lets
    ''' Marshal.GetLastWin32Error read the failure code afterwards.
    ''' </summary>
    <DllImport("user32.dll", EntryPoint:="SendMessage", CharSet:=CharSet.Auto, SetLastError:=True)> _
    Friend Shared Function SendMessage(ByVal hwnd As IntPtr, ByVal Msg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer
    End Function

    ''' <summary>
    ''' Being Shared, these tables are created once when the type initializes and are reachable
    ''' without a form reference.
    ''' </summary>
    Public Shared maintable As New DataTable()
    Public Shared mainbak As New DataTable()
    Public Shared swmaintable As New DataTable()
    Public Shared swmainbak As New DataTable()
    ''' <summary>
    ''' Both collections hold Object items, so readers must cast, and neither is synchronized for
    ''' concurrent use by worker and UI threads.
    ''' </summary>
    Public Shared instlist As New ArrayList()
    Public Shared installQueue As New Queue()
    ''' <summary>
    ''' 17 is 0x11, the Windows message sent when the user session is ending.
    ''' </summary>
    Private Shared WM_QUERYENDSESSION As Integer = 17
    Private Shared systemShutdown As Boolean = False

    Public Sub New()
        InitializeComponent()
    End Sub

End Class
End Namespace
