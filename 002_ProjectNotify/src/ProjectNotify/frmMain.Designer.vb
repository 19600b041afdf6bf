Namespace ProjectNotify
Partial Class frmMain
    Inherits C1.Win.Ribbon.C1RibbonForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Dim PanelElement1 As C1.Win.C1Tile.PanelElement = New C1.Win.C1Tile.PanelElement()
        Dim ImageElement1 As C1.Win.C1Tile.ImageElement = New C1.Win.C1Tile.ImageElement()
        Dim TextElement1 As C1.Win.C1Tile.TextElement = New C1.Win.C1Tile.TextElement()
        Dim TextElement2 As C1.Win.C1Tile.TextElement = New C1.Win.C1Tile.TextElement()
        Dim ImageElement2 As C1.Win.C1Tile.ImageElement = New C1.Win.C1Tile.ImageElement()
        Dim TextElement3 As C1.Win.C1Tile.TextElement = New C1.Win.C1Tile.TextElement()
        Dim TextElement4 As C1.Win.C1Tile.TextElement = New C1.Win.C1Tile.TextElement()
        Dim TextElement5 As C1.Win.C1Tile.TextElement = New C1.Win.C1Tile.TextElement()
        Dim TextElement6 As C1.Win.C1Tile.TextElement = New C1.Win.C1Tile.TextElement()
        Me.c1Ribbon1 = New C1.Win.Ribbon.C1Ribbon()
        Me.ribMenu = New C1.Win.Ribbon.RibbonApplicationMenu()
        Me.ribExit = New C1.Win.Ribbon.RibbonButton()
        Me.ribSettings = New C1.Win.Ribbon.RibbonButton()
        Me.ribPath = New C1.Win.Ribbon.RibbonButton()
        Me.ribServer = New C1.Win.Ribbon.RibbonButton()
        Me.RibbonListItem1 = New C1.Win.Ribbon.RibbonListItem()
        Me.RibbonLabel1 = New C1.Win.Ribbon.RibbonLabel()
        Me.RibbonBottomToolBar1 = New C1.Win.Ribbon.RibbonBottomToolBar()
        Me.configToolBar = New C1.Win.Ribbon.RibbonConfigToolBar()
        Me.ribPMAccess = New Configura.Lib.Credentials.LoginButton()
        Me.ribNotifications = New Configura.Lib.Credentials.NotificationsButton()
        Me.MinimizeRibbonButton = New C1.Win.Ribbon.RibbonButton()
        Me.ExpandRibbonButton = New C1.Win.Ribbon.RibbonButton()
        Me.qat = New C1.Win.Ribbon.RibbonQat()
        Me.homeTab = New C1.Win.Ribbon.RibbonTab()
        Me.RibbonGroup1 = New C1.Win.Ribbon.RibbonGroup()
        Me.ribRefresh = New C1.Win.Ribbon.RibbonButton()
        Me.RibbonSeparator1 = New C1.Win.Ribbon.RibbonSeparator()
        Me.ribRefreshLogos = New C1.Win.Ribbon.RibbonButton()
        Me.RibbonGroup4 = New C1.Win.Ribbon.RibbonGroup()
        Me.ribOpenTray = New C1.Win.Ribbon.RibbonButton()
        Me.RibbonGroup10 = New C1.Win.Ribbon.RibbonGroup()
        Me.RibbonButton4 = New C1.Win.Ribbon.RibbonButton()
        Me.RibbonButton41 = New C1.Win.Ribbon.RibbonButton()
        Me.editTab = New C1.Win.Ribbon.RibbonTab()
        Me.RibbonGroup5 = New C1.Win.Ribbon.RibbonGroup()
        Me.RibbonGroup6 = New C1.Win.Ribbon.RibbonGroup()
        Me.RibbonGroup7 = New C1.Win.Ribbon.RibbonGroup()
        Me.viewTab = New C1.Win.Ribbon.RibbonTab()
        Me.RibbonGroup2 = New C1.Win.Ribbon.RibbonGroup()
        Me.ribStatus = New C1.Win.Ribbon.RibbonToggleButton()
        Me.ribDefaultWindow = New C1.Win.Ribbon.RibbonButton()
        Me.RibbonGroup9 = New C1.Win.Ribbon.RibbonGroup()
        Me.ribGroupByAlpha = New C1.Win.Ribbon.RibbonToggleButton()
        Me.RibbonSeparator5 = New C1.Win.Ribbon.RibbonSeparator()
        Me.ribGroupByInstalled = New C1.Win.Ribbon.RibbonToggleButton()
        Me.RibbonGroup91 = New C1.Win.Ribbon.RibbonGroup()
        Me.ribGroupByVer_Installed = New C1.Win.Ribbon.RibbonToggleButton()
        Me.RibbonSeparator4 = New C1.Win.Ribbon.RibbonSeparator()
        Me.ribGroupByCat_Installed = New C1.Win.Ribbon.RibbonToggleButton()
        Me.RibbonTab1 = New C1.Win.Ribbon.RibbonTab()
        Me.RibbonGroup8 = New C1.Win.Ribbon.RibbonGroup()
        Me.ribAbout = New C1.Win.Ribbon.RibbonButton()
        Me.RibbonGroup3 = New C1.Win.Ribbon.RibbonGroup()
        Me.ribEventViewer = New C1.Win.Ribbon.RibbonButton()
        Me.RibbonSeparator2 = New C1.Win.Ribbon.RibbonSeparator()
        Me.ribOpenLogs = New C1.Win.Ribbon.RibbonButton()
        Me.RibbonSeparator6 = New C1.Win.Ribbon.RibbonSeparator()
        Me.ribEmailLogs = New C1.Win.Ribbon.RibbonButton()
        Me.RibbonGroup11 = New C1.Win.Ribbon.RibbonGroup()
        Me.ribLicense = New C1.Win.Ribbon.RibbonButton()
        Me.RibbonGroup12 = New C1.Win.Ribbon.RibbonGroup()
        Me.ribYouTube2 = New C1.Win.Ribbon.RibbonButton()
        Me.RibbonSeparator3 = New C1.Win.Ribbon.RibbonSeparator()
        Me.ribContact = New C1.Win.Ribbon.RibbonButton()
        Me.RibbonTopToolBar1 = New C1.Win.Ribbon.RibbonTopToolBar()
        Me.ribLogout = New C1.Win.Ribbon.RibbonButton()
        Me.ribLogin = New C1.Win.Ribbon.RibbonButton()
        Me.RibbonSeparator7 = New C1.Win.Ribbon.RibbonSeparator()
        Me.ribLicenseManager = New C1.Win.Ribbon.RibbonButton()
        Me.fgAdvanced = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.cmsAdvanced = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.SetToLegacyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RevertLegacyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ClearSortToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsStatus = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.RemoveToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ClearAllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.C1ThemeController1 = New C1.Win.C1Themes.C1ThemeController()
        Me.C1SplitContainer2 = New C1.Win.C1SplitContainer.C1SplitContainer()
        Me.C1SplitterPanel1 = New C1.Win.C1SplitContainer.C1SplitterPanel()
        Me.C1SplitterPanel3 = New C1.Win.C1SplitContainer.C1SplitterPanel()
        Me.C1DockingTab1 = New C1.Win.C1Command.C1DockingTab()
        Me.tabBasic = New C1.Win.C1Command.C1DockingTabPage()
        Me.tcBasic = New C1.Win.C1Tile.C1TileControl()
        Me.Group1 = New C1.Win.C1Tile.Group()
        Me.Template1 = New C1.Win.C1Tile.Template()
        Me.tabAdvanced = New C1.Win.C1Command.C1DockingTabPage()
        Me.tabData = New C1.Win.C1Command.C1DockingTabPage()
        Me.fgData = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.cmsData = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tabLegacy = New C1.Win.C1Command.C1DockingTabPage()
        Me.fgLegacy = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.tabRecentlyAdded = New C1.Win.C1Command.C1DockingTabPage()
        Me.fgRecentlyAdded = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.tabLogging = New C1.Win.C1Command.C1DockingTabPage()
        Me.txtLogs = New System.Windows.Forms.TextBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.btnRepairData = New System.Windows.Forms.Button()
        Me.btnRemove = New System.Windows.Forms.Button()
        Me.C1SplitterPanel4 = New C1.Win.C1SplitContainer.C1SplitterPanel()
        Me.fgStatus = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.picNotes = New System.Windows.Forms.PictureBox()
        Me.SmoothProgressBar1 = New SmoothProgressBar.SmoothProgressBar()
        Me.lblDownloadSize = New System.Windows.Forms.Label()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.btnStart2 = New System.Windows.Forms.Button()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxLog = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.timerLog = New System.Windows.Forms.Timer(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.c1Ribbon1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fgAdvanced, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmsAdvanced.SuspendLayout()
        Me.cmsStatus.SuspendLayout()
        CType(Me.C1ThemeController1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.C1SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.C1SplitContainer2.SuspendLayout()
        Me.C1SplitterPanel3.SuspendLayout()
        CType(Me.C1DockingTab1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.C1DockingTab1.SuspendLayout()
        Me.tabBasic.SuspendLayout()
        Me.tabAdvanced.SuspendLayout()
        Me.tabData.SuspendLayout()
        CType(Me.fgData, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmsData.SuspendLayout()
        Me.tabLegacy.SuspendLayout()
        CType(Me.fgLegacy, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabRecentlyAdded.SuspendLayout()
        CType(Me.fgRecentlyAdded, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabLogging.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.C1SplitterPanel4.SuspendLayout()
        CType(Me.fgStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.picNotes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'c1Ribbon1
        '
        Me.c1Ribbon1.ApplicationMenuHolder = Me.ribMenu
        Me.c1Ribbon1.BottomToolBarHolder = Me.RibbonBottomToolBar1
        Me.c1Ribbon1.ConfigToolBarHolder = Me.configToolBar
        Me.c1Ribbon1.Location = New System.Drawing.Point(0, 0)
        Me.c1Ribbon1.MinimumHeight = 200
        Me.c1Ribbon1.MinimumWidth = 250
        Me.c1Ribbon1.Name = "c1Ribbon1"
        Me.c1Ribbon1.QatHolder = Me.qat
        Me.c1Ribbon1.Size = New System.Drawing.Size(865, 161)
        Me.c1Ribbon1.Tabs.Add(Me.homeTab)
        Me.c1Ribbon1.Tabs.Add(Me.editTab)
        Me.c1Ribbon1.Tabs.Add(Me.viewTab)
        Me.c1Ribbon1.Tabs.Add(Me.RibbonTab1)
        Me.C1ThemeController1.SetTheme(Me.c1Ribbon1, "(default)")
        Me.c1Ribbon1.ToolTipSettings.BackgroundGradient = C1.Win.Ribbon.ToolTipGradient.None
        Me.c1Ribbon1.ToolTipSettings.Border = True
        Me.c1Ribbon1.ToolTipSettings.Shadow = False
        Me.c1Ribbon1.TopToolBarHolder = Me.RibbonTopToolBar1
        '
        'ribMenu
        '
        Me.ribMenu.AllowExtendedSubmenuHeight = True
        Me.ribMenu.BottomPaneItems.Add(Me.ribExit)
        Me.ribMenu.DropDownWidth = 500
        Me.ribMenu.KeyTip = "F"
        Me.ribMenu.LeftPaneItems.Add(Me.ribSettings)
        Me.ribMenu.LeftPaneItems.Add(Me.ribPath)
        Me.ribMenu.LeftPaneItems.Add(Me.ribServer)
        Me.ribMenu.Name = "ribMenu"
        Me.ribMenu.RightPaneItems.Add(Me.RibbonListItem1)
        Me.ribMenu.Text = "File"
        Me.ribMenu.ToolTip = "File"
        '
        'ribExit
        '
        Me.ribExit.Name = "ribExit"
        Me.ribExit.Text = "E&xit Notify"
        '
        'ribSettings
        '
        Me.ribSettings.Name = "ribSettings"
        Me.ribSettings.Text = "Settings"
        '
        'ribPath
        '
        Me.ribPath.Name = "ribPath"
        Me.ribPath.Text = "Set Data Path"
        '
        'ribServer
        '
        Me.ribServer.Name = "ribServer"
        Me.ribServer.Text = "Connection to CI Library Warehouse"
        '
        'RibbonListItem1
        '
        Me.RibbonListItem1.Items.Add(Me.RibbonLabel1)
        Me.RibbonListItem1.Name = "RibbonListItem1"
        '
        'RibbonLabel1
        '
        Me.RibbonLabel1.Name = "RibbonLabel1"
        Me.RibbonLabel1.Text = "Recently Added"
        '
        'RibbonBottomToolBar1
        '
        Me.RibbonBottomToolBar1.Name = "RibbonBottomToolBar1"
        '
        'configToolBar
        '
        Me.configToolBar.Items.Add(Me.ribPMAccess)
        Me.configToolBar.Items.Add(Me.ribNotifications)
        Me.configToolBar.Items.Add(Me.MinimizeRibbonButton)
        Me.configToolBar.Items.Add(Me.ExpandRibbonButton)
        Me.configToolBar.Name = "configToolBar"
        '
        'ribPMAccess
        '
        Me.ribPMAccess.Name = "ribPMAccess"
        Me.ribPMAccess.Text = "Login ..."
        '
        'ribNotifications
        '
        Me.ribNotifications.Name = "ribNotifications"
        '
        'MinimizeRibbonButton
        '
        Me.MinimizeRibbonButton.KeyTip = "M"
        Me.MinimizeRibbonButton.Name = "MinimizeRibbonButton"
        Me.MinimizeRibbonButton.ToolTip = "Minimize the Ribbon"
        '
        'ExpandRibbonButton
        '
        Me.ExpandRibbonButton.KeyTip = "M"
        Me.ExpandRibbonButton.Name = "ExpandRibbonButton"
        Me.ExpandRibbonButton.ToolTip = "Expand the Ribbon"
        Me.ExpandRibbonButton.Visible = False
        '
        'qat
        '
        Me.qat.MenuVisible = False
        Me.qat.Name = "qat"
        Me.qat.Visible = False
        '
        'homeTab
        '
        Me.homeTab.Groups.Add(Me.RibbonGroup1)
        Me.homeTab.Groups.Add(Me.RibbonGroup4)
        Me.homeTab.Groups.Add(Me.RibbonGroup10)
        Me.homeTab.KeyTip = "H"
        Me.homeTab.Name = "homeTab"
        Me.homeTab.Text = "Home"
        '
        'RibbonGroup1
        '
        Me.RibbonGroup1.Items.Add(Me.ribRefresh)
        Me.RibbonGroup1.Items.Add(Me.RibbonSeparator1)
        Me.RibbonGroup1.Items.Add(Me.ribRefreshLogos)
        Me.RibbonGroup1.Name = "RibbonGroup1"
        Me.RibbonGroup1.Text = "Refresh"
        '
        'ribRefresh
        '
        Me.ribRefresh.Name = "ribRefresh"
        Me.ribRefresh.Text = "Refresh Server"
        '
        'RibbonSeparator1
        '
        Me.RibbonSeparator1.Name = "RibbonSeparator1"
        '
        'ribRefreshLogos
        '
        Me.ribRefreshLogos.Name = "ribRefreshLogos"
        Me.ribRefreshLogos.Text = "Refresh Logos"
        '
        'RibbonGroup4
        '
        Me.RibbonGroup4.Items.Add(Me.ribOpenTray)
        Me.RibbonGroup4.Name = "RibbonGroup4"
        Me.RibbonGroup4.Text = "CI Library Warehouse"
        '
        'ribOpenTray
        '
        Me.ribOpenTray.Name = "ribOpenTray"
        Me.ribOpenTray.Text = "Open Tray"
        '
        'RibbonGroup10
        '
        Me.RibbonGroup10.Items.Add(Me.RibbonButton4)
        Me.RibbonGroup10.Items.Add(Me.RibbonButton41)
        Me.RibbonGroup10.Name = "RibbonGroup10"
        Me.RibbonGroup10.Text = "Debug"
        Me.RibbonGroup10.Visible = False
        '
        'RibbonButton4
        '
        Me.RibbonButton4.Name = "RibbonButton4"
        Me.RibbonButton4.Text = "Get isBusy"
        Me.RibbonButton4.TextImageRelation = C1.Win.Ribbon.TextImageRelation.ImageAboveText
        '
        'RibbonButton41
        '
        Me.RibbonButton41.Name = "RibbonButton41"
        Me.RibbonButton41.Text = "Make isBusy"
        Me.RibbonButton41.TextImageRelation = C1.Win.Ribbon.TextImageRelation.ImageAboveText
        '
        'editTab
        '
        Me.editTab.Groups.Add(Me.RibbonGroup5)
        Me.editTab.Groups.Add(Me.RibbonGroup6)
        Me.editTab.Groups.Add(Me.RibbonGroup7)
        Me.editTab.Name = "editTab"
        Me.editTab.Text = "Edit"
        Me.editTab.Visible = False
        '
        'RibbonGroup5
        '
        Me.RibbonGroup5.Name = "RibbonGroup5"
        Me.RibbonGroup5.Text = "Enterprises"
        '
        'RibbonGroup6
        '
        Me.RibbonGroup6.Name = "RibbonGroup6"
        Me.RibbonGroup6.Text = "Installed Catalogs"
        '
        'RibbonGroup7
        '
        Me.RibbonGroup7.Name = "RibbonGroup7"
        Me.RibbonGroup7.Text = "Installed Data"
        '
        'viewTab
        '
        Me.viewTab.Groups.Add(Me.RibbonGroup2)
        Me.viewTab.Groups.Add(Me.RibbonGroup9)
        Me.viewTab.Groups.Add(Me.RibbonGroup91)
        Me.viewTab.KeyTip = "W"
        Me.viewTab.Name = "viewTab"
        Me.viewTab.Text = "View"
        '
        'RibbonGroup2
        '
        Me.RibbonGroup2.Items.Add(Me.ribStatus)
        Me.RibbonGroup2.Items.Add(Me.ribDefaultWindow)
        Me.RibbonGroup2.Name = "RibbonGroup2"
        Me.RibbonGroup2.Text = "Window"
        '
        'ribStatus
        '
        Me.ribStatus.Name = "ribStatus"
        Me.ribStatus.Text = "Show Update Queue"
        Me.ribStatus.Visible = False
        '
        'ribDefaultWindow
        '
        Me.ribDefaultWindow.Name = "ribDefaultWindow"
        Me.ribDefaultWindow.Text = "Reset Default Size"
        '
        'RibbonGroup9
        '
        Me.RibbonGroup9.Items.Add(Me.ribGroupByAlpha)
        Me.RibbonGroup9.Items.Add(Me.RibbonSeparator5)
        Me.RibbonGroup9.Items.Add(Me.ribGroupByInstalled)
        Me.RibbonGroup9.Name = "RibbonGroup9"
        Me.RibbonGroup9.Text = "Enterprises"
        '
        'ribGroupByAlpha
        '
        Me.ribGroupByAlpha.Name = "ribGroupByAlpha"
        Me.ribGroupByAlpha.Text = "Group Alphabetical"
        '
        'RibbonSeparator5
        '
        Me.RibbonSeparator5.Name = "RibbonSeparator5"
        '
        'ribGroupByInstalled
        '
        Me.ribGroupByInstalled.Name = "ribGroupByInstalled"
        Me.ribGroupByInstalled.Text = "Group By Installed"
        '
        'RibbonGroup91
        '
        Me.RibbonGroup91.Items.Add(Me.ribGroupByVer_Installed)
        Me.RibbonGroup91.Items.Add(Me.RibbonSeparator4)
        Me.RibbonGroup91.Items.Add(Me.ribGroupByCat_Installed)
        Me.RibbonGroup91.Name = "RibbonGroup91"
        Me.RibbonGroup91.Text = "Installed Catalogs"
        '
        'ribGroupByVer_Installed
        '
        Me.ribGroupByVer_Installed.Name = "ribGroupByVer_Installed"
        Me.ribGroupByVer_Installed.Text = "Group By Version"
        '
        'RibbonSeparator4
        '
        Me.RibbonSeparator4.Name = "RibbonSeparator4"
        '
        'ribGroupByCat_Installed
        '
        Me.ribGroupByCat_Installed.Name = "ribGroupByCat_Installed"
        Me.ribGroupByCat_Installed.Text = "Group By Catalog"
        '
        'RibbonTab1
        '
        Me.RibbonTab1.Groups.Add(Me.RibbonGroup8)
        Me.RibbonTab1.Groups.Add(Me.RibbonGroup3)
        Me.RibbonTab1.Groups.Add(Me.RibbonGroup11)
        Me.RibbonTab1.Groups.Add(Me.RibbonGroup12)
        Me.RibbonTab1.Name = "RibbonTab1"
        Me.RibbonTab1.Text = "Help"
        '
        'RibbonGroup8
        '
        Me.RibbonGroup8.Items.Add(Me.ribAbout)
        Me.RibbonGroup8.Name = "RibbonGroup8"
        Me.RibbonGroup8.Text = "About"
        '
        'ribAbout
        '
        Me.ribAbout.Name = "ribAbout"
        Me.ribAbout.Text = "About Notify"
        '
        'RibbonGroup3
        '
        Me.RibbonGroup3.Items.Add(Me.ribEventViewer)
        Me.RibbonGroup3.Items.Add(Me.RibbonSeparator2)
        Me.RibbonGroup3.Items.Add(Me.ribOpenLogs)
        Me.RibbonGroup3.Items.Add(Me.RibbonSeparator6)
        Me.RibbonGroup3.Items.Add(Me.ribEmailLogs)
        Me.RibbonGroup3.Name = "RibbonGroup3"
        Me.RibbonGroup3.Text = "Logs"
        '
        'ribEventViewer
        '
        Me.ribEventViewer.Name = "ribEventViewer"
        Me.ribEventViewer.Text = "Event Viewer"
        '
        'RibbonSeparator2
        '
        Me.RibbonSeparator2.Name = "RibbonSeparator2"
        '
        'ribOpenLogs
        '
        Me.ribOpenLogs.Name = "ribOpenLogs"
        Me.ribOpenLogs.Text = "Open Logs"
        '
        'RibbonSeparator6
        '
        Me.RibbonSeparator6.Name = "RibbonSeparator6"
        '
        'ribEmailLogs
        '
        Me.ribEmailLogs.Name = "ribEmailLogs"
        Me.ribEmailLogs.Text = "Email Logs"
        '
        'RibbonGroup11
        '
        Me.RibbonGroup11.Items.Add(Me.ribLicense)
        Me.RibbonGroup11.Name = "RibbonGroup11"
        Me.RibbonGroup11.Text = "Licensing"
        '
        'ribLicense
        '
        Me.ribLicense.Name = "ribLicense"
        Me.ribLicense.Text = "License Agreement"
        '
        'RibbonGroup12
        '
        Me.RibbonGroup12.Items.Add(Me.ribYouTube2)
        Me.RibbonGroup12.Items.Add(Me.RibbonSeparator3)
        Me.RibbonGroup12.Items.Add(Me.ribContact)
        Me.RibbonGroup12.Name = "RibbonGroup12"
        Me.RibbonGroup12.Text = "Support"
        '
        'ribYouTube2
        '
        Me.ribYouTube2.Name = "ribYouTube2"
        Me.ribYouTube2.Text = "Video Tutorials "
        '
        'RibbonSeparator3
        '
        Me.RibbonSeparator3.Name = "RibbonSeparator3"
        '
        'ribContact
        '
        Me.ribContact.Name = "ribContact"
        Me.ribContact.Text = "Contact Support"
        '
        'RibbonTopToolBar1
        '
        Me.RibbonTopToolBar1.Name = "RibbonTopToolBar1"
        '
        'ribLogout
        '
        Me.ribLogout.Name = "ribLogout"
        Me.ribLogout.Text = "Log Out"
        '
        'ribLogin
        '
        Me.ribLogin.Name = "ribLogin"
        Me.ribLogin.Text = "Log In"
        '
        'RibbonSeparator7
        '
        Me.RibbonSeparator7.Name = "RibbonSeparator7"
        '
        'ribLicenseManager
        '
        Me.ribLicenseManager.Name = "ribLicenseManager"
        Me.ribLicenseManager.Text = "License Manager"
        '
        'fgAdvanced
        '
        Me.fgAdvanced.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.fgAdvanced.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.fgAdvanced.AutoClipboard = True
        Me.fgAdvanced.BackColor = System.Drawing.Color.White
        Me.fgAdvanced.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.None
        Me.fgAdvanced.ColumnInfo = "7,0,0,0,0,100,Columns:"
        Me.fgAdvanced.ContextMenuStrip = Me.cmsAdvanced
        Me.fgAdvanced.Dock = System.Windows.Forms.DockStyle.Fill
        Me.fgAdvanced.DrawMode = C1.Win.C1FlexGrid.DrawModeEnum.OwnerDraw
        Me.fgAdvanced.EditOptions = CType((C1.Win.C1FlexGrid.EditFlags.AutoSearch Or C1.Win.C1FlexGrid.EditFlags.CycleOnDoubleClick Or C1.Win.C1FlexGrid.EditFlags.MultiCheck Or C1.Win.C1FlexGrid.EditFlags.UseMouseWheel Or C1.Win.C1FlexGrid.EditFlags.DelayedCommit Or C1.Win.C1FlexGrid.EditFlags.UseNumericEditor), C1.Win.C1FlexGrid.EditFlags)
        Me.fgAdvanced.ExtendLastCol = True
        Me.fgAdvanced.ForeColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer))
        Me.fgAdvanced.Location = New System.Drawing.Point(0, 0)
        Me.fgAdvanced.Name = "fgAdvanced"
        Me.fgAdvanced.Rows.Count = 1
        Me.fgAdvanced.Rows.DefaultSize = 20
        Me.fgAdvanced.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.ListBox
        Me.fgAdvanced.ShowThemedHeaders = C1.Win.C1FlexGrid.ShowThemedHeadersEnum.Columns
        Me.fgAdvanced.Size = New System.Drawing.Size(863, 136)
        Me.fgAdvanced.StyleInfo = resources.GetString("fgAdvanced.StyleInfo")
        Me.fgAdvanced.TabIndex = 0
        Me.C1ThemeController1.SetTheme(Me.fgAdvanced, "(default)")
        Me.fgAdvanced.Tree.Indent = 20
        Me.fgAdvanced.Tree.LineColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer))
        Me.fgAdvanced.Tree.LineStyle = System.Drawing.Drawing2D.DashStyle.Dash
        '
        'cmsAdvanced
        '
        Me.cmsAdvanced.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.cmsAdvanced.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem1, Me.ToolStripSeparator4, Me.SetToLegacyToolStripMenuItem, Me.RevertLegacyToolStripMenuItem, Me.ToolStripSeparator1, Me.ToolStripMenuItem2, Me.ClearSortToolStripMenuItem})
        Me.cmsAdvanced.Name = "ContextMenuStrip2"
        Me.cmsAdvanced.Size = New System.Drawing.Size(257, 126)
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(256, 22)
        Me.ToolStripMenuItem1.Text = "Remove Version(s)"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(253, 6)
        '
        'SetToLegacyToolStripMenuItem
        '
        Me.SetToLegacyToolStripMenuItem.Name = "SetToLegacyToolStripMenuItem"
        Me.SetToLegacyToolStripMenuItem.Size = New System.Drawing.Size(256, 22)
        Me.SetToLegacyToolStripMenuItem.Text = "Convert Version(s) to Legacy"
        '
        'RevertLegacyToolStripMenuItem
        '
        Me.RevertLegacyToolStripMenuItem.Name = "RevertLegacyToolStripMenuItem"
        Me.RevertLegacyToolStripMenuItem.Size = New System.Drawing.Size(256, 22)
        Me.RevertLegacyToolStripMenuItem.Text = "Revert Legacy Version(s) to Default"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(253, 6)
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(256, 22)
        Me.ToolStripMenuItem2.Text = "Clear All Selected"
        '
        'ClearSortToolStripMenuItem
        '
        Me.ClearSortToolStripMenuItem.Name = "ClearSortToolStripMenuItem"
        Me.ClearSortToolStripMenuItem.Size = New System.Drawing.Size(256, 22)
        Me.ClearSortToolStripMenuItem.Text = "Clear Sort"
        Me.ClearSortToolStripMenuItem.Visible = False
        '
        'cmsStatus
        '
        Me.cmsStatus.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.cmsStatus.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RemoveToolStripMenuItem, Me.ToolStripSeparator3, Me.ClearAllToolStripMenuItem})
        Me.cmsStatus.Name = "ContextMenuStrip1"
        Me.cmsStatus.Size = New System.Drawing.Size(165, 54)
        '
        'RemoveToolStripMenuItem
        '
        Me.RemoveToolStripMenuItem.Name = "RemoveToolStripMenuItem"
        Me.RemoveToolStripMenuItem.Size = New System.Drawing.Size(164, 22)
        Me.RemoveToolStripMenuItem.Text = "Remove Selected"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(161, 6)
        '
        'ClearAllToolStripMenuItem
        '
        Me.ClearAllToolStripMenuItem.Name = "ClearAllToolStripMenuItem"
        Me.ClearAllToolStripMenuItem.Size = New System.Drawing.Size(164, 22)
        Me.ClearAllToolStripMenuItem.Text = "Clear Queue"
        '
        'C1ThemeController1
        '
        Me.C1ThemeController1.Theme = "Notify"
        '
        'C1SplitContainer2
        '
        Me.C1SplitContainer2.AutoSizeElement = C1.Framework.AutoSizeElement.Both
        Me.C1SplitContainer2.BackColor = System.Drawing.Color.White
        Me.C1SplitContainer2.CollapsingAreaColor = System.Drawing.Color.White
        Me.C1SplitContainer2.CollapsingCueColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer))
        Me.C1SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.C1SplitContainer2.FixedLineColor = System.Drawing.Color.FromArgb(CType(CType(174, Byte), Integer), CType(CType(155, Byte), Integer), CType(CType(218, Byte), Integer))
        Me.C1SplitContainer2.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.C1SplitContainer2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer))
        Me.C1SplitContainer2.HeaderForeColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer))
        Me.C1SplitContainer2.HeaderLineWidth = 1
        Me.C1SplitContainer2.Location = New System.Drawing.Point(0, 161)
        Me.C1SplitContainer2.Name = "C1SplitContainer2"
        Me.C1SplitContainer2.Panels.Add(Me.C1SplitterPanel1)
        Me.C1SplitContainer2.Panels.Add(Me.C1SplitterPanel3)
        Me.C1SplitContainer2.Panels.Add(Me.C1SplitterPanel4)
        Me.C1SplitContainer2.Size = New System.Drawing.Size(865, 555)
        Me.C1SplitContainer2.SplitterColor = System.Drawing.Color.FromArgb(CType(CType(174, Byte), Integer), CType(CType(155, Byte), Integer), CType(CType(218, Byte), Integer))
        Me.C1SplitContainer2.SplitterMovingColor = System.Drawing.Color.Black
        Me.C1SplitContainer2.TabIndex = 5
        Me.C1ThemeController1.SetTheme(Me.C1SplitContainer2, "(default)")
        Me.C1SplitContainer2.UseParentVisualStyle = False
        '
        'C1SplitterPanel1
        '
        Me.C1SplitterPanel1.Height = 32
        Me.C1SplitterPanel1.KeepRelativeSize = False
        Me.C1SplitterPanel1.Location = New System.Drawing.Point(0, 0)
        Me.C1SplitterPanel1.MinHeight = 32
        Me.C1SplitterPanel1.MinWidth = 32
        Me.C1SplitterPanel1.Name = "C1SplitterPanel1"
        Me.C1SplitterPanel1.Resizable = False
        Me.C1SplitterPanel1.Size = New System.Drawing.Size(865, 32)
        Me.C1SplitterPanel1.SizeRatio = 5.707R
        Me.C1SplitterPanel1.TabIndex = 2
        Me.C1SplitterPanel1.Width = 865
        '
        'C1SplitterPanel3
        '
        Me.C1SplitterPanel3.Controls.Add(Me.C1DockingTab1)
        Me.C1SplitterPanel3.Controls.Add(Me.Panel2)
        Me.C1SplitterPanel3.Height = 207
        Me.C1SplitterPanel3.Location = New System.Drawing.Point(0, 49)
        Me.C1SplitterPanel3.Name = "C1SplitterPanel3"
        Me.C1SplitterPanel3.Size = New System.Drawing.Size(865, 207)
        Me.C1SplitterPanel3.SizeRatio = 41.26R
        Me.C1SplitterPanel3.TabIndex = 0
        Me.C1SplitterPanel3.Width = 865
        '
        'C1DockingTab1
        '
        Me.C1DockingTab1.Alignment = System.Windows.Forms.TabAlignment.Bottom
        Me.C1DockingTab1.BackColor = System.Drawing.Color.White
        Me.C1DockingTab1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.C1DockingTab1.Controls.Add(Me.tabBasic)
        Me.C1DockingTab1.Controls.Add(Me.tabAdvanced)
        Me.C1DockingTab1.Controls.Add(Me.tabData)
        Me.C1DockingTab1.Controls.Add(Me.tabLegacy)
        Me.C1DockingTab1.Controls.Add(Me.tabRecentlyAdded)
        Me.C1DockingTab1.Controls.Add(Me.tabLogging)
        Me.C1DockingTab1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.C1DockingTab1.HotTrack = True
        Me.C1DockingTab1.Location = New System.Drawing.Point(0, 0)
        Me.C1DockingTab1.Name = "C1DockingTab1"
        Me.C1DockingTab1.Size = New System.Drawing.Size(865, 162)
        Me.C1DockingTab1.TabIndex = 1
        Me.C1DockingTab1.TabSizeMode = C1.Win.C1Command.TabSizeModeEnum.FillToEnd
        Me.C1DockingTab1.TabsShowFocusCues = False
        Me.C1DockingTab1.TabsSpacing = 2
        Me.C1DockingTab1.TabStyle = C1.Win.C1Command.TabStyleEnum.Office2003
        Me.C1DockingTab1.TabTextAlignment = System.Drawing.StringAlignment.Center
        Me.C1ThemeController1.SetTheme(Me.C1DockingTab1, "(default)")
        '
        'tabBasic
        '
        Me.tabBasic.CaptionText = "Basic"
        Me.tabBasic.Controls.Add(Me.tcBasic)
        Me.tabBasic.Location = New System.Drawing.Point(1, 1)
        Me.tabBasic.Name = "tabBasic"
        Me.tabBasic.Size = New System.Drawing.Size(863, 136)
        Me.tabBasic.TabIndex = 0
        Me.tabBasic.Text = "Enterprises"
        '
        'tcBasic
        '
        Me.tcBasic.AllowChecking = True
        Me.tcBasic.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.tcBasic.CellHeight = 70
        Me.tcBasic.CellWidth = 90
        Me.tcBasic.CheckBorderColor = System.Drawing.Color.FromArgb(CType(CType(115, Byte), Integer), CType(CType(81, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.tcBasic.DefaultTemplate.DefaultHorizontalSize = 2
        PanelElement1.Alignment = System.Drawing.ContentAlignment.MiddleLeft
        ImageElement1.Symbol = C1.Win.C1Tile.TileSymbol.ShapesTriangle
        ImageElement1.SymbolSize = C1.Win.C1Tile.SymbolSize.Wide
        TextElement1.AlignmentOfContents = System.Drawing.ContentAlignment.BottomLeft
        TextElement1.TextSelector = C1.Win.C1Tile.TextSelector.Text2
        PanelElement1.Children.Add(ImageElement1)
        PanelElement1.Children.Add(TextElement2)
        PanelElement1.Children.Add(TextElement1)
        PanelElement1.Margin = New System.Windows.Forms.Padding(10, 6, 10, 6)
        Me.tcBasic.DefaultTemplate.Elements.Add(PanelElement1)
        Me.tcBasic.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tcBasic.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.tcBasic.ForeColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer))
        Me.tcBasic.GroupFont = New System.Drawing.Font("Tahoma", 8.25!)
        Me.tcBasic.GroupForeColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer))
        Me.tcBasic.Groups.Add(Me.Group1)
        Me.tcBasic.HotBorderColor = System.Drawing.Color.FromArgb(CType(CType(174, Byte), Integer), CType(CType(155, Byte), Integer), CType(CType(218, Byte), Integer))
        Me.tcBasic.Location = New System.Drawing.Point(0, 0)
        Me.tcBasic.Name = "tcBasic"
        Me.tcBasic.Orientation = C1.Win.C1Tile.LayoutOrientation.Vertical
        Me.tcBasic.Padding = New System.Windows.Forms.Padding(0)
        Me.tcBasic.Size = New System.Drawing.Size(863, 136)
        Me.tcBasic.SurfacePadding = New System.Windows.Forms.Padding(15)
        Me.tcBasic.TabIndex = 0
        Me.tcBasic.Templates.Add(Me.Template1)
        Me.C1ThemeController1.SetTheme(Me.tcBasic, "(default)")
        Me.tcBasic.TileBackColor = System.Drawing.Color.White
        Me.tcBasic.TileBorderColor = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(170, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.tcBasic.TileForeColor = System.Drawing.Color.Black
        Me.tcBasic.UncheckTilesOnClick = False
        '
        'Group1
        '
        Me.Group1.Name = "Group1"
        '
        'Template1
        '
        Me.Template1.Description = "Template 1"
        ImageElement2.Alignment = System.Drawing.ContentAlignment.MiddleLeft
        ImageElement2.Margin = New System.Windows.Forms.Padding(10, 0, 0, 0)
        ImageElement2.SymbolSize = C1.Win.C1Tile.SymbolSize.Wide
        TextElement3.Alignment = System.Drawing.ContentAlignment.MiddleLeft
        TextElement3.Margin = New System.Windows.Forms.Padding(90, -30, 10, 0)
        TextElement3.SingleLine = True
        TextElement4.Alignment = System.Drawing.ContentAlignment.MiddleLeft
        TextElement4.Margin = New System.Windows.Forms.Padding(90, 0, 10, 0)
        TextElement4.TextSelector = C1.Win.C1Tile.TextSelector.Text2
        TextElement5.Alignment = System.Drawing.ContentAlignment.MiddleLeft
        TextElement5.Margin = New System.Windows.Forms.Padding(90, 30, 10, 0)
        TextElement5.TextSelector = C1.Win.C1Tile.TextSelector.Text3
        TextElement6.Alignment = System.Drawing.ContentAlignment.MiddleLeft
        TextElement6.Margin = New System.Windows.Forms.Padding(90, 90, 10, 0)
        TextElement6.TextSelector = C1.Win.C1Tile.TextSelector.Tag
        Me.Template1.Elements.Add(ImageElement2)
        Me.Template1.Elements.Add(TextElement3)
        Me.Template1.Elements.Add(TextElement4)
        Me.Template1.Elements.Add(TextElement5)
        Me.Template1.Elements.Add(TextElement6)
        Me.Template1.Name = "Template1"
        '
        'tabAdvanced
        '
        Me.tabAdvanced.CaptionText = "Advanced"
        Me.tabAdvanced.Controls.Add(Me.fgAdvanced)
        Me.tabAdvanced.Location = New System.Drawing.Point(1, 1)
        Me.tabAdvanced.Name = "tabAdvanced"
        Me.tabAdvanced.Size = New System.Drawing.Size(863, 136)
        Me.tabAdvanced.TabIndex = 1
        Me.tabAdvanced.Text = "Installed Catalogs"
        '
        'tabData
        '
        Me.tabData.Controls.Add(Me.fgData)
        Me.tabData.Location = New System.Drawing.Point(1, 1)
        Me.tabData.Name = "tabData"
        Me.tabData.Size = New System.Drawing.Size(863, 136)
        Me.tabData.TabIndex = 6
        Me.tabData.Text = "Data"
        '
        'fgData
        '
        Me.fgData.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.fgData.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.SingleColumn
        Me.fgData.AutoClipboard = True
        Me.fgData.BackColor = System.Drawing.Color.White
        Me.fgData.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.None
        Me.fgData.ColumnInfo = "7,0,0,0,0,100,Columns:"
        Me.fgData.ContextMenuStrip = Me.cmsData
        Me.fgData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.fgData.DrawMode = C1.Win.C1FlexGrid.DrawModeEnum.OwnerDraw
        Me.fgData.EditOptions = CType((C1.Win.C1FlexGrid.EditFlags.AutoSearch Or C1.Win.C1FlexGrid.EditFlags.CycleOnDoubleClick Or C1.Win.C1FlexGrid.EditFlags.MultiCheck Or C1.Win.C1FlexGrid.EditFlags.UseMouseWheel Or C1.Win.C1FlexGrid.EditFlags.DelayedCommit Or C1.Win.C1FlexGrid.EditFlags.UseNumericEditor), C1.Win.C1FlexGrid.EditFlags)
        Me.fgData.ExtendLastCol = True
        Me.fgData.ForeColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer))
        Me.fgData.Location = New System.Drawing.Point(0, 0)
        Me.fgData.Name = "fgData"
        Me.fgData.Rows.Count = 1
        Me.fgData.Rows.DefaultSize = 20
        Me.fgData.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.ListBox
        Me.fgData.ShowThemedHeaders = C1.Win.C1FlexGrid.ShowThemedHeadersEnum.Columns
        Me.fgData.Size = New System.Drawing.Size(863, 136)
        Me.fgData.StyleInfo = resources.GetString("fgData.StyleInfo")
        Me.fgData.TabIndex = 2
        Me.C1ThemeController1.SetTheme(Me.fgData, "(default)")
        Me.fgData.Tree.Indent = 20
        Me.fgData.Tree.LineColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer))
        Me.fgData.Tree.LineStyle = System.Drawing.Drawing2D.DashStyle.Dash
        '
        'cmsData
        '
        Me.cmsData.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.cmsData.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem3, Me.ToolStripSeparator2, Me.ToolStripMenuItem4})
        Me.cmsData.Name = "ContextMenuStrip2"
        Me.cmsData.Size = New System.Drawing.Size(166, 54)
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(165, 22)
        Me.ToolStripMenuItem3.Text = "Repair Data"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(162, 6)
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(165, 22)
        Me.ToolStripMenuItem4.Text = "Clear All Selected"
        '
        'tabLegacy
        '
        Me.tabLegacy.Controls.Add(Me.fgLegacy)
        Me.tabLegacy.Location = New System.Drawing.Point(1, 1)
        Me.tabLegacy.Name = "tabLegacy"
        Me.tabLegacy.Size = New System.Drawing.Size(863, 136)
        Me.tabLegacy.TabIndex = 3
        Me.tabLegacy.Text = "Legacy Catalogs"
        '
        'fgLegacy
        '
        Me.fgLegacy.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.fgLegacy.AllowFiltering = True
        Me.fgLegacy.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.fgLegacy.AutoClipboard = True
        Me.fgLegacy.BackColor = System.Drawing.Color.White
        Me.fgLegacy.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.None
        Me.fgLegacy.ColumnInfo = "7,0,0,0,0,100,Columns:"
        Me.fgLegacy.Dock = System.Windows.Forms.DockStyle.Fill
        Me.fgLegacy.DrawMode = C1.Win.C1FlexGrid.DrawModeEnum.OwnerDraw
        Me.fgLegacy.EditOptions = CType((C1.Win.C1FlexGrid.EditFlags.AutoSearch Or C1.Win.C1FlexGrid.EditFlags.CycleOnDoubleClick Or C1.Win.C1FlexGrid.EditFlags.MultiCheck Or C1.Win.C1FlexGrid.EditFlags.UseMouseWheel Or C1.Win.C1FlexGrid.EditFlags.DelayedCommit Or C1.Win.C1FlexGrid.EditFlags.UseNumericEditor), C1.Win.C1FlexGrid.EditFlags)
        Me.fgLegacy.ExtendLastCol = True
        Me.fgLegacy.ForeColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer))
        Me.fgLegacy.Location = New System.Drawing.Point(0, 0)
        Me.fgLegacy.Name = "fgLegacy"
        Me.fgLegacy.Rows.Count = 1
        Me.fgLegacy.Rows.DefaultSize = 20
        Me.fgLegacy.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.ListBox
        Me.fgLegacy.ShowThemedHeaders = C1.Win.C1FlexGrid.ShowThemedHeadersEnum.Columns
        Me.fgLegacy.Size = New System.Drawing.Size(863, 136)
        Me.fgLegacy.StyleInfo = resources.GetString("fgLegacy.StyleInfo")
        Me.fgLegacy.TabIndex = 2
        Me.C1ThemeController1.SetTheme(Me.fgLegacy, "(default)")
        Me.fgLegacy.Tree.Indent = 20
        Me.fgLegacy.Tree.LineColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer))
        Me.fgLegacy.Tree.LineStyle = System.Drawing.Drawing2D.DashStyle.Dash
        '
        'tabRecentlyAdded
        '
        Me.tabRecentlyAdded.Controls.Add(Me.fgRecentlyAdded)
        Me.tabRecentlyAdded.Location = New System.Drawing.Point(1, 1)
        Me.tabRecentlyAdded.Name = "tabRecentlyAdded"
        Me.tabRecentlyAdded.Size = New System.Drawing.Size(863, 136)
        Me.tabRecentlyAdded.TabIndex = 5
        Me.tabRecentlyAdded.Text = "Recently Added"
        '
        'fgRecentlyAdded
        '
        Me.fgRecentlyAdded.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.fgRecentlyAdded.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.SingleColumn
        Me.fgRecentlyAdded.AutoClipboard = True
        Me.fgRecentlyAdded.BackColor = System.Drawing.Color.White
        Me.fgRecentlyAdded.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.None
        Me.fgRecentlyAdded.ColumnInfo = "7,0,0,0,0,100,Columns:"
        Me.fgRecentlyAdded.Dock = System.Windows.Forms.DockStyle.Fill
        Me.fgRecentlyAdded.DrawMode = C1.Win.C1FlexGrid.DrawModeEnum.OwnerDraw
        Me.fgRecentlyAdded.EditOptions = CType((C1.Win.C1FlexGrid.EditFlags.AutoSearch Or C1.Win.C1FlexGrid.EditFlags.CycleOnDoubleClick Or C1.Win.C1FlexGrid.EditFlags.MultiCheck Or C1.Win.C1FlexGrid.EditFlags.UseMouseWheel Or C1.Win.C1FlexGrid.EditFlags.DelayedCommit Or C1.Win.C1FlexGrid.EditFlags.UseNumericEditor), C1.Win.C1FlexGrid.EditFlags)
        Me.fgRecentlyAdded.ExtendLastCol = True
        Me.fgRecentlyAdded.ForeColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer))
        Me.fgRecentlyAdded.Location = New System.Drawing.Point(0, 0)
        Me.fgRecentlyAdded.Name = "fgRecentlyAdded"
        Me.fgRecentlyAdded.Rows.Count = 1
        Me.fgRecentlyAdded.Rows.DefaultSize = 20
        Me.fgRecentlyAdded.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.ListBox
        Me.fgRecentlyAdded.ShowThemedHeaders = C1.Win.C1FlexGrid.ShowThemedHeadersEnum.Columns
        Me.fgRecentlyAdded.Size = New System.Drawing.Size(863, 136)
        Me.fgRecentlyAdded.StyleInfo = resources.GetString("fgRecentlyAdded.StyleInfo")
        Me.fgRecentlyAdded.TabIndex = 1
        Me.C1ThemeController1.SetTheme(Me.fgRecentlyAdded, "(default)")
        Me.fgRecentlyAdded.Tree.Indent = 20
        Me.fgRecentlyAdded.Tree.LineColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer))
        Me.fgRecentlyAdded.Tree.LineStyle = System.Drawing.Drawing2D.DashStyle.Dash
        '
        'tabLogging
        '
        Me.tabLogging.Controls.Add(Me.txtLogs)
        Me.tabLogging.Location = New System.Drawing.Point(1, 1)
        Me.tabLogging.Name = "tabLogging"
        Me.tabLogging.Size = New System.Drawing.Size(863, 136)
        Me.tabLogging.TabIndex = 4
        Me.tabLogging.Text = "Logging"
        '
        'txtLogs
        '
        Me.txtLogs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtLogs.ForeColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer))
        Me.txtLogs.Location = New System.Drawing.Point(0, 0)
        Me.txtLogs.Multiline = True
        Me.txtLogs.Name = "txtLogs"
        Me.txtLogs.ReadOnly = True
        Me.txtLogs.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtLogs.Size = New System.Drawing.Size(863, 136)
        Me.txtLogs.TabIndex = 0
        Me.C1ThemeController1.SetTheme(Me.txtLogs, "(default)")
        Me.txtLogs.WordWrap = False
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.White
        Me.Panel2.Controls.Add(Me.btnRepairData)
        Me.Panel2.Controls.Add(Me.btnRemove)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Panel2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer))
        Me.Panel2.Location = New System.Drawing.Point(0, 162)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Padding = New System.Windows.Forms.Padding(10, 5, 10, 10)
        Me.Panel2.Size = New System.Drawing.Size(865, 45)
        Me.Panel2.TabIndex = 5
        Me.C1ThemeController1.SetTheme(Me.Panel2, "(default)")
        Me.Panel2.Visible = False
        '
        'btnRepairData
        '
        Me.btnRepairData.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRepairData.BackColor = System.Drawing.Color.FromArgb(CType(CType(115, Byte), Integer), CType(CType(81, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.btnRepairData.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(115, Byte), Integer), CType(CType(81, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.btnRepairData.FlatAppearance.CheckedBackColor = System.Drawing.Color.FromArgb(CType(CType(115, Byte), Integer), CType(CType(81, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.btnRepairData.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(142, Byte), Integer))
        Me.btnRepairData.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(106, Byte), Integer), CType(CType(68, Byte), Integer), CType(CType(184, Byte), Integer))
        Me.btnRepairData.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnRepairData.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.btnRepairData.Image = My.Resources.Resources.ribRefresh16W
        Me.btnRepairData.Location = New System.Drawing.Point(702, 8)
        Me.btnRepairData.Name = "btnRepairData"
        Me.btnRepairData.Size = New System.Drawing.Size(150, 26)
        Me.btnRepairData.TabIndex = 5
        Me.btnRepairData.Text = "Repair Data"
        Me.btnRepairData.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnRepairData.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.C1ThemeController1.SetTheme(Me.btnRepairData, "(default)")
        Me.btnRepairData.UseVisualStyleBackColor = False
        Me.btnRepairData.Visible = False
        '
        'btnRemove
        '
        Me.btnRemove.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRemove.BackColor = System.Drawing.Color.FromArgb(CType(CType(115, Byte), Integer), CType(CType(81, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.btnRemove.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(115, Byte), Integer), CType(CType(81, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.btnRemove.FlatAppearance.CheckedBackColor = System.Drawing.Color.FromArgb(CType(CType(115, Byte), Integer), CType(CType(81, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.btnRemove.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(142, Byte), Integer))
        Me.btnRemove.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(106, Byte), Integer), CType(CType(68, Byte), Integer), CType(CType(184, Byte), Integer))
        Me.btnRemove.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnRemove.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.btnRemove.Image = My.Resources.Resources.delete_16
        Me.btnRemove.Location = New System.Drawing.Point(703, 8)
        Me.btnRemove.Name = "btnRemove"
        Me.btnRemove.Size = New System.Drawing.Size(150, 26)
        Me.btnRemove.TabIndex = 4
        Me.btnRemove.Text = "Remove Now"
        Me.btnRemove.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnRemove.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.C1ThemeController1.SetTheme(Me.btnRemove, "(default)")
        Me.btnRemove.UseVisualStyleBackColor = False
        '
        'C1SplitterPanel4
        '
        Me.C1SplitterPanel4.Controls.Add(Me.fgStatus)
        Me.C1SplitterPanel4.Controls.Add(Me.Panel1)
        Me.C1SplitterPanel4.Height = 295
        Me.C1SplitterPanel4.Location = New System.Drawing.Point(0, 281)
        Me.C1SplitterPanel4.MinHeight = 125
        Me.C1SplitterPanel4.Name = "C1SplitterPanel4"
        Me.C1SplitterPanel4.Size = New System.Drawing.Size(865, 274)
        Me.C1SplitterPanel4.SizeRatio = 49.587R
        Me.C1SplitterPanel4.TabIndex = 1
        Me.C1SplitterPanel4.Text = "Update Queue"
        Me.C1SplitterPanel4.Width = 865
        '
        'fgStatus
        '
        Me.fgStatus.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.fgStatus.AllowEditing = False
        Me.fgStatus.AllowFiltering = True
        Me.fgStatus.AutoClipboard = True
        Me.fgStatus.BackColor = System.Drawing.Color.White
        Me.fgStatus.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.fgStatus.ColumnInfo = "7,0,0,0,0,100,Columns:"
        Me.fgStatus.ContextMenuStrip = Me.cmsStatus
        Me.fgStatus.Dock = System.Windows.Forms.DockStyle.Fill
        Me.fgStatus.DrawMode = C1.Win.C1FlexGrid.DrawModeEnum.OwnerDraw
        Me.fgStatus.ExtendLastCol = True
        Me.fgStatus.ForeColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer))
        Me.fgStatus.Location = New System.Drawing.Point(0, 0)
        Me.fgStatus.Name = "fgStatus"
        Me.fgStatus.Rows.Count = 1
        Me.fgStatus.Rows.DefaultSize = 20
        Me.fgStatus.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.ListBox
        Me.fgStatus.ShowThemedHeaders = C1.Win.C1FlexGrid.ShowThemedHeadersEnum.Columns
        Me.fgStatus.Size = New System.Drawing.Size(865, 229)
        Me.fgStatus.StyleInfo = resources.GetString("fgStatus.StyleInfo")
        Me.fgStatus.TabIndex = 0
        Me.C1ThemeController1.SetTheme(Me.fgStatus, "(default)")
        Me.fgStatus.Tree.Indent = 20
        Me.fgStatus.Tree.LineColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer))
        Me.fgStatus.Tree.LineStyle = System.Drawing.Drawing2D.DashStyle.Dash
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.picNotes)
        Me.Panel1.Controls.Add(Me.SmoothProgressBar1)
        Me.Panel1.Controls.Add(Me.lblDownloadSize)
        Me.Panel1.Controls.Add(Me.lblStatus)
        Me.Panel1.Controls.Add(Me.btnStart2)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer))
        Me.Panel1.Location = New System.Drawing.Point(0, 229)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Padding = New System.Windows.Forms.Padding(10, 5, 10, 10)
        Me.Panel1.Size = New System.Drawing.Size(865, 45)
        Me.Panel1.TabIndex = 4
        Me.C1ThemeController1.SetTheme(Me.Panel1, "(default)")
        Me.Panel1.Visible = False
        '
        'picNotes
        '
        Me.picNotes.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picNotes.BackColor = System.Drawing.Color.Transparent
        Me.picNotes.Image = My.Resources.Resources.ribLicense32B
        Me.picNotes.Location = New System.Drawing.Point(671, 8)
        Me.picNotes.Name = "picNotes"
        Me.picNotes.Size = New System.Drawing.Size(26, 26)
        Me.picNotes.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picNotes.TabIndex = 11
        Me.picNotes.TabStop = False
        Me.ToolTip1.SetToolTip(Me.picNotes, "Manufacturer Notes")
        '
        'SmoothProgressBar1
        '
        Me.SmoothProgressBar1.BackColor = System.Drawing.Color.White
        Me.SmoothProgressBar1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SmoothProgressBar1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer))
        Me.SmoothProgressBar1.Location = New System.Drawing.Point(13, 8)
        Me.SmoothProgressBar1.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.SmoothProgressBar1.Maximum = 100
        Me.SmoothProgressBar1.Minimum = 0
        Me.SmoothProgressBar1.Name = "SmoothProgressBar1"
        Me.SmoothProgressBar1.ProgressBarColor = System.Drawing.Color.FromArgb(CType(CType(27, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(68, Byte), Integer))
        Me.SmoothProgressBar1.Size = New System.Drawing.Size(99, 26)
        Me.SmoothProgressBar1.TabIndex = 8
        Me.C1ThemeController1.SetTheme(Me.SmoothProgressBar1, "(default)")
        Me.SmoothProgressBar1.Value = 0
        '
        'lblDownloadSize
        '
        Me.lblDownloadSize.AutoSize = True
        Me.lblDownloadSize.BackColor = System.Drawing.Color.White
        Me.lblDownloadSize.ForeColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer))
        Me.lblDownloadSize.Location = New System.Drawing.Point(118, 21)
        Me.lblDownloadSize.Name = "lblDownloadSize"
        Me.lblDownloadSize.Size = New System.Drawing.Size(57, 13)
        Me.lblDownloadSize.TabIndex = 7
        Me.lblDownloadSize.Text = "Total Size:"
        Me.C1ThemeController1.SetTheme(Me.lblDownloadSize, "(default)")
        '
        'lblStatus
        '
        Me.lblStatus.AutoSize = True
        Me.lblStatus.BackColor = System.Drawing.Color.White
        Me.lblStatus.ForeColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer))
        Me.lblStatus.Location = New System.Drawing.Point(118, 8)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(42, 13)
        Me.lblStatus.TabIndex = 6
        Me.lblStatus.Text = "Status:"
        Me.C1ThemeController1.SetTheme(Me.lblStatus, "(default)")
        '
        'btnStart2
        '
        Me.btnStart2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnStart2.BackColor = System.Drawing.Color.FromArgb(CType(CType(115, Byte), Integer), CType(CType(81, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.btnStart2.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.btnStart2.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(115, Byte), Integer), CType(CType(81, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.btnStart2.FlatAppearance.CheckedBackColor = System.Drawing.Color.FromArgb(CType(CType(115, Byte), Integer), CType(CType(81, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.btnStart2.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(142, Byte), Integer))
        Me.btnStart2.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(106, Byte), Integer), CType(CType(68, Byte), Integer), CType(CType(184, Byte), Integer))
        Me.btnStart2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnStart2.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.btnStart2.Image = My.Resources.Resources.download_16
        Me.btnStart2.Location = New System.Drawing.Point(703, 8)
        Me.btnStart2.Name = "btnStart2"
        Me.btnStart2.Size = New System.Drawing.Size(150, 26)
        Me.btnStart2.TabIndex = 4
        Me.btnStart2.Text = " Update Now"
        Me.btnStart2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnStart2.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.C1ThemeController1.SetTheme(Me.btnStart2, "(default)")
        Me.btnStart2.UseVisualStyleBackColor = False
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.BackColor = System.Drawing.Color.White
        Me.ContextMenuStrip1.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem5})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(114, 26)
        Me.C1ThemeController1.SetTheme(Me.ContextMenuStrip1, "(default)")
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(113, 22)
        Me.ToolStripMenuItem5.Text = "Refresh"
        '
        'ctxLog
        '
        Me.ctxLog.BackColor = System.Drawing.Color.White
        Me.ctxLog.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.ctxLog.Name = "ctxLog"
        Me.ctxLog.Size = New System.Drawing.Size(61, 4)
        Me.C1ThemeController1.SetTheme(Me.ctxLog, "(default)")
        '
        'timerLog
        '
        Me.timerLog.Interval = 5000
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(865, 716)
        Me.Controls.Add(Me.C1SplitContainer2)
        Me.Controls.Add(Me.c1Ribbon1)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Notify"
        Me.C1ThemeController1.SetTheme(Me, "(default)")
        CType(Me.c1Ribbon1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fgAdvanced, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmsAdvanced.ResumeLayout(False)
        Me.cmsStatus.ResumeLayout(False)
        CType(Me.C1ThemeController1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.C1SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.C1SplitContainer2.ResumeLayout(False)
        Me.C1SplitterPanel3.ResumeLayout(False)
        CType(Me.C1DockingTab1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.C1DockingTab1.ResumeLayout(False)
        Me.tabBasic.ResumeLayout(False)
        Me.tabAdvanced.ResumeLayout(False)
        Me.tabData.ResumeLayout(False)
        CType(Me.fgData, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmsData.ResumeLayout(False)
        Me.tabLegacy.ResumeLayout(False)
        CType(Me.fgLegacy, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabRecentlyAdded.ResumeLayout(False)
        CType(Me.fgRecentlyAdded, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabLogging.ResumeLayout(False)
        Me.tabLogging.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.C1SplitterPanel4.ResumeLayout(False)
        CType(Me.fgStatus, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.picNotes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
End Namespace
