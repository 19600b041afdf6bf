Namespace ProjectNotify
''' <summary>
''' The licence agreement shown on first start: "I Accept" (Button1) answers OK, "Decline" answers
''' Cancel.
''' </summary>
Public Class frmLicenseAgreement

    Private Sub frmLicenseAgreement_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        txtAgreement.Text = "END USER LICENSE AGREEMENT" & vbCrLf & vbCrLf &
            "Notify and the data it installs are licensed, not sold. By clicking ""I Accept"" you agree to use the " &
            "software only with a valid license, not to copy, modify or distribute it, and that it is provided " &
            "without warranty of any kind." & vbCrLf & vbCrLf &
            "If you do not agree, click ""Decline"" and the program will close."
        txtAgreement.Select(0, 0)
    End Sub

End Class
End Namespace
