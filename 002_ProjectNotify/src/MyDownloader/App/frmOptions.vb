Imports Microsoft.Win32

Namespace MyDownloader.App

''' <summary>
''' Options: the four data paths of the pointer INIs, the temp folder, the speed limit and the
''' startup delay. frmMain's Options item writes them back when the dialog closes with OK.
''' </summary>
Public Class frmOptions
    ''' <summary>True when mapped drives were enabled for elevated programs as the form opened.</summary>
    Public enableMappedDrives As Boolean

    Private Sub frmOptions_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        clsVars.GetPaths()
        txtCatsLoc.Text = clsVars.pscat
        txtSymCatsLoc.Text = clsVars.pscad
        txtMfgLoc.Text = clsVars.psmfg
        txtSymsLoc.Text = clsVars.pssym
        txtTempLoc.Text = My.Settings.dllocation
        txtMaxRate.Text = CStr(CInt(My.Settings.maxrate) \ 1024)
        txtStartupDelay.Text = CStr(My.Settings.startupdelay)
        chkAutoDL.Checked = My.Settings.autodl
        chkMinimize.Checked = My.Settings.askminimize
        chkEnableLimit.Checked = My.Settings.enablelimit
        Dim key As RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Policies\System")
        enableMappedDrives = key IsNot Nothing AndAlso CStr(key.GetValue("EnableLinkedConnections", "0")) = "1"
        chkClientShowMapped.Checked = enableMappedDrives
    End Sub
End Class

End Namespace
