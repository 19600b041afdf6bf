Namespace ProjectNotify
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSettings
    Inherits C1.Win.Ribbon.C1RibbonForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.C1ThemeController1 = New C1.Win.C1Themes.C1ThemeController()
        Me.C1DockingTab1 = New C1.Win.C1Command.C1DockingTab()
        Me.C1DockingTabPage1 = New C1.Win.C1Command.C1DockingTabPage()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.chkDarkTheme = New System.Windows.Forms.CheckBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.C1NumericEdit1 = New C1.Win.C1Input.C1NumericEdit()
        Me.btnExceptions = New System.Windows.Forms.Button()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.chkMaterials = New System.Windows.Forms.CheckBox()
        Me.C1NumericEdit2 = New C1.Win.C1Input.C1NumericEdit()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.EnableSpeedLimit = New System.Windows.Forms.CheckBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.chkisAnalyticsLocal = New System.Windows.Forms.CheckBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.chkUseTestServers = New System.Windows.Forms.CheckBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.chkUseInitialZips = New System.Windows.Forms.CheckBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.chkDebug = New System.Windows.Forms.CheckBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.dtpSchedule2 = New C1.Win.Calendar.C1DateEdit()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.chkEnableSched = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.C1DockingTabPage2 = New C1.Win.C1Command.C1DockingTabPage()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.ProxyPort = New System.Windows.Forms.NumericUpDown()
        Me.ManualProxyConfig = New System.Windows.Forms.RadioButton()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.ProxyPassword = New System.Windows.Forms.TextBox()
        Me.HttpProxy = New System.Windows.Forms.TextBox()
        Me.ProxyUsername = New System.Windows.Forms.TextBox()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        CType(Me.C1ThemeController1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.C1DockingTab1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.C1DockingTab1.SuspendLayout()
        Me.C1DockingTabPage1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.C1NumericEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox5.SuspendLayout()
        CType(Me.C1NumericEdit2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.dtpSchedule2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.C1DockingTabPage2.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        CType(Me.ProxyPort, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        Me.SuspendLayout()
        '
        'C1ThemeController1
        '
        Me.C1ThemeController1.Theme = "Notify"
        '
        'C1DockingTab1
        '
        Me.C1DockingTab1.BackColor = System.Drawing.Color.White
        Me.C1DockingTab1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.C1DockingTab1.Controls.Add(Me.C1DockingTabPage1)
        Me.C1DockingTab1.Controls.Add(Me.C1DockingTabPage2)
        Me.C1DockingTab1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.C1DockingTab1.HotTrack = True
        Me.C1DockingTab1.Location = New System.Drawing.Point(0, 0)
        Me.C1DockingTab1.Name = "C1DockingTab1"
        Me.C1DockingTab1.Size = New System.Drawing.Size(521, 372)
        Me.C1DockingTab1.TabIndex = 2
        Me.C1DockingTab1.TabsCanFocus = False
        Me.C1DockingTab1.TabSizeMode = CType(2, C1.Win.C1Command.TabSizeModeEnum)
        Me.C1DockingTab1.TabsShowFocusCues = False
        Me.C1DockingTab1.TabsSpacing = 2
        Me.C1DockingTab1.TabStyle = CType(4, C1.Win.C1Command.TabStyleEnum)
        Me.C1DockingTab1.TextDirection = C1.Win.C1Command.TabTextDirectionEnum.Horizontal
        Me.C1ThemeController1.SetTheme(Me.C1DockingTab1, "(default)")
        '
        'C1DockingTabPage1
        '
        Me.C1DockingTabPage1.Controls.Add(Me.GroupBox2)
        Me.C1DockingTabPage1.Controls.Add(Me.GroupBox1)
        Me.C1DockingTabPage1.Controls.Add(Me.GroupBox5)
        Me.C1DockingTabPage1.Controls.Add(Me.GroupBox4)
        Me.C1DockingTabPage1.Controls.Add(Me.GroupBox3)
        Me.C1DockingTabPage1.Location = New System.Drawing.Point(1, 24)
        Me.C1DockingTabPage1.Name = "C1DockingTabPage1"
        Me.C1DockingTabPage1.Padding = New System.Windows.Forms.Padding(15)
        Me.C1DockingTabPage1.Size = New System.Drawing.Size(519, 347)
        Me.C1DockingTabPage1.TabIndex = 0
        Me.C1DockingTabPage1.Text = "General"
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.White
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.chkDarkTheme)
        Me.GroupBox2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer))
        Me.GroupBox2.Location = New System.Drawing.Point(344, 16)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(157, 95)
        Me.GroupBox2.TabIndex = 10
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Appearance"
        Me.C1ThemeController1.SetTheme(Me.GroupBox2, "(default)")
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.White
        Me.Label8.ForeColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer))
        Me.Label8.Location = New System.Drawing.Point(43, 28)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(69, 13)
        Me.Label8.TabIndex = 1
        Me.Label8.Text = "Dark Theme:"
        Me.C1ThemeController1.SetTheme(Me.Label8, "(default)")
        '
        'chkDarkTheme
        '
        Me.chkDarkTheme.AutoSize = True
        Me.chkDarkTheme.BackColor = System.Drawing.Color.Transparent
        Me.chkDarkTheme.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkDarkTheme.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(170, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.chkDarkTheme.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(174, Byte), Integer), CType(CType(155, Byte), Integer), CType(CType(218, Byte), Integer))
        Me.chkDarkTheme.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(174, Byte), Integer), CType(CType(155, Byte), Integer), CType(CType(218, Byte), Integer))
        Me.chkDarkTheme.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkDarkTheme.ForeColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer))
        Me.chkDarkTheme.Location = New System.Drawing.Point(114, 29)
        Me.chkDarkTheme.Name = "chkDarkTheme"
        Me.chkDarkTheme.Size = New System.Drawing.Size(12, 11)
        Me.chkDarkTheme.TabIndex = 0
        Me.C1ThemeController1.SetTheme(Me.chkDarkTheme, "(default)")
        Me.chkDarkTheme.UseVisualStyleBackColor = False
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.White
        Me.GroupBox1.Controls.Add(Me.C1NumericEdit1)
        Me.GroupBox1.Controls.Add(Me.btnExceptions)
        Me.GroupBox1.Controls.Add(Me.Label20)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.Label17)
        Me.GroupBox1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer))
        Me.GroupBox1.Location = New System.Drawing.Point(18, 117)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(320, 97)
        Me.GroupBox1.TabIndex = 9
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Catalog Version Cleanup"
        Me.C1ThemeController1.SetTheme(Me.GroupBox1, "(default)")
        '
        'C1NumericEdit1
        '
        Me.C1NumericEdit1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.C1NumericEdit1.Calculator.BackColor = System.Drawing.Color.White
        Me.C1NumericEdit1.Calculator.VisualStyleBaseStyle = CType(5, C1.Win.C1Input.VisualStyle)
        Me.C1NumericEdit1.DataType = GetType(Integer)
        Me.C1NumericEdit1.DisabledForeColor = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(152, Byte), Integer))
        Me.C1NumericEdit1.DisplayFormat.EmptyAsNull = True
        Me.C1NumericEdit1.DisplayFormat.Inherit = CType(454, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.C1NumericEdit1.DisplayFormat.NullText = "0"
        Me.C1NumericEdit1.EditFormat.FormatType = CType(10, C1.Win.C1Input.FormatTypeEnum)
        Me.C1NumericEdit1.EditFormat.Inherit = CType(468, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.C1NumericEdit1.EditFormat.NullText = "0"
        Me.C1NumericEdit1.FormatType = CType(10, C1.Win.C1Input.FormatTypeEnum)
        Me.C1NumericEdit1.GapHeight = 0
        Me.C1NumericEdit1.ImagePadding = New System.Windows.Forms.Padding(0)
        Me.C1NumericEdit1.Location = New System.Drawing.Point(88, 29)
        Me.C1NumericEdit1.Name = "C1NumericEdit1"
        Me.C1NumericEdit1.NullText = "0"
        Me.C1NumericEdit1.Size = New System.Drawing.Size(94, 18)
        Me.C1NumericEdit1.TabIndex = 14
        Me.C1NumericEdit1.Tag = Nothing
        Me.C1ThemeController1.SetTheme(Me.C1NumericEdit1, "(default)")
        Me.C1NumericEdit1.Value = 0
        Me.C1NumericEdit1.VisibleButtons = CType(1, C1.Win.C1Input.DropDownControlButtonFlags)
        Me.C1NumericEdit1.VisualStyleBaseStyle = CType(5, C1.Win.C1Input.VisualStyle)
        '
        'btnExceptions
        '
        Me.btnExceptions.BackColor = System.Drawing.Color.FromArgb(CType(CType(115, Byte), Integer), CType(CType(81, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.btnExceptions.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(115, Byte), Integer), CType(CType(81, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.btnExceptions.FlatAppearance.CheckedBackColor = System.Drawing.Color.FromArgb(CType(CType(115, Byte), Integer), CType(CType(81, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.btnExceptions.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(142, Byte), Integer))
        Me.btnExceptions.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(106, Byte), Integer), CType(CType(68, Byte), Integer), CType(CType(184, Byte), Integer))
        Me.btnExceptions.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnExceptions.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.btnExceptions.Location = New System.Drawing.Point(88, 55)
        Me.btnExceptions.Name = "btnExceptions"
        Me.btnExceptions.Size = New System.Drawing.Size(94, 23)
        Me.btnExceptions.TabIndex = 12
        Me.btnExceptions.Text = "Enterprises"
        Me.C1ThemeController1.SetTheme(Me.btnExceptions, "(default)")
        Me.btnExceptions.UseVisualStyleBackColor = False
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.BackColor = System.Drawing.Color.White
        Me.Label20.ForeColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer))
        Me.Label20.Location = New System.Drawing.Point(20, 60)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(62, 13)
        Me.Label20.TabIndex = 11
        Me.Label20.Text = "Exceptions:"
        Me.C1ThemeController1.SetTheme(Me.Label20, "(default)")
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.White
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(188, 31)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(47, 13)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "Versions"
        Me.C1ThemeController1.SetTheme(Me.Label1, "(default)")
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.BackColor = System.Drawing.Color.White
        Me.Label17.ForeColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer))
        Me.Label17.Location = New System.Drawing.Point(26, 31)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(56, 13)
        Me.Label17.TabIndex = 6
        Me.Label17.Text = "Retention:"
        Me.C1ThemeController1.SetTheme(Me.Label17, "(default)")
        '
        'GroupBox5
        '
        Me.GroupBox5.BackColor = System.Drawing.Color.White
        Me.GroupBox5.Controls.Add(Me.Label18)
        Me.GroupBox5.Controls.Add(Me.chkMaterials)
        Me.GroupBox5.Controls.Add(Me.C1NumericEdit2)
        Me.GroupBox5.Controls.Add(Me.Label14)
        Me.GroupBox5.Controls.Add(Me.Label16)
        Me.GroupBox5.Controls.Add(Me.Label7)
        Me.GroupBox5.Controls.Add(Me.EnableSpeedLimit)
        Me.GroupBox5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer))
        Me.GroupBox5.Location = New System.Drawing.Point(18, 220)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Padding = New System.Windows.Forms.Padding(15)
        Me.GroupBox5.Size = New System.Drawing.Size(320, 109)
        Me.GroupBox5.TabIndex = 8
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Download Limits"
        Me.C1ThemeController1.SetTheme(Me.GroupBox5, "(default)")
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.BackColor = System.Drawing.Color.White
        Me.Label18.ForeColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer))
        Me.Label18.Location = New System.Drawing.Point(35, 77)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(90, 13)
        Me.Label18.TabIndex = 18
        Me.Label18.Text = "Include Materials:"
        Me.C1ThemeController1.SetTheme(Me.Label18, "(default)")
        '
        'chkMaterials
        '
        Me.chkMaterials.AutoSize = True
        Me.chkMaterials.BackColor = System.Drawing.Color.Transparent
        Me.chkMaterials.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkMaterials.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(170, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.chkMaterials.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(174, Byte), Integer), CType(CType(155, Byte), Integer), CType(CType(218, Byte), Integer))
        Me.chkMaterials.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(174, Byte), Integer), CType(CType(155, Byte), Integer), CType(CType(218, Byte), Integer))
        Me.chkMaterials.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkMaterials.ForeColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer))
        Me.chkMaterials.Location = New System.Drawing.Point(131, 78)
        Me.chkMaterials.Name = "chkMaterials"
        Me.chkMaterials.Size = New System.Drawing.Size(12, 11)
        Me.chkMaterials.TabIndex = 17
        Me.C1ThemeController1.SetTheme(Me.chkMaterials, "(default)")
        Me.chkMaterials.UseVisualStyleBackColor = False
        '
        'C1NumericEdit2
        '
        Me.C1NumericEdit2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.C1NumericEdit2.Calculator.BackColor = System.Drawing.Color.White
        Me.C1NumericEdit2.Calculator.VisualStyleBaseStyle = CType(5, C1.Win.C1Input.VisualStyle)
        Me.C1NumericEdit2.DataType = GetType(Integer)
        Me.C1NumericEdit2.DisabledForeColor = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(152, Byte), Integer))
        Me.C1NumericEdit2.DisplayFormat.FormatType = CType(10, C1.Win.C1Input.FormatTypeEnum)
        Me.C1NumericEdit2.DisplayFormat.Inherit = CType(468, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.C1NumericEdit2.DisplayFormat.NullText = "0"
        Me.C1NumericEdit2.EditFormat.Inherit = CType(470, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.C1NumericEdit2.EditFormat.NullText = "0"
        Me.C1NumericEdit2.Enabled = False
        Me.C1NumericEdit2.FormatType = CType(10, C1.Win.C1Input.FormatTypeEnum)
        Me.C1NumericEdit2.GapHeight = 0
        Me.C1NumericEdit2.ImagePadding = New System.Windows.Forms.Padding(0)
        Me.C1NumericEdit2.Location = New System.Drawing.Point(131, 50)
        Me.C1NumericEdit2.Name = "C1NumericEdit2"
        Me.C1NumericEdit2.Size = New System.Drawing.Size(120, 18)
        Me.C1NumericEdit2.TabIndex = 16
        Me.C1NumericEdit2.Tag = Nothing
        Me.C1ThemeController1.SetTheme(Me.C1NumericEdit2, "(default)")
        Me.C1NumericEdit2.Value = 0
        Me.C1NumericEdit2.VisibleButtons = CType(1, C1.Win.C1Input.DropDownControlButtonFlags)
        Me.C1NumericEdit2.VisualStyleBaseStyle = CType(5, C1.Win.C1Input.VisualStyle)
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.BackColor = System.Drawing.Color.White
        Me.Label14.ForeColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer))
        Me.Label14.Location = New System.Drawing.Point(24, 28)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(101, 13)
        Me.Label14.TabIndex = 15
        Me.Label14.Text = "Enable Speed Limit:"
        Me.C1ThemeController1.SetTheme(Me.Label14, "(default)")
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.BackColor = System.Drawing.Color.White
        Me.Label16.ForeColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer))
        Me.Label16.Location = New System.Drawing.Point(257, 52)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(30, 13)
        Me.Label16.TabIndex = 14
        Me.Label16.Text = "kbps"
        Me.C1ThemeController1.SetTheme(Me.Label16, "(default)")
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.White
        Me.Label7.ForeColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer))
        Me.Label7.Location = New System.Drawing.Point(60, 52)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(65, 13)
        Me.Label7.TabIndex = 6
        Me.Label7.Text = "Speed Limit:"
        Me.C1ThemeController1.SetTheme(Me.Label7, "(default)")
        '
        'EnableSpeedLimit
        '
        Me.EnableSpeedLimit.AutoSize = True
        Me.EnableSpeedLimit.BackColor = System.Drawing.Color.Transparent
        Me.EnableSpeedLimit.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.EnableSpeedLimit.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(170, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.EnableSpeedLimit.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(174, Byte), Integer), CType(CType(155, Byte), Integer), CType(CType(218, Byte), Integer))
        Me.EnableSpeedLimit.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(174, Byte), Integer), CType(CType(155, Byte), Integer), CType(CType(218, Byte), Integer))
        Me.EnableSpeedLimit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.EnableSpeedLimit.ForeColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer))
        Me.EnableSpeedLimit.Location = New System.Drawing.Point(131, 29)
        Me.EnableSpeedLimit.Name = "EnableSpeedLimit"
        Me.EnableSpeedLimit.Size = New System.Drawing.Size(12, 11)
        Me.EnableSpeedLimit.TabIndex = 2
        Me.C1ThemeController1.SetTheme(Me.EnableSpeedLimit, "(default)")
        Me.EnableSpeedLimit.UseVisualStyleBackColor = False
        '
        'GroupBox4
        '
        Me.GroupBox4.BackColor = System.Drawing.Color.White
        Me.GroupBox4.Controls.Add(Me.Label22)
        Me.GroupBox4.Controls.Add(Me.chkisAnalyticsLocal)
        Me.GroupBox4.Controls.Add(Me.Label21)
        Me.GroupBox4.Controls.Add(Me.chkUseTestServers)
        Me.GroupBox4.Controls.Add(Me.Label19)
        Me.GroupBox4.Controls.Add(Me.chkUseInitialZips)
        Me.GroupBox4.Controls.Add(Me.Label9)
        Me.GroupBox4.Controls.Add(Me.chkDebug)
        Me.GroupBox4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer))
        Me.GroupBox4.Location = New System.Drawing.Point(344, 117)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Padding = New System.Windows.Forms.Padding(15)
        Me.GroupBox4.Size = New System.Drawing.Size(157, 212)
        Me.GroupBox4.TabIndex = 7
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Advanced"
        Me.C1ThemeController1.SetTheme(Me.GroupBox4, "(default)")
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.BackColor = System.Drawing.Color.White
        Me.Label22.ForeColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer))
        Me.Label22.Location = New System.Drawing.Point(31, 87)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(81, 13)
        Me.Label22.TabIndex = 9
        Me.Label22.Text = "Local Analytics:"
        Me.C1ThemeController1.SetTheme(Me.Label22, "(default)")
        '
        'chkisAnalyticsLocal
        '
        Me.chkisAnalyticsLocal.AutoSize = True
        Me.chkisAnalyticsLocal.BackColor = System.Drawing.Color.Transparent
        Me.chkisAnalyticsLocal.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkisAnalyticsLocal.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(170, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.chkisAnalyticsLocal.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(174, Byte), Integer), CType(CType(155, Byte), Integer), CType(CType(218, Byte), Integer))
        Me.chkisAnalyticsLocal.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(174, Byte), Integer), CType(CType(155, Byte), Integer), CType(CType(218, Byte), Integer))
        Me.chkisAnalyticsLocal.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkisAnalyticsLocal.ForeColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer))
        Me.chkisAnalyticsLocal.Location = New System.Drawing.Point(114, 88)
        Me.chkisAnalyticsLocal.Name = "chkisAnalyticsLocal"
        Me.chkisAnalyticsLocal.Size = New System.Drawing.Size(12, 11)
        Me.chkisAnalyticsLocal.TabIndex = 8
        Me.C1ThemeController1.SetTheme(Me.chkisAnalyticsLocal, "(default)")
        Me.chkisAnalyticsLocal.UseVisualStyleBackColor = False
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.BackColor = System.Drawing.Color.White
        Me.Label21.ForeColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer))
        Me.Label21.Location = New System.Drawing.Point(47, 66)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(65, 13)
        Me.Label21.TabIndex = 7
        Me.Label21.Text = "Test Server:"
        Me.C1ThemeController1.SetTheme(Me.Label21, "(default)")
        '
        'chkUseTestServers
        '
        Me.chkUseTestServers.AutoSize = True
        Me.chkUseTestServers.BackColor = System.Drawing.Color.Transparent
        Me.chkUseTestServers.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkUseTestServers.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(170, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.chkUseTestServers.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(174, Byte), Integer), CType(CType(155, Byte), Integer), CType(CType(218, Byte), Integer))
        Me.chkUseTestServers.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(174, Byte), Integer), CType(CType(155, Byte), Integer), CType(CType(218, Byte), Integer))
        Me.chkUseTestServers.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkUseTestServers.ForeColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer))
        Me.chkUseTestServers.Location = New System.Drawing.Point(114, 67)
        Me.chkUseTestServers.Name = "chkUseTestServers"
        Me.chkUseTestServers.Size = New System.Drawing.Size(12, 11)
        Me.chkUseTestServers.TabIndex = 6
        Me.C1ThemeController1.SetTheme(Me.chkUseTestServers, "(default)")
        Me.chkUseTestServers.UseVisualStyleBackColor = False
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.BackColor = System.Drawing.Color.White
        Me.Label19.ForeColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer))
        Me.Label19.Location = New System.Drawing.Point(36, 44)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(76, 13)
        Me.Label19.TabIndex = 5
        Me.Label19.Text = "Initial Zip Files:"
        Me.C1ThemeController1.SetTheme(Me.Label19, "(default)")
        '
        'chkUseInitialZips
        '
        Me.chkUseInitialZips.AutoSize = True
        Me.chkUseInitialZips.BackColor = System.Drawing.Color.Transparent
        Me.chkUseInitialZips.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkUseInitialZips.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(170, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.chkUseInitialZips.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(174, Byte), Integer), CType(CType(155, Byte), Integer), CType(CType(218, Byte), Integer))
        Me.chkUseInitialZips.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(174, Byte), Integer), CType(CType(155, Byte), Integer), CType(CType(218, Byte), Integer))
        Me.chkUseInitialZips.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkUseInitialZips.ForeColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer))
        Me.chkUseInitialZips.Location = New System.Drawing.Point(114, 45)
        Me.chkUseInitialZips.Name = "chkUseInitialZips"
        Me.chkUseInitialZips.Size = New System.Drawing.Size(12, 11)
        Me.chkUseInitialZips.TabIndex = 4
        Me.C1ThemeController1.SetTheme(Me.chkUseInitialZips, "(default)")
        Me.chkUseInitialZips.UseVisualStyleBackColor = False
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.White
        Me.Label9.ForeColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer))
        Me.Label9.Location = New System.Drawing.Point(40, 22)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(72, 13)
        Me.Label9.TabIndex = 3
        Me.Label9.Text = "Debug Mode:"
        Me.C1ThemeController1.SetTheme(Me.Label9, "(default)")
        '
        'chkDebug
        '
        Me.chkDebug.AutoSize = True
        Me.chkDebug.BackColor = System.Drawing.Color.Transparent
        Me.chkDebug.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkDebug.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(170, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.chkDebug.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(174, Byte), Integer), CType(CType(155, Byte), Integer), CType(CType(218, Byte), Integer))
        Me.chkDebug.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(174, Byte), Integer), CType(CType(155, Byte), Integer), CType(CType(218, Byte), Integer))
        Me.chkDebug.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkDebug.ForeColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer))
        Me.chkDebug.Location = New System.Drawing.Point(114, 23)
        Me.chkDebug.Name = "chkDebug"
        Me.chkDebug.Size = New System.Drawing.Size(12, 11)
        Me.chkDebug.TabIndex = 2
        Me.C1ThemeController1.SetTheme(Me.chkDebug, "(default)")
        Me.chkDebug.UseVisualStyleBackColor = False
        '
        'GroupBox3
        '
        Me.GroupBox3.BackColor = System.Drawing.Color.White
        Me.GroupBox3.Controls.Add(Me.dtpSchedule2)
        Me.GroupBox3.Controls.Add(Me.Label15)
        Me.GroupBox3.Controls.Add(Me.Label4)
        Me.GroupBox3.Controls.Add(Me.chkEnableSched)
        Me.GroupBox3.Controls.Add(Me.Label2)
        Me.GroupBox3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer))
        Me.GroupBox3.Location = New System.Drawing.Point(18, 16)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(320, 95)
        Me.GroupBox3.TabIndex = 6
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Catalog Update Schedule"
        Me.C1ThemeController1.SetTheme(Me.GroupBox3, "(default)")
        '
        'dtpSchedule2
        '
        Me.dtpSchedule2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        '
        '
        Me.dtpSchedule2.Calendar.RightToLeft = System.Windows.Forms.RightToLeft.Inherit
        Me.dtpSchedule2.Calendar.VisualStyleBaseStyle = CType(5, C1.Win.C1Input.VisualStyle)
        Me.dtpSchedule2.CustomFormat = "h:mm tt"
        Me.dtpSchedule2.DisabledForeColor = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(152, Byte), Integer))
        Me.dtpSchedule2.FormatType = CType(2, C1.Win.C1Input.FormatTypeEnum)
        Me.dtpSchedule2.GapHeight = 0
        Me.dtpSchedule2.ImagePadding = New System.Windows.Forms.Padding(0)
        Me.dtpSchedule2.Location = New System.Drawing.Point(88, 52)
        Me.dtpSchedule2.Name = "dtpSchedule2"
        Me.dtpSchedule2.Size = New System.Drawing.Size(94, 18)
        Me.dtpSchedule2.TabIndex = 5
        Me.dtpSchedule2.Tag = Nothing
        Me.C1ThemeController1.SetTheme(Me.dtpSchedule2, "(default)")
        Me.dtpSchedule2.VisibleButtons = CType(1, C1.Win.C1Input.DropDownControlButtonFlags)
        Me.dtpSchedule2.VisualStyleBaseStyle = CType(5, C1.Win.C1Input.VisualStyle)
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.BackColor = System.Drawing.Color.White
        Me.Label15.ForeColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer))
        Me.Label15.Location = New System.Drawing.Point(33, 29)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(49, 13)
        Me.Label15.TabIndex = 4
        Me.Label15.Text = "Enabled:"
        Me.C1ThemeController1.SetTheme(Me.Label15, "(default)")
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.White
        Me.Label4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer))
        Me.Label4.Location = New System.Drawing.Point(188, 54)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(51, 13)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Everyday"
        Me.C1ThemeController1.SetTheme(Me.Label4, "(default)")
        '
        'chkEnableSched
        '
        Me.chkEnableSched.AutoSize = True
        Me.chkEnableSched.BackColor = System.Drawing.Color.Transparent
        Me.chkEnableSched.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkEnableSched.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(170, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.chkEnableSched.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(174, Byte), Integer), CType(CType(155, Byte), Integer), CType(CType(218, Byte), Integer))
        Me.chkEnableSched.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(174, Byte), Integer), CType(CType(155, Byte), Integer), CType(CType(218, Byte), Integer))
        Me.chkEnableSched.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkEnableSched.ForeColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer))
        Me.chkEnableSched.Location = New System.Drawing.Point(88, 30)
        Me.chkEnableSched.Name = "chkEnableSched"
        Me.chkEnableSched.Size = New System.Drawing.Size(12, 11)
        Me.chkEnableSched.TabIndex = 2
        Me.C1ThemeController1.SetTheme(Me.chkEnableSched, "(default)")
        Me.chkEnableSched.UseVisualStyleBackColor = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.White
        Me.Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(49, 54)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(33, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Time:"
        Me.C1ThemeController1.SetTheme(Me.Label2, "(default)")
        '
        'C1DockingTabPage2
        '
        Me.C1DockingTabPage2.BackColor = System.Drawing.Color.White
        Me.C1DockingTabPage2.Controls.Add(Me.GroupBox6)
        Me.C1DockingTabPage2.Location = New System.Drawing.Point(1, 24)
        Me.C1DockingTabPage2.Name = "C1DockingTabPage2"
        Me.C1DockingTabPage2.Padding = New System.Windows.Forms.Padding(15)
        Me.C1DockingTabPage2.Size = New System.Drawing.Size(519, 347)
        Me.C1DockingTabPage2.TabIndex = 1
        Me.C1DockingTabPage2.TabVisible = False
        Me.C1DockingTabPage2.Text = "Proxy"
        '
        'GroupBox6
        '
        Me.GroupBox6.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox6.BackColor = System.Drawing.Color.White
        Me.GroupBox6.Controls.Add(Me.ProxyPort)
        Me.GroupBox6.Controls.Add(Me.ManualProxyConfig)
        Me.GroupBox6.Controls.Add(Me.RadioButton1)
        Me.GroupBox6.Controls.Add(Me.Label13)
        Me.GroupBox6.Controls.Add(Me.Label12)
        Me.GroupBox6.Controls.Add(Me.Label11)
        Me.GroupBox6.Controls.Add(Me.Label10)
        Me.GroupBox6.Controls.Add(Me.ProxyPassword)
        Me.GroupBox6.Controls.Add(Me.HttpProxy)
        Me.GroupBox6.Controls.Add(Me.ProxyUsername)
        Me.GroupBox6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer))
        Me.GroupBox6.Location = New System.Drawing.Point(18, 18)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Padding = New System.Windows.Forms.Padding(15)
        Me.GroupBox6.Size = New System.Drawing.Size(481, 212)
        Me.GroupBox6.TabIndex = 5
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Proxy Settings"
        Me.C1ThemeController1.SetTheme(Me.GroupBox6, "(default)")
        '
        'ProxyPort
        '
        Me.ProxyPort.Enabled = False
        Me.ProxyPort.ForeColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer))
        Me.ProxyPort.Location = New System.Drawing.Point(101, 112)
        Me.ProxyPort.Maximum = New Decimal(New Integer() {65535, 0, 0, 0})
        Me.ProxyPort.Name = "ProxyPort"
        Me.ProxyPort.Size = New System.Drawing.Size(86, 20)
        Me.ProxyPort.TabIndex = 11
        Me.C1ThemeController1.SetTheme(Me.ProxyPort, "(default)")
        '
        'ManualProxyConfig
        '
        Me.ManualProxyConfig.AutoSize = True
        Me.ManualProxyConfig.BackColor = System.Drawing.Color.Transparent
        Me.ManualProxyConfig.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(170, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.ManualProxyConfig.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(174, Byte), Integer), CType(CType(155, Byte), Integer), CType(CType(218, Byte), Integer))
        Me.ManualProxyConfig.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(174, Byte), Integer), CType(CType(155, Byte), Integer), CType(CType(218, Byte), Integer))
        Me.ManualProxyConfig.ForeColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer))
        Me.ManualProxyConfig.Location = New System.Drawing.Point(30, 54)
        Me.ManualProxyConfig.Name = "ManualProxyConfig"
        Me.ManualProxyConfig.Size = New System.Drawing.Size(157, 17)
        Me.ManualProxyConfig.TabIndex = 10
        Me.ManualProxyConfig.Text = "Manual Proxy Configuration:"
        Me.C1ThemeController1.SetTheme(Me.ManualProxyConfig, "(default)")
        Me.ManualProxyConfig.UseVisualStyleBackColor = False
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.BackColor = System.Drawing.Color.Transparent
        Me.RadioButton1.Checked = True
        Me.RadioButton1.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(170, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.RadioButton1.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(174, Byte), Integer), CType(CType(155, Byte), Integer), CType(CType(218, Byte), Integer))
        Me.RadioButton1.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(174, Byte), Integer), CType(CType(155, Byte), Integer), CType(CType(218, Byte), Integer))
        Me.RadioButton1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer))
        Me.RadioButton1.Location = New System.Drawing.Point(30, 31)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(126, 17)
        Me.RadioButton1.TabIndex = 9
        Me.RadioButton1.TabStop = True
        Me.RadioButton1.Text = "Use Browser Settings"
        Me.C1ThemeController1.SetTheme(Me.RadioButton1, "(default)")
        Me.RadioButton1.UseVisualStyleBackColor = False
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.Color.White
        Me.Label13.ForeColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer))
        Me.Label13.Location = New System.Drawing.Point(38, 169)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(56, 13)
        Me.Label13.TabIndex = 8
        Me.Label13.Text = "Password:"
        Me.C1ThemeController1.SetTheme(Me.Label13, "(default)")
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.White
        Me.Label12.ForeColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer))
        Me.Label12.Location = New System.Drawing.Point(36, 142)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(58, 13)
        Me.Label12.TabIndex = 7
        Me.Label12.Text = "Username:"
        Me.C1ThemeController1.SetTheme(Me.Label12, "(default)")
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.White
        Me.Label11.ForeColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer))
        Me.Label11.Location = New System.Drawing.Point(65, 115)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(29, 13)
        Me.Label11.TabIndex = 6
        Me.Label11.Text = "Port:"
        Me.C1ThemeController1.SetTheme(Me.Label11, "(default)")
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.White
        Me.Label10.ForeColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer))
        Me.Label10.Location = New System.Drawing.Point(27, 88)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(68, 13)
        Me.Label10.TabIndex = 5
        Me.Label10.Text = "HTTP Proxy:"
        Me.C1ThemeController1.SetTheme(Me.Label10, "(default)")
        '
        'ProxyPassword
        '
        Me.ProxyPassword.Enabled = False
        Me.ProxyPassword.ForeColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer))
        Me.ProxyPassword.Location = New System.Drawing.Point(101, 166)
        Me.ProxyPassword.Name = "ProxyPassword"
        Me.ProxyPassword.Size = New System.Drawing.Size(200, 20)
        Me.ProxyPassword.TabIndex = 4
        Me.C1ThemeController1.SetTheme(Me.ProxyPassword, "(default)")
        Me.ProxyPassword.UseSystemPasswordChar = True
        '
        'HttpProxy
        '
        Me.HttpProxy.Enabled = False
        Me.HttpProxy.ForeColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer))
        Me.HttpProxy.Location = New System.Drawing.Point(101, 85)
        Me.HttpProxy.Name = "HttpProxy"
        Me.HttpProxy.Size = New System.Drawing.Size(200, 20)
        Me.HttpProxy.TabIndex = 1
        Me.C1ThemeController1.SetTheme(Me.HttpProxy, "(default)")
        '
        'ProxyUsername
        '
        Me.ProxyUsername.Enabled = False
        Me.ProxyUsername.ForeColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer))
        Me.ProxyUsername.Location = New System.Drawing.Point(101, 139)
        Me.ProxyUsername.Name = "ProxyUsername"
        Me.ProxyUsername.Size = New System.Drawing.Size(200, 20)
        Me.ProxyUsername.TabIndex = 3
        Me.C1ThemeController1.SetTheme(Me.ProxyUsername, "(default)")
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(115, Byte), Integer), CType(CType(81, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(115, Byte), Integer), CType(CType(81, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.btnCancel.FlatAppearance.CheckedBackColor = System.Drawing.Color.FromArgb(CType(CType(115, Byte), Integer), CType(CType(81, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.btnCancel.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(142, Byte), Integer))
        Me.btnCancel.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(106, Byte), Integer), CType(CType(68, Byte), Integer), CType(CType(184, Byte), Integer))
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.btnCancel.Location = New System.Drawing.Point(359, 11)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 8
        Me.btnCancel.Text = "Cancel"
        Me.C1ThemeController1.SetTheme(Me.btnCancel, "(default)")
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.BackColor = System.Drawing.Color.FromArgb(CType(CType(115, Byte), Integer), CType(CType(81, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.btnSave.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnSave.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(115, Byte), Integer), CType(CType(81, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.btnSave.FlatAppearance.CheckedBackColor = System.Drawing.Color.FromArgb(CType(CType(115, Byte), Integer), CType(CType(81, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.btnSave.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(142, Byte), Integer))
        Me.btnSave.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(106, Byte), Integer), CType(CType(68, Byte), Integer), CType(CType(184, Byte), Integer))
        Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSave.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.btnSave.Location = New System.Drawing.Point(440, 11)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(75, 23)
        Me.btnSave.TabIndex = 7
        Me.btnSave.Text = "Save"
        Me.C1ThemeController1.SetTheme(Me.btnSave, "(default)")
        Me.btnSave.UseVisualStyleBackColor = False
        '
        'SplitContainer1
        '
        Me.SplitContainer1.BackColor = System.Drawing.Color.White
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer))
        Me.SplitContainer1.IsSplitterFixed = True
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.BackColor = System.Drawing.Color.DimGray
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label6)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label5)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.BackColor = System.Drawing.Color.White
        Me.SplitContainer1.Panel2.Controls.Add(Me.SplitContainer2)
        Me.SplitContainer1.Panel2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer))
        Me.C1ThemeController1.SetTheme(Me.SplitContainer1.Panel2, "(default)")
        Me.SplitContainer1.Size = New System.Drawing.Size(521, 495)
        Me.SplitContainer1.SplitterDistance = 70
        Me.SplitContainer1.SplitterWidth = 1
        Me.SplitContainer1.TabIndex = 3
        Me.C1ThemeController1.SetTheme(Me.SplitContainer1, "(default)")
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.White
        Me.Label6.Location = New System.Drawing.Point(22, 37)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(162, 15)
        Me.Label6.TabIndex = 1
        Me.Label6.Text = "Select your settings for Notify"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.White
        Me.Label5.Location = New System.Drawing.Point(21, 13)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(76, 24)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Settings"
        '
        'SplitContainer2
        '
        Me.SplitContainer2.BackColor = System.Drawing.Color.White
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitContainer2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer))
        Me.SplitContainer2.IsSplitterFixed = True
        Me.SplitContainer2.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer2.Name = "SplitContainer2"
        Me.SplitContainer2.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.BackColor = System.Drawing.Color.White
        Me.SplitContainer2.Panel1.Controls.Add(Me.C1DockingTab1)
        Me.SplitContainer2.Panel1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer))
        Me.C1ThemeController1.SetTheme(Me.SplitContainer2.Panel1, "(default)")
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.SplitContainer2.Panel2.Controls.Add(Me.btnSave)
        Me.SplitContainer2.Panel2.Controls.Add(Me.btnCancel)
        Me.SplitContainer2.Size = New System.Drawing.Size(521, 424)
        Me.SplitContainer2.SplitterDistance = 372
        Me.SplitContainer2.TabIndex = 9
        Me.C1ThemeController1.SetTheme(Me.SplitContainer2, "(default)")
        '
        'frmSettings
        '
        Me.AcceptButton = Me.btnSave
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(521, 495)
        Me.Controls.Add(Me.SplitContainer1)
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSettings"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Settings"
        Me.C1ThemeController1.SetTheme(Me, "(default)")
        CType(Me.C1ThemeController1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.C1DockingTab1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.C1DockingTab1.ResumeLayout(False)
        Me.C1DockingTabPage1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.C1NumericEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        CType(Me.C1NumericEdit2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.dtpSchedule2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.C1DockingTabPage2.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        CType(Me.ProxyPort, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents C1ThemeController1 As C1.Win.C1Themes.C1ThemeController
    Friend WithEvents C1DockingTab1 As C1.Win.C1Command.C1DockingTab
    Friend WithEvents C1DockingTabPage1 As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents chkEnableSched As System.Windows.Forms.CheckBox
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents chkDebug As System.Windows.Forms.CheckBox
    Friend WithEvents C1DockingTabPage2 As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents ProxyPassword As System.Windows.Forms.TextBox
    Friend WithEvents ProxyUsername As System.Windows.Forms.TextBox
    Friend WithEvents HttpProxy As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents EnableSpeedLimit As System.Windows.Forms.CheckBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents ProxyPort As System.Windows.Forms.NumericUpDown
    Friend WithEvents ManualProxyConfig As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnExceptions As System.Windows.Forms.Button
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents chkDarkTheme As System.Windows.Forms.CheckBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents dtpSchedule2 As C1.Win.Calendar.C1DateEdit
    Friend WithEvents C1NumericEdit1 As C1.Win.C1Input.C1NumericEdit
    Friend WithEvents C1NumericEdit2 As C1.Win.C1Input.C1NumericEdit
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents chkMaterials As System.Windows.Forms.CheckBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents chkUseInitialZips As System.Windows.Forms.CheckBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents chkUseTestServers As System.Windows.Forms.CheckBox
    Friend WithEvents Label22 As Label
    Friend WithEvents chkisAnalyticsLocal As CheckBox
End Class
End Namespace
