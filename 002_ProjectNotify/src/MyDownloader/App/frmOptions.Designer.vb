Namespace MyDownloader.App
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOptions
    Inherits System.Windows.Forms.Form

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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.txtCatsLoc = New System.Windows.Forms.TextBox()
        Me.txtSymCatsLoc = New System.Windows.Forms.TextBox()
        Me.txtMfgLoc = New System.Windows.Forms.TextBox()
        Me.txtSymsLoc = New System.Windows.Forms.TextBox()
        Me.txtTempLoc = New System.Windows.Forms.TextBox()
        Me.txtMaxRate = New System.Windows.Forms.TextBox()
        Me.txtStartupDelay = New System.Windows.Forms.TextBox()
        Me.chkAutoDL = New System.Windows.Forms.CheckBox()
        Me.chkMinimize = New System.Windows.Forms.CheckBox()
        Me.chkEnableLimit = New System.Windows.Forms.CheckBox()
        Me.chkClientShowMapped = New System.Windows.Forms.CheckBox()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'the text boxes, each with its label on the left
        '
        Dim y As Integer = 12
        For Each t As Object() In {New Object() {txtCatsLoc, "ProjectSpec Catalogs:"}, New Object() {txtSymCatsLoc, "ProjectSymbols Catalogs:"}, New Object() {txtMfgLoc, "Mfg Support Files:"}, New Object() {txtSymsLoc, "Symbols:"}, New Object() {txtTempLoc, "Temp Location:"}, New Object() {txtMaxRate, "Max Rate (KB/s):"}, New Object() {txtStartupDelay, "Startup Delay (ms):"}}
            Dim txt As System.Windows.Forms.TextBox = CType(t(0), System.Windows.Forms.TextBox)
            Me.Controls.Add(New System.Windows.Forms.Label With {.Text = CStr(t(1)), .Location = New System.Drawing.Point(12, y + 3), .Size = New System.Drawing.Size(140, 13)})
            txt.Location = New System.Drawing.Point(158, y)
            txt.Size = New System.Drawing.Size(330, 20)
            Me.Controls.Add(txt)
            y += 26
        Next
        '
        'the check boxes
        '
        For Each c As Object() In {New Object() {chkAutoDL, "Download updates automatically"}, New Object() {chkMinimize, "Do not minimize while updating"}, New Object() {chkEnableLimit, "Enable download speed limit"}, New Object() {chkClientShowMapped, "Show mapped drives to programs run as administrator"}}
            Dim chk As System.Windows.Forms.CheckBox = CType(c(0), System.Windows.Forms.CheckBox)
            chk.Text = CStr(c(1))
            chk.Location = New System.Drawing.Point(158, y)
            chk.Size = New System.Drawing.Size(330, 20)
            Me.Controls.Add(chk)
            y += 24
        Next
        '
        'btnOK
        '
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Location = New System.Drawing.Point(332, y + 8)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.Text = "OK"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(413, y + 8)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.Text = "Cancel"
        '
        'frmOptions
        '
        Me.AcceptButton = Me.btnOK
        Me.CancelButton = Me.btnCancel
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(500, y + 42)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmOptions"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Options"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtCatsLoc As System.Windows.Forms.TextBox
    Friend WithEvents txtSymCatsLoc As System.Windows.Forms.TextBox
    Friend WithEvents txtMfgLoc As System.Windows.Forms.TextBox
    Friend WithEvents txtSymsLoc As System.Windows.Forms.TextBox
    Friend WithEvents txtTempLoc As System.Windows.Forms.TextBox
    Friend WithEvents txtMaxRate As System.Windows.Forms.TextBox
    Friend WithEvents txtStartupDelay As System.Windows.Forms.TextBox
    Friend WithEvents chkAutoDL As System.Windows.Forms.CheckBox
    Friend WithEvents chkMinimize As System.Windows.Forms.CheckBox
    Friend WithEvents chkEnableLimit As System.Windows.Forms.CheckBox
    Friend WithEvents chkClientShowMapped As System.Windows.Forms.CheckBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
End Class
End Namespace
