Namespace MyDownloader.App
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.lblProgress = New System.Windows.Forms.Label()
        Me.NotifyIcon1 = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.cmsStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmsOpen = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsRefresh = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmsLogout = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.MFGGrid = New System.Windows.Forms.DataGridView()
        Me.cmsStrip2 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmsSelectAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsClearAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmsSelectAllCats = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsSelectAllSyms = New System.Windows.Forms.ToolStripMenuItem()
        Me.SelectAllUpdateRequiredToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsSelectAllNotInstalled = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmsRemoveMfgs = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuStrip = New System.Windows.Forms.MenuStrip()
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuLogout = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEdit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSelectAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuClearAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuSelectAllCats = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSelectAllSyms = New System.Windows.Forms.ToolStripMenuItem()
        Me.SelectAllUpdateRequiredToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSelectAllNotInstalled = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuRemoveMfg = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuView = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRefresh = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuShowCats = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuShowSyms = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuShowCurrent = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuShowNotInstalled = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuShowLegacy = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTools = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDLManager = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuDataTools = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSortCats = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSortSyms = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExportCatalogListToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExportSymbolsCatalogListToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuExportGrid = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConvertToLegacyCatalogToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.BasicSettingsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AdvancedSettingsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OptionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ClientServerSettingsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DownloadLogToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TechToolsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuGuide = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRSS = New System.Windows.Forms.ToolStripMenuItem()
        Me.SendErrorLogToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuAbout = New System.Windows.Forms.ToolStripMenuItem()
        Me.bgwrkDataInstall = New System.ComponentModel.BackgroundWorker()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.DataTab = New System.Windows.Forms.TabPage()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.SWTab = New System.Windows.Forms.TabPage()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.SWGrid = New System.Windows.Forms.DataGridView()
        Me.btnUpdate = New System.Windows.Forms.Button()
        Me.btnPause = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.bgwrkClientCopy = New System.ComponentModel.BackgroundWorker()
        Me.bgwrkLoadData = New System.ComponentModel.BackgroundWorker()
        Me.bgwrkSWInstall = New System.ComponentModel.BackgroundWorker()
        Me.bgwrkDatesINI = New System.ComponentModel.BackgroundWorker()
        Me.cmsStrip1.SuspendLayout()
        CType(Me.MFGGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmsStrip2.SuspendLayout()
        Me.mnuStrip.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.DataTab.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SWTab.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SWGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblProgress
        '
        Me.lblProgress.AutoSize = True
        Me.lblProgress.BackColor = System.Drawing.Color.Transparent
        Me.lblProgress.ForeColor = System.Drawing.Color.Black
        Me.lblProgress.Location = New System.Drawing.Point(14, 13)
        Me.lblProgress.Name = "lblProgress"
        Me.lblProgress.Size = New System.Drawing.Size(53, 13)
        Me.lblProgress.TabIndex = 6
        Me.lblProgress.Text = "Done: 0%"
        Me.lblProgress.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblProgress.Visible = False
        '
        'NotifyIcon1
        '
        Me.NotifyIcon1.ContextMenuStrip = Me.cmsStrip1
        Me.NotifyIcon1.Icon = CType(resources.GetObject("NotifyIcon1.Icon"), System.Drawing.Icon)
        Me.NotifyIcon1.Text = "ProjectNotify"
        Me.NotifyIcon1.Visible = True
        '
        'cmsStrip1
        '
        Me.cmsStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmsOpen, Me.cmsRefresh, Me.ToolStripSeparator2, Me.cmsLogout, Me.cmsExit})
        Me.cmsStrip1.Name = "ContextMenuStrip1"
        Me.cmsStrip1.Size = New System.Drawing.Size(114, 98)
        '
        'cmsOpen
        '
        Me.cmsOpen.Name = "cmsOpen"
        Me.cmsOpen.Size = New System.Drawing.Size(113, 22)
        Me.cmsOpen.Text = "Open"
        '
        'cmsRefresh
        '
        Me.cmsRefresh.Name = "cmsRefresh"
        Me.cmsRefresh.Size = New System.Drawing.Size(113, 22)
        Me.cmsRefresh.Text = "Refresh"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(110, 6)
        '
        'cmsLogout
        '
        Me.cmsLogout.Name = "cmsLogout"
        Me.cmsLogout.Size = New System.Drawing.Size(113, 22)
        Me.cmsLogout.Text = "Logout"
        Me.cmsLogout.Visible = False
        '
        'cmsExit
        '
        Me.cmsExit.Name = "cmsExit"
        Me.cmsExit.Size = New System.Drawing.Size(113, 22)
        Me.cmsExit.Text = "Exit"
        '
        'MFGGrid
        '
        Me.MFGGrid.AllowUserToAddRows = False
        Me.MFGGrid.AllowUserToDeleteRows = False
        Me.MFGGrid.AllowUserToResizeRows = False
        DataGridViewCellStyle4.BackColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.ControlText
        Me.MFGGrid.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle4
        Me.MFGGrid.BackgroundColor = System.Drawing.Color.White
        Me.MFGGrid.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.MFGGrid.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.MFGGrid.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle5
        Me.MFGGrid.ColumnHeadersHeight = 25
        Me.MFGGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.MFGGrid.ContextMenuStrip = Me.cmsStrip2
        Me.MFGGrid.Cursor = System.Windows.Forms.Cursors.WaitCursor
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.MFGGrid.DefaultCellStyle = DataGridViewCellStyle6
        Me.MFGGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MFGGrid.GridColor = System.Drawing.SystemColors.Control
        Me.MFGGrid.Location = New System.Drawing.Point(3, 3)
        Me.MFGGrid.MultiSelect = False
        Me.MFGGrid.Name = "MFGGrid"
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.MFGGrid.RowHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.MFGGrid.RowHeadersVisible = False
        Me.MFGGrid.RowTemplate.DefaultCellStyle.Padding = New System.Windows.Forms.Padding(4, 0, 0, 0)
        Me.MFGGrid.ShowEditingIcon = False
        Me.MFGGrid.Size = New System.Drawing.Size(795, 438)
        Me.MFGGrid.TabIndex = 0
        '
        'cmsStrip2
        '
        Me.cmsStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmsSelectAll, Me.cmsClearAll, Me.ToolStripSeparator4, Me.cmsSelectAllCats, Me.cmsSelectAllSyms, Me.SelectAllUpdateRequiredToolStripMenuItem1, Me.cmsSelectAllNotInstalled, Me.ToolStripSeparator11, Me.cmsRemoveMfgs})
        Me.cmsStrip2.Name = "ContextMenuStrip2"
        Me.cmsStrip2.Size = New System.Drawing.Size(253, 170)
        '
        'cmsSelectAll
        '
        Me.cmsSelectAll.Name = "cmsSelectAll"
        Me.cmsSelectAll.Size = New System.Drawing.Size(252, 22)
        Me.cmsSelectAll.Text = "Select All"
        '
        'cmsClearAll
        '
        Me.cmsClearAll.Name = "cmsClearAll"
        Me.cmsClearAll.Size = New System.Drawing.Size(252, 22)
        Me.cmsClearAll.Text = "Clear All"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(249, 6)
        '
        'cmsSelectAllCats
        '
        Me.cmsSelectAllCats.Name = "cmsSelectAllCats"
        Me.cmsSelectAllCats.Size = New System.Drawing.Size(252, 22)
        Me.cmsSelectAllCats.Text = "Select All Catalogs"
        '
        'cmsSelectAllSyms
        '
        Me.cmsSelectAllSyms.Name = "cmsSelectAllSyms"
        Me.cmsSelectAllSyms.Size = New System.Drawing.Size(252, 22)
        Me.cmsSelectAllSyms.Text = "Select All Symbols"
        '
        'SelectAllUpdateRequiredToolStripMenuItem1
        '
        Me.SelectAllUpdateRequiredToolStripMenuItem1.Name = "SelectAllUpdateRequiredToolStripMenuItem1"
        Me.SelectAllUpdateRequiredToolStripMenuItem1.Size = New System.Drawing.Size(252, 22)
        Me.SelectAllUpdateRequiredToolStripMenuItem1.Text = "Select All Update Required"
        '
        'cmsSelectAllNotInstalled
        '
        Me.cmsSelectAllNotInstalled.Name = "cmsSelectAllNotInstalled"
        Me.cmsSelectAllNotInstalled.Size = New System.Drawing.Size(252, 22)
        Me.cmsSelectAllNotInstalled.Text = "Select All Not Installed"
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(249, 6)
        '
        'cmsRemoveMfgs
        '
        Me.cmsRemoveMfgs.Name = "cmsRemoveMfgs"
        Me.cmsRemoveMfgs.Size = New System.Drawing.Size(252, 22)
        Me.cmsRemoveMfgs.Text = "Remove Selected Manufacturer(s)"
        '
        'mnuStrip
        '
        Me.mnuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.mnuEdit, Me.mnuView, Me.mnuTools, Me.mnuHelp})
        Me.mnuStrip.Location = New System.Drawing.Point(0, 0)
        Me.mnuStrip.Name = "mnuStrip"
        Me.mnuStrip.Size = New System.Drawing.Size(829, 24)
        Me.mnuStrip.TabIndex = 9
        Me.mnuStrip.Text = "MenuStrip1"
        '
        'mnuFile
        '
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuLogout, Me.ToolStripSeparator8, Me.mnuExit})
        Me.mnuFile.Name = "mnuFile"
        Me.mnuFile.Size = New System.Drawing.Size(37, 20)
        Me.mnuFile.Text = "File"
        '
        'mnuLogout
        '
        Me.mnuLogout.Name = "mnuLogout"
        Me.mnuLogout.Size = New System.Drawing.Size(112, 22)
        Me.mnuLogout.Text = "Logout"
        Me.mnuLogout.Visible = False
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(109, 6)
        Me.ToolStripSeparator8.Visible = False
        '
        'mnuExit
        '
        Me.mnuExit.Name = "mnuExit"
        Me.mnuExit.Size = New System.Drawing.Size(112, 22)
        Me.mnuExit.Text = "Exit"
        '
        'mnuEdit
        '
        Me.mnuEdit.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuSelectAll, Me.mnuClearAll, Me.ToolStripSeparator3, Me.mnuSelectAllCats, Me.mnuSelectAllSyms, Me.SelectAllUpdateRequiredToolStripMenuItem, Me.mnuSelectAllNotInstalled, Me.ToolStripSeparator6, Me.mnuRemoveMfg})
        Me.mnuEdit.Name = "mnuEdit"
        Me.mnuEdit.Size = New System.Drawing.Size(39, 20)
        Me.mnuEdit.Text = "Edit"
        '
        'mnuSelectAll
        '
        Me.mnuSelectAll.Name = "mnuSelectAll"
        Me.mnuSelectAll.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.A), System.Windows.Forms.Keys)
        Me.mnuSelectAll.Size = New System.Drawing.Size(252, 22)
        Me.mnuSelectAll.Text = "Select All"
        '
        'mnuClearAll
        '
        Me.mnuClearAll.Name = "mnuClearAll"
        Me.mnuClearAll.Size = New System.Drawing.Size(252, 22)
        Me.mnuClearAll.Text = "Clear All"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(249, 6)
        '
        'mnuSelectAllCats
        '
        Me.mnuSelectAllCats.Name = "mnuSelectAllCats"
        Me.mnuSelectAllCats.Size = New System.Drawing.Size(252, 22)
        Me.mnuSelectAllCats.Text = "Select All Catalogs"
        '
        'mnuSelectAllSyms
        '
        Me.mnuSelectAllSyms.Name = "mnuSelectAllSyms"
        Me.mnuSelectAllSyms.Size = New System.Drawing.Size(252, 22)
        Me.mnuSelectAllSyms.Text = "Select All Symbols"
        '
        'SelectAllUpdateRequiredToolStripMenuItem
        '
        Me.SelectAllUpdateRequiredToolStripMenuItem.Name = "SelectAllUpdateRequiredToolStripMenuItem"
        Me.SelectAllUpdateRequiredToolStripMenuItem.Size = New System.Drawing.Size(252, 22)
        Me.SelectAllUpdateRequiredToolStripMenuItem.Text = "Select All Update Required"
        '
        'mnuSelectAllNotInstalled
        '
        Me.mnuSelectAllNotInstalled.Name = "mnuSelectAllNotInstalled"
        Me.mnuSelectAllNotInstalled.Size = New System.Drawing.Size(252, 22)
        Me.mnuSelectAllNotInstalled.Text = "Select All Not Installed"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(249, 6)
        '
        'mnuRemoveMfg
        '
        Me.mnuRemoveMfg.Name = "mnuRemoveMfg"
        Me.mnuRemoveMfg.Size = New System.Drawing.Size(252, 22)
        Me.mnuRemoveMfg.Text = "Remove Selected Manufacturer(s)"
        '
        'mnuView
        '
        Me.mnuView.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuRefresh, Me.ToolStripSeparator5, Me.mnuShowCats, Me.mnuShowSyms, Me.mnuShowCurrent, Me.mnuShowNotInstalled, Me.mnuShowLegacy})
        Me.mnuView.Name = "mnuView"
        Me.mnuView.Size = New System.Drawing.Size(44, 20)
        Me.mnuView.Text = "View"
        '
        'mnuRefresh
        '
        Me.mnuRefresh.Name = "mnuRefresh"
        Me.mnuRefresh.ShortcutKeys = System.Windows.Forms.Keys.F5
        Me.mnuRefresh.Size = New System.Drawing.Size(203, 22)
        Me.mnuRefresh.Text = "Refresh"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(200, 6)
        '
        'mnuShowCats
        '
        Me.mnuShowCats.Checked = True
        Me.mnuShowCats.CheckOnClick = True
        Me.mnuShowCats.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mnuShowCats.Name = "mnuShowCats"
        Me.mnuShowCats.Size = New System.Drawing.Size(203, 22)
        Me.mnuShowCats.Text = "Show Catalogs"
        '
        'mnuShowSyms
        '
        Me.mnuShowSyms.Checked = True
        Me.mnuShowSyms.CheckOnClick = True
        Me.mnuShowSyms.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mnuShowSyms.Name = "mnuShowSyms"
        Me.mnuShowSyms.Size = New System.Drawing.Size(203, 22)
        Me.mnuShowSyms.Text = "Show Symbols"
        '
        'mnuShowCurrent
        '
        Me.mnuShowCurrent.Checked = True
        Me.mnuShowCurrent.CheckOnClick = True
        Me.mnuShowCurrent.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mnuShowCurrent.Name = "mnuShowCurrent"
        Me.mnuShowCurrent.Size = New System.Drawing.Size(203, 22)
        Me.mnuShowCurrent.Text = "Show Currently Updated"
        '
        'mnuShowNotInstalled
        '
        Me.mnuShowNotInstalled.Checked = True
        Me.mnuShowNotInstalled.CheckOnClick = True
        Me.mnuShowNotInstalled.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mnuShowNotInstalled.Name = "mnuShowNotInstalled"
        Me.mnuShowNotInstalled.Size = New System.Drawing.Size(203, 22)
        Me.mnuShowNotInstalled.Text = "Show Not Installed"
        '
        'mnuShowLegacy
        '
        Me.mnuShowLegacy.Checked = True
        Me.mnuShowLegacy.CheckOnClick = True
        Me.mnuShowLegacy.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mnuShowLegacy.Name = "mnuShowLegacy"
        Me.mnuShowLegacy.Size = New System.Drawing.Size(203, 22)
        Me.mnuShowLegacy.Text = "Show Legacy"
        '
        'mnuTools
        '
        Me.mnuTools.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuDLManager, Me.ToolStripSeparator7, Me.mnuDataTools, Me.ToolStripSeparator10, Me.BasicSettingsToolStripMenuItem, Me.AdvancedSettingsToolStripMenuItem})
        Me.mnuTools.Name = "mnuTools"
        Me.mnuTools.Size = New System.Drawing.Size(47, 20)
        Me.mnuTools.Text = "Tools"
        '
        'mnuDLManager
        '
        Me.mnuDLManager.Name = "mnuDLManager"
        Me.mnuDLManager.Size = New System.Drawing.Size(180, 22)
        Me.mnuDLManager.Text = "Download Manager"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(177, 6)
        '
        'mnuDataTools
        '
        Me.mnuDataTools.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuSortCats, Me.mnuSortSyms, Me.ExportCatalogListToolStripMenuItem, Me.ExportSymbolsCatalogListToolStripMenuItem, Me.mnuExportGrid, Me.ConvertToLegacyCatalogToolStripMenuItem})
        Me.mnuDataTools.Name = "mnuDataTools"
        Me.mnuDataTools.Size = New System.Drawing.Size(180, 22)
        Me.mnuDataTools.Text = "Data Tools"
        '
        'mnuSortCats
        '
        Me.mnuSortCats.Name = "mnuSortCats"
        Me.mnuSortCats.Size = New System.Drawing.Size(273, 22)
        Me.mnuSortCats.Text = "Sort ProjectSpec Catalogs (A to Z)"
        '
        'mnuSortSyms
        '
        Me.mnuSortSyms.Name = "mnuSortSyms"
        Me.mnuSortSyms.Size = New System.Drawing.Size(273, 22)
        Me.mnuSortSyms.Text = "Sort ProjectSymbols Catalogs (A to Z)"
        '
        'ExportCatalogListToolStripMenuItem
        '
        Me.ExportCatalogListToolStripMenuItem.Name = "ExportCatalogListToolStripMenuItem"
        Me.ExportCatalogListToolStripMenuItem.Size = New System.Drawing.Size(273, 22)
        Me.ExportCatalogListToolStripMenuItem.Text = "Export ProjectSpec Catalogs (CSV)"
        '
        'ExportSymbolsCatalogListToolStripMenuItem
        '
        Me.ExportSymbolsCatalogListToolStripMenuItem.Name = "ExportSymbolsCatalogListToolStripMenuItem"
        Me.ExportSymbolsCatalogListToolStripMenuItem.Size = New System.Drawing.Size(273, 22)
        Me.ExportSymbolsCatalogListToolStripMenuItem.Text = "Export ProjectSymbols Catalogs (CSV)"
        '
        'mnuExportGrid
        '
        Me.mnuExportGrid.Name = "mnuExportGrid"
        Me.mnuExportGrid.Size = New System.Drawing.Size(273, 22)
        Me.mnuExportGrid.Text = "Export ProjectNotify Grid (CSV)"
        '
        'ConvertToLegacyCatalogToolStripMenuItem
        '
        Me.ConvertToLegacyCatalogToolStripMenuItem.Name = "ConvertToLegacyCatalogToolStripMenuItem"
        Me.ConvertToLegacyCatalogToolStripMenuItem.Size = New System.Drawing.Size(273, 22)
        Me.ConvertToLegacyCatalogToolStripMenuItem.Text = "Convert Catalog to Legacy"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(177, 6)
        '
        'BasicSettingsToolStripMenuItem
        '
        Me.BasicSettingsToolStripMenuItem.Name = "BasicSettingsToolStripMenuItem"
        Me.BasicSettingsToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.BasicSettingsToolStripMenuItem.Text = "Setup Wizard"
        '
        'AdvancedSettingsToolStripMenuItem
        '
        Me.AdvancedSettingsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OptionsToolStripMenuItem, Me.ClientServerSettingsToolStripMenuItem, Me.DownloadLogToolStripMenuItem, Me.TechToolsToolStripMenuItem})
        Me.AdvancedSettingsToolStripMenuItem.Name = "AdvancedSettingsToolStripMenuItem"
        Me.AdvancedSettingsToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.AdvancedSettingsToolStripMenuItem.Text = "Advanced"
        '
        'OptionsToolStripMenuItem
        '
        Me.OptionsToolStripMenuItem.Name = "OptionsToolStripMenuItem"
        Me.OptionsToolStripMenuItem.Size = New System.Drawing.Size(187, 22)
        Me.OptionsToolStripMenuItem.Text = "Options"
        '
        'ClientServerSettingsToolStripMenuItem
        '
        Me.ClientServerSettingsToolStripMenuItem.Name = "ClientServerSettingsToolStripMenuItem"
        Me.ClientServerSettingsToolStripMenuItem.Size = New System.Drawing.Size(187, 22)
        Me.ClientServerSettingsToolStripMenuItem.Text = "Client/Server Settings"
        '
        'DownloadLogToolStripMenuItem
        '
        Me.DownloadLogToolStripMenuItem.Name = "DownloadLogToolStripMenuItem"
        Me.DownloadLogToolStripMenuItem.Size = New System.Drawing.Size(187, 22)
        Me.DownloadLogToolStripMenuItem.Text = "Download Log"
        Me.DownloadLogToolStripMenuItem.Visible = False
        '
        'TechToolsToolStripMenuItem
        '
        Me.TechToolsToolStripMenuItem.Name = "TechToolsToolStripMenuItem"
        Me.TechToolsToolStripMenuItem.Size = New System.Drawing.Size(187, 22)
        Me.TechToolsToolStripMenuItem.Text = "Tech Tools"
        '
        'mnuHelp
        '
        Me.mnuHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuGuide, Me.mnuRSS, Me.SendErrorLogToolStripMenuItem, Me.ToolStripSeparator9, Me.mnuAbout})
        Me.mnuHelp.Name = "mnuHelp"
        Me.mnuHelp.Size = New System.Drawing.Size(44, 20)
        Me.mnuHelp.Text = "Help"
        '
        'mnuGuide
        '
        Me.mnuGuide.Image = My.Resources.Resources.Help16
        Me.mnuGuide.Name = "mnuGuide"
        Me.mnuGuide.Size = New System.Drawing.Size(180, 22)
        Me.mnuGuide.Text = "View User Guide"
        '
        'mnuRSS
        '
        Me.mnuRSS.Image = My.Resources.Resources.RSS16
        Me.mnuRSS.Name = "mnuRSS"
        Me.mnuRSS.Size = New System.Drawing.Size(180, 22)
        Me.mnuRSS.Text = "Messages"
        Me.mnuRSS.Visible = False
        '
        'SendErrorLogToolStripMenuItem
        '
        Me.SendErrorLogToolStripMenuItem.Name = "SendErrorLogToolStripMenuItem"
        Me.SendErrorLogToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.SendErrorLogToolStripMenuItem.Text = "Send Log Files"
        Me.SendErrorLogToolStripMenuItem.Visible = False
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(177, 6)
        '
        'mnuAbout
        '
        Me.mnuAbout.Name = "mnuAbout"
        Me.mnuAbout.Size = New System.Drawing.Size(180, 22)
        Me.mnuAbout.Text = "About"
        '
        'bgwrkDataInstall
        '
        Me.bgwrkDataInstall.WorkerReportsProgress = True
        Me.bgwrkDataInstall.WorkerSupportsCancellation = True
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitContainer1.IsSplitterFixed = True
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.TabControl1)
        Me.SplitContainer1.Panel1.Padding = New System.Windows.Forms.Padding(10, 35, 10, 0)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.lblProgress)
        Me.SplitContainer1.Panel2.Controls.Add(Me.btnUpdate)
        Me.SplitContainer1.Panel2.Controls.Add(Me.btnPause)
        Me.SplitContainer1.Panel2.Controls.Add(Me.btnCancel)
        Me.SplitContainer1.Panel2.Padding = New System.Windows.Forms.Padding(10)
        Me.SplitContainer1.Size = New System.Drawing.Size(829, 552)
        Me.SplitContainer1.SplitterDistance = 505
        Me.SplitContainer1.TabIndex = 13
        Me.SplitContainer1.TabStop = False
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.DataTab)
        Me.TabControl1.Controls.Add(Me.SWTab)
        Me.TabControl1.Location = New System.Drawing.Point(10, 35)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(809, 470)
        Me.TabControl1.TabIndex = 1
        '
        'DataTab
        '
        Me.DataTab.BackColor = System.Drawing.Color.White
        Me.DataTab.Controls.Add(Me.PictureBox1)
        Me.DataTab.Controls.Add(Me.MFGGrid)
        Me.DataTab.Cursor = System.Windows.Forms.Cursors.Default
        Me.DataTab.Location = New System.Drawing.Point(4, 22)
        Me.DataTab.Name = "DataTab"
        Me.DataTab.Padding = New System.Windows.Forms.Padding(3)
        Me.DataTab.Size = New System.Drawing.Size(801, 444)
        Me.DataTab.TabIndex = 0
        Me.DataTab.Text = "Manufacturer Data"
        '
        'PictureBox1
        '
        Me.PictureBox1.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.PictureBox1.Image = My.Resources.Resources.loading
        Me.PictureBox1.Location = New System.Drawing.Point(338, 182)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(125, 80)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 1
        Me.PictureBox1.TabStop = False
        '
        'SWTab
        '
        Me.SWTab.BackColor = System.Drawing.Color.White
        Me.SWTab.Controls.Add(Me.PictureBox2)
        Me.SWTab.Controls.Add(Me.SWGrid)
        Me.SWTab.Cursor = System.Windows.Forms.Cursors.Default
        Me.SWTab.Location = New System.Drawing.Point(4, 22)
        Me.SWTab.Name = "SWTab"
        Me.SWTab.Padding = New System.Windows.Forms.Padding(3)
        Me.SWTab.Size = New System.Drawing.Size(801, 444)
        Me.SWTab.TabIndex = 1
        Me.SWTab.Text = "Software"
        '
        'PictureBox2
        '
        Me.PictureBox2.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.PictureBox2.Image = My.Resources.Resources.loading
        Me.PictureBox2.Location = New System.Drawing.Point(338, 182)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(125, 80)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox2.TabIndex = 2
        Me.PictureBox2.TabStop = False
        '
        'SWGrid
        '
        Me.SWGrid.AllowUserToAddRows = False
        Me.SWGrid.AllowUserToDeleteRows = False
        Me.SWGrid.AllowUserToResizeRows = False
        DataGridViewCellStyle7.BackColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.ControlText
        Me.SWGrid.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle7
        Me.SWGrid.BackgroundColor = System.Drawing.Color.White
        Me.SWGrid.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.SWGrid.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle8.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle8.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.SWGrid.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle8
        Me.SWGrid.ColumnHeadersHeight = 25
        Me.SWGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.SWGrid.ContextMenuStrip = Me.cmsStrip2
        Me.SWGrid.Cursor = System.Windows.Forms.Cursors.WaitCursor
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.SWGrid.DefaultCellStyle = DataGridViewCellStyle2
        Me.SWGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SWGrid.GridColor = System.Drawing.SystemColors.Control
        Me.SWGrid.Location = New System.Drawing.Point(3, 3)
        Me.SWGrid.MultiSelect = False
        Me.SWGrid.Name = "SWGrid"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.SWGrid.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.SWGrid.RowHeadersVisible = False
        Me.SWGrid.RowTemplate.DefaultCellStyle.Padding = New System.Windows.Forms.Padding(4, 0, 0, 0)
        Me.SWGrid.ShowEditingIcon = False
        Me.SWGrid.Size = New System.Drawing.Size(795, 438)
        Me.SWGrid.TabIndex = 1
        '
        'btnUpdate
        '
        Me.btnUpdate.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnUpdate.AutoSize = True
        Me.btnUpdate.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnUpdate.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnUpdate.Image = My.Resources.Resources.Download16
        Me.btnUpdate.Location = New System.Drawing.Point(725, 8)
        Me.btnUpdate.Name = "btnUpdate"
        Me.btnUpdate.Size = New System.Drawing.Size(94, 23)
        Me.btnUpdate.TabIndex = 0
        Me.btnUpdate.Text = "Update Data"
        Me.btnUpdate.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnUpdate.UseVisualStyleBackColor = True
        '
        'btnPause
        '
        Me.btnPause.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPause.AutoSize = True
        Me.btnPause.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnPause.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnPause.Image = My.Resources.Resources.Pause16
        Me.btnPause.Location = New System.Drawing.Point(684, 8)
        Me.btnPause.Name = "btnPause"
        Me.btnPause.Size = New System.Drawing.Size(63, 23)
        Me.btnPause.TabIndex = 8
        Me.btnPause.Text = "Pause"
        Me.btnPause.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnPause.UseVisualStyleBackColor = True
        Me.btnPause.Visible = False
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnCancel.Image = My.Resources.Resources.Stop16
        Me.btnCancel.Location = New System.Drawing.Point(753, 8)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(66, 23)
        Me.btnCancel.TabIndex = 13
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancel.UseVisualStyleBackColor = True
        Me.btnCancel.Visible = False
        '
        'bgwrkClientCopy
        '
        Me.bgwrkClientCopy.WorkerReportsProgress = True
        Me.bgwrkClientCopy.WorkerSupportsCancellation = True
        '
        'bgwrkLoadData
        '
        Me.bgwrkLoadData.WorkerReportsProgress = True
        Me.bgwrkLoadData.WorkerSupportsCancellation = True
        '
        'bgwrkSWInstall
        '
        Me.bgwrkSWInstall.WorkerReportsProgress = True
        Me.bgwrkSWInstall.WorkerSupportsCancellation = True
        '
        'frmMain
        '
        Me.AcceptButton = Me.btnUpdate
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(829, 552)
        Me.Controls.Add(Me.mnuStrip)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.mnuStrip
        Me.MinimumSize = New System.Drawing.Size(845, 590)
        Me.Name = "frmMain"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ProjectNotify"
        Me.WindowState = System.Windows.Forms.FormWindowState.Minimized
        Me.cmsStrip1.ResumeLayout(False)
        CType(Me.MFGGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmsStrip2.ResumeLayout(False)
        Me.mnuStrip.ResumeLayout(False)
        Me.mnuStrip.PerformLayout()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.DataTab.ResumeLayout(False)
        Me.DataTab.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SWTab.ResumeLayout(False)
        Me.SWTab.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SWGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
End Namespace
