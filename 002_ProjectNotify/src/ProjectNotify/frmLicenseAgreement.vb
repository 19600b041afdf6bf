Namespace ProjectNotify
''' <summary>
''' The licence agreement shown on first start: "I Accept" (Button1) answers OK, "Decline" answers
''' Cancel.
''' </summary>
Public Class frmLicenseAgreement

    Private Sub frmLicenseAgreement_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        txtAgreement.Text = "(The licence agreement's text stands here.)"
        txtAgreement.Select(0, 0)
    End Sub

End Class
End Namespace
