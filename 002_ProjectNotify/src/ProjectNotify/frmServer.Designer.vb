Namespace ProjectNotify
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmServer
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.txtAddress = New System.Windows.Forms.TextBox()
        Me.txtSvrPort = New System.Windows.Forms.TextBox()
        Me.txtClientPort = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.C1ThemeController1 = New C1.Win.C1Themes.C1ThemeController()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.btnDefaultClientPort = New System.Windows.Forms.Button()
        Me.btnDefaultSvrPort = New System.Windows.Forms.Button()
        Me.btnDefaultIP = New System.Windows.Forms.Button()
        CType(Me.C1ThemeController1, System.ComponentModel.ISupportInitialize).BeginInit()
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
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.White
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(25, 27)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(61, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "IP Address:"
        Me.C1ThemeController1.SetTheme(Me.Label1, "(default)")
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
        Me.btnSave.Location = New System.Drawing.Point(311, 11)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(75, 23)
        Me.btnSave.TabIndex = 12
        Me.btnSave.Text = "Save"
        Me.C1ThemeController1.SetTheme(Me.btnSave, "(default)")
        Me.btnSave.UseVisualStyleBackColor = False
        '
        'txtAddress
        '
        Me.txtAddress.ForeColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer))
        Me.txtAddress.Location = New System.Drawing.Point(92, 24)
        Me.txtAddress.Name = "txtAddress"
        Me.txtAddress.Size = New System.Drawing.Size(192, 20)
        Me.txtAddress.TabIndex = 0
        Me.C1ThemeController1.SetTheme(Me.txtAddress, "(default)")
        '
        'txtSvrPort
        '
        Me.txtSvrPort.ForeColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer))
        Me.txtSvrPort.Location = New System.Drawing.Point(92, 53)
        Me.txtSvrPort.Name = "txtSvrPort"
        Me.txtSvrPort.Size = New System.Drawing.Size(192, 20)
        Me.txtSvrPort.TabIndex = 1
        Me.txtSvrPort.Text = "8730"
        Me.C1ThemeController1.SetTheme(Me.txtSvrPort, "(default)")
        '
        'txtClientPort
        '
        Me.txtClientPort.ForeColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer))
        Me.txtClientPort.Location = New System.Drawing.Point(92, 82)
        Me.txtClientPort.Name = "txtClientPort"
        Me.txtClientPort.Size = New System.Drawing.Size(192, 20)
        Me.txtClientPort.TabIndex = 2
        Me.txtClientPort.Text = "8731"
        Me.C1ThemeController1.SetTheme(Me.txtClientPort, "(default)")
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.White
        Me.Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(23, 56)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(63, 13)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Server Port:"
        Me.C1ThemeController1.SetTheme(Me.Label2, "(default)")
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.White
        Me.Label3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(28, 85)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(58, 13)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "Client Port:"
        Me.C1ThemeController1.SetTheme(Me.Label3, "(default)")
        '
        'Button1
        '
        Me.Button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button1.BackColor = System.Drawing.Color.FromArgb(CType(CType(115, Byte), Integer), CType(CType(81, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.Button1.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(115, Byte), Integer), CType(CType(81, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.Button1.FlatAppearance.CheckedBackColor = System.Drawing.Color.FromArgb(CType(CType(115, Byte), Integer), CType(CType(81, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.Button1.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(142, Byte), Integer))
        Me.Button1.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(106, Byte), Integer), CType(CType(68, Byte), Integer), CType(CType(184, Byte), Integer))
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button1.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Button1.Location = New System.Drawing.Point(230, 11)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 11
        Me.Button1.Text = "Add Firewall"
        Me.C1ThemeController1.SetTheme(Me.Button1, "(default)")
        Me.Button1.UseVisualStyleBackColor = False
        '
        'C1ThemeController1
        '
        Me.C1ThemeController1.Theme = "Notify"
        '
        'SplitContainer1
        '
        Me.SplitContainer1.BackColor = System.Drawing.Color.White
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitContainer1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer))
        Me.SplitContainer1.IsSplitterFixed = True
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.BackColor = System.Drawing.Color.White
        Me.SplitContainer1.Panel1.Controls.Add(Me.SplitContainer2)
        Me.SplitContainer1.Panel1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer))
        Me.C1ThemeController1.SetTheme(Me.SplitContainer1.Panel1, "(default)")
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.SplitContainer1.Panel2.Controls.Add(Me.Button1)
        Me.SplitContainer1.Panel2.Controls.Add(Me.btnSave)
        Me.SplitContainer1.Panel2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer))
        Me.SplitContainer1.Size = New System.Drawing.Size(398, 268)
        Me.SplitContainer1.SplitterDistance = 216
        Me.SplitContainer1.TabIndex = 14
        Me.C1ThemeController1.SetTheme(Me.SplitContainer1, "(default)")
        '
        'SplitContainer2
        '
        Me.SplitContainer2.BackColor = System.Drawing.Color.White
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer))
        Me.SplitContainer2.IsSplitterFixed = True
        Me.SplitContainer2.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer2.Name = "SplitContainer2"
        Me.SplitContainer2.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.BackColor = System.Drawing.Color.DimGray
        Me.SplitContainer2.Panel1.Controls.Add(Me.Label6)
        Me.SplitContainer2.Panel1.Controls.Add(Me.Label5)
        Me.SplitContainer2.Panel1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer))
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.BackColor = System.Drawing.Color.White
        Me.SplitContainer2.Panel2.Controls.Add(Me.btnDefaultClientPort)
        Me.SplitContainer2.Panel2.Controls.Add(Me.btnDefaultSvrPort)
        Me.SplitContainer2.Panel2.Controls.Add(Me.btnDefaultIP)
        Me.SplitContainer2.Panel2.Controls.Add(Me.Label1)
        Me.SplitContainer2.Panel2.Controls.Add(Me.txtAddress)
        Me.SplitContainer2.Panel2.Controls.Add(Me.Label3)
        Me.SplitContainer2.Panel2.Controls.Add(Me.txtSvrPort)
        Me.SplitContainer2.Panel2.Controls.Add(Me.txtClientPort)
        Me.SplitContainer2.Panel2.Controls.Add(Me.Label2)
        Me.SplitContainer2.Panel2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer))
        Me.C1ThemeController1.SetTheme(Me.SplitContainer2.Panel2, "(default)")
        Me.SplitContainer2.Size = New System.Drawing.Size(398, 216)
        Me.SplitContainer2.SplitterDistance = 82
        Me.SplitContainer2.TabIndex = 13
        Me.C1ThemeController1.SetTheme(Me.SplitContainer2, "(default)")
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.White
        Me.Label6.Location = New System.Drawing.Point(15, 43)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(331, 15)
        Me.Label6.TabIndex = 16
        Me.Label6.Text = "Set your connection info to the CI Library Warehouse service"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.White
        Me.Label5.Location = New System.Drawing.Point(14, 19)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(287, 24)
        Me.Label5.TabIndex = 15
        Me.Label5.Text = "Connect to CI Library Warehouse"
        '
        'btnDefaultClientPort
        '
        Me.btnDefaultClientPort.BackColor = System.Drawing.Color.FromArgb(CType(CType(115, Byte), Integer), CType(CType(81, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.btnDefaultClientPort.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(115, Byte), Integer), CType(CType(81, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.btnDefaultClientPort.FlatAppearance.CheckedBackColor = System.Drawing.Color.FromArgb(CType(CType(115, Byte), Integer), CType(CType(81, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.btnDefaultClientPort.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(142, Byte), Integer))
        Me.btnDefaultClientPort.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(106, Byte), Integer), CType(CType(68, Byte), Integer), CType(CType(184, Byte), Integer))
        Me.btnDefaultClientPort.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDefaultClientPort.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.btnDefaultClientPort.Location = New System.Drawing.Point(290, 80)
        Me.btnDefaultClientPort.Name = "btnDefaultClientPort"
        Me.btnDefaultClientPort.Size = New System.Drawing.Size(75, 23)
        Me.btnDefaultClientPort.TabIndex = 10
        Me.btnDefaultClientPort.Text = "Default"
        Me.C1ThemeController1.SetTheme(Me.btnDefaultClientPort, "(default)")
        Me.btnDefaultClientPort.UseVisualStyleBackColor = False
        '
        'btnDefaultSvrPort
        '
        Me.btnDefaultSvrPort.BackColor = System.Drawing.Color.FromArgb(CType(CType(115, Byte), Integer), CType(CType(81, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.btnDefaultSvrPort.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(115, Byte), Integer), CType(CType(81, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.btnDefaultSvrPort.FlatAppearance.CheckedBackColor = System.Drawing.Color.FromArgb(CType(CType(115, Byte), Integer), CType(CType(81, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.btnDefaultSvrPort.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(142, Byte), Integer))
        Me.btnDefaultSvrPort.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(106, Byte), Integer), CType(CType(68, Byte), Integer), CType(CType(184, Byte), Integer))
        Me.btnDefaultSvrPort.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDefaultSvrPort.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.btnDefaultSvrPort.Location = New System.Drawing.Point(290, 51)
        Me.btnDefaultSvrPort.Name = "btnDefaultSvrPort"
        Me.btnDefaultSvrPort.Size = New System.Drawing.Size(75, 23)
        Me.btnDefaultSvrPort.TabIndex = 9
        Me.btnDefaultSvrPort.Text = "Default"
        Me.C1ThemeController1.SetTheme(Me.btnDefaultSvrPort, "(default)")
        Me.btnDefaultSvrPort.UseVisualStyleBackColor = False
        '
        'btnDefaultIP
        '
        Me.btnDefaultIP.BackColor = System.Drawing.Color.FromArgb(CType(CType(115, Byte), Integer), CType(CType(81, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.btnDefaultIP.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(115, Byte), Integer), CType(CType(81, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.btnDefaultIP.FlatAppearance.CheckedBackColor = System.Drawing.Color.FromArgb(CType(CType(115, Byte), Integer), CType(CType(81, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.btnDefaultIP.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(79, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(142, Byte), Integer))
        Me.btnDefaultIP.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(106, Byte), Integer), CType(CType(68, Byte), Integer), CType(CType(184, Byte), Integer))
        Me.btnDefaultIP.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDefaultIP.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.btnDefaultIP.Location = New System.Drawing.Point(290, 22)
        Me.btnDefaultIP.Name = "btnDefaultIP"
        Me.btnDefaultIP.Size = New System.Drawing.Size(75, 23)
        Me.btnDefaultIP.TabIndex = 8
        Me.btnDefaultIP.Text = "Default"
        Me.C1ThemeController1.SetTheme(Me.btnDefaultIP, "(default)")
        Me.btnDefaultIP.UseVisualStyleBackColor = False
        '
        'frmServer
        '
        Me.AcceptButton = Me.btnSave
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(398, 268)
        Me.Controls.Add(Me.SplitContainer1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmServer"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Connection to CI Library Warehouse"
        Me.C1ThemeController1.SetTheme(Me, "(default)")
        Me.TopMost = True
        CType(Me.C1ThemeController1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.PerformLayout()
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        Me.SplitContainer2.Panel2.PerformLayout()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtAddress As System.Windows.Forms.TextBox
    Friend WithEvents txtSvrPort As System.Windows.Forms.TextBox
    Friend WithEvents txtClientPort As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents C1ThemeController1 As C1.Win.C1Themes.C1ThemeController
    Private WithEvents btnSave As System.Windows.Forms.Button
    Private WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents btnDefaultClientPort As System.Windows.Forms.Button
    Friend WithEvents btnDefaultSvrPort As System.Windows.Forms.Button
    Friend WithEvents btnDefaultIP As System.Windows.Forms.Button
End Class
End Namespace
