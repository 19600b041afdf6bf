Namespace MyDownloader.App
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents btnUpdate As System.Windows.Forms.Button
    Friend WithEvents lblProgress As System.Windows.Forms.Label
    Friend WithEvents NotifyIcon1 As System.Windows.Forms.NotifyIcon
    Friend WithEvents MFGGrid As System.Windows.Forms.DataGridView
    Friend WithEvents cmsStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cmsExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsOpen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsRefresh As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnPause As System.Windows.Forms.Button
    Friend WithEvents mnuStrip As MenuStrip
    Friend WithEvents mnuFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTools As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDLManager As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAbout As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuExit As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents bgwrkDataInstall As System.ComponentModel.BackgroundWorker
    Friend WithEvents SplitContainer1 As SplitContainer
    Friend WithEvents mnuEdit As ToolStripMenuItem
    Friend WithEvents mnuSelectAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuClearAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsStrip2 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cmsSelectAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsClearAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents mnuSelectAllCats As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSelectAllSyms As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSelectAllNotInstalled As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmsSelectAllCats As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsSelectAllSyms As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsSelectAllNotInstalled As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuView As ToolStripMenuItem
    Friend WithEvents mnuRefresh As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuShowCurrent As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuShowNotInstalled As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents bgwrkClientCopy As System.ComponentModel.BackgroundWorker
    Friend WithEvents mnuShowCats As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuShowSyms As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsRemoveMfgs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuRemoveMfg As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents bgwrkLoadData As System.ComponentModel.BackgroundWorker
    Friend WithEvents mnuRSS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
End Class
End Namespace
