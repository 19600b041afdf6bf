Namespace ProjectNotify
Partial Class frmMain
    Inherits C1.Win.Ribbon.C1RibbonForm

    Friend WithEvents ribOpenTray As C1.Win.Ribbon.RibbonButton
    Friend WithEvents ribServer As C1.Win.Ribbon.RibbonButton

    Friend WithEvents editTab As C1.Win.Ribbon.RibbonTab
    Friend WithEvents RibbonGroup5 As C1.Win.Ribbon.RibbonGroup
    Friend WithEvents RibbonGroup6 As C1.Win.Ribbon.RibbonGroup
    Friend WithEvents RibbonGroup7 As C1.Win.Ribbon.RibbonGroup
    Friend WithEvents RibbonTab1 As C1.Win.Ribbon.RibbonTab
    Friend WithEvents RibbonGroup8 As C1.Win.Ribbon.RibbonGroup
    Friend WithEvents ribContact As C1.Win.Ribbon.RibbonButton
    Friend WithEvents ribAbout As C1.Win.Ribbon.RibbonButton
    Friend WithEvents tabLegacy As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents fgLegacy As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents RibbonGroup9 As C1.Win.Ribbon.RibbonGroup
    Friend WithEvents ribGroupByInstalled As C1.Win.Ribbon.RibbonToggleButton
    Friend WithEvents ToolStripSeparator4 As ToolStripSeparator
    Friend WithEvents SetToLegacyToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents RevertLegacyToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents RibbonGroup10 As C1.Win.Ribbon.RibbonGroup
    Friend WithEvents RibbonButton4 As C1.Win.Ribbon.RibbonButton
    Friend WithEvents RibbonGroup11 As C1.Win.Ribbon.RibbonGroup
    Friend WithEvents ribLicense As C1.Win.Ribbon.RibbonButton
    Friend WithEvents RibbonButton41 As C1.Win.Ribbon.RibbonButton
    Friend WithEvents ribGroupByAlpha As C1.Win.Ribbon.RibbonToggleButton
    Friend WithEvents RibbonSeparator5 As C1.Win.Ribbon.RibbonSeparator
    Friend WithEvents RibbonGroup91 As C1.Win.Ribbon.RibbonGroup
    Friend WithEvents ribGroupByVer_Installed As C1.Win.Ribbon.RibbonToggleButton
    Friend WithEvents RibbonSeparator4 As C1.Win.Ribbon.RibbonSeparator
    Friend WithEvents ribGroupByCat_Installed As C1.Win.Ribbon.RibbonToggleButton
    Friend WithEvents RibbonGroup12 As C1.Win.Ribbon.RibbonGroup
    Friend WithEvents ribYouTube2 As C1.Win.Ribbon.RibbonButton
    Friend WithEvents RibbonSeparator3 As C1.Win.Ribbon.RibbonSeparator
    Friend WithEvents ribDefaultWindow As C1.Win.Ribbon.RibbonButton
    Friend WithEvents Panel1 As Panel
    Friend WithEvents lblStatus As Label
    Friend WithEvents btnStart2 As Button
    Friend WithEvents lblDownloadSize As Label
    Friend WithEvents SmoothProgressBar1 As SmoothProgressBar.SmoothProgressBar
    Friend WithEvents Panel2 As Panel
    Friend WithEvents btnRemove As Button
    Friend WithEvents RibbonListItem1 As C1.Win.Ribbon.RibbonListItem
    Friend WithEvents RibbonLabel1 As C1.Win.Ribbon.RibbonLabel
    Friend WithEvents tabLogging As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents ContextMenuStrip1 As ContextMenuStrip
    Friend WithEvents ToolStripMenuItem5 As ToolStripMenuItem
    Friend WithEvents tabRecentlyAdded As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents fgRecentlyAdded As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents tabData As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents fgData As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents btnRepairData As Button
    Friend WithEvents RibbonSeparator2 As C1.Win.Ribbon.RibbonSeparator
    Friend WithEvents ribOpenLogs As C1.Win.Ribbon.RibbonButton
End Class
End Namespace
