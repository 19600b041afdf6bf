Namespace ProjectNotify
Partial Class frmMain
    Inherits C1.Win.Ribbon.C1RibbonForm

    Friend WithEvents c1Ribbon1 As C1.Win.Ribbon.C1Ribbon
    Friend WithEvents ribExit As C1.Win.Ribbon.RibbonButton
    Friend WithEvents ribMenu As C1.Win.Ribbon.RibbonApplicationMenu
    Friend WithEvents configToolBar As C1.Win.Ribbon.RibbonConfigToolBar
    Friend WithEvents MinimizeRibbonButton As C1.Win.Ribbon.RibbonButton
    Friend WithEvents ExpandRibbonButton As C1.Win.Ribbon.RibbonButton
    Friend WithEvents RibbonBottomToolBar1 As C1.Win.Ribbon.RibbonBottomToolBar
    Friend WithEvents RibbonTopToolBar1 As C1.Win.Ribbon.RibbonTopToolBar
    Friend WithEvents fgAdvanced As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents RibbonGroup1 As C1.Win.Ribbon.RibbonGroup
    Friend WithEvents ribRefresh As C1.Win.Ribbon.RibbonButton
    Friend WithEvents C1SplitContainer2 As C1.Win.C1SplitContainer.C1SplitContainer
    Friend WithEvents C1SplitterPanel3 As C1.Win.C1SplitContainer.C1SplitterPanel
    Friend WithEvents C1SplitterPanel4 As C1.Win.C1SplitContainer.C1SplitterPanel
    Friend WithEvents RibbonGroup2 As C1.Win.Ribbon.RibbonGroup
    Friend WithEvents ribStatus As C1.Win.Ribbon.RibbonToggleButton
    Friend WithEvents ribSettings As C1.Win.Ribbon.RibbonButton
    Friend WithEvents cmsStatus As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents RemoveToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents homeTab As C1.Win.Ribbon.RibbonTab
    Private WithEvents viewTab As C1.Win.Ribbon.RibbonTab
    Private WithEvents qat As C1.Win.Ribbon.RibbonQat
    Private WithEvents C1ThemeController1 As C1.Win.C1Themes.C1ThemeController
    Friend WithEvents fgStatus As C1.Win.C1FlexGrid.C1FlexGrid
    Private WithEvents Template1 As C1.Win.C1Tile.Template
    Friend WithEvents C1SplitterPanel1 As C1.Win.C1SplitContainer.C1SplitterPanel
    Friend WithEvents ClearAllToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents C1DockingTab1 As C1.Win.C1Command.C1DockingTab
    Friend WithEvents tabBasic As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents tabAdvanced As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents tcBasic As C1.Win.C1Tile.C1TileControl
    Friend WithEvents Group1 As C1.Win.C1Tile.Group
    Friend WithEvents cmsAdvanced As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RibbonGroup3 As C1.Win.Ribbon.RibbonGroup
    Friend WithEvents ribEventViewer As C1.Win.Ribbon.RibbonButton
    Friend WithEvents ribRefreshLogos As C1.Win.Ribbon.RibbonButton
    Friend WithEvents cmsData As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ClearSortToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents timerLog As System.Windows.Forms.Timer
    Friend WithEvents ctxLog As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents RibbonSeparator1 As C1.Win.Ribbon.RibbonSeparator
    Friend WithEvents RibbonGroup4 As C1.Win.Ribbon.RibbonGroup

End Class
End Namespace
