Namespace ProjectNotify
''' <summary>
''' Picks the enterprises the service leaves out. ent_exceptions brings the current list ("id|id");
''' on OK, ent_except holds one row (ID, ENT_NAME) per checked enterprise.
''' </summary>
Public Class frmEnterpriseExceptions
    Public ent_exceptions As String = ""
    Public ent_except As New DataTable

    Private Sub frmEnterpriseExceptions_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ent_except.Columns.Add("ID")
        ent_except.Columns.Add("ENT_NAME")
        Dim ids As New List(Of String)(ent_exceptions.Split({"|"c}, StringSplitOptions.RemoveEmptyEntries))

        ' The enterprises known to the service, then any excepted id it no longer lists.
        If Globals.ds IsNot Nothing Then
            For Each dr As DataRow In If(Globals.ds.ent_remote.Rows.Count > 0, Globals.ds.ent_remote, Globals.ds.ent_local).Rows
                ent_except.Rows.Add(dr("ID").ToString(), dr("ENT_NAME").ToString())
            Next
        End If
        For Each id As String In ids
            If ent_except.Select("ID='" & id.Replace("'", "''") & "'").Length = 0 Then ent_except.Rows.Add(id, id)
        Next

        For Each dr As DataRow In ent_except.Rows
            lstEnterprises.Items.Add(dr("ENT_NAME").ToString(), ids.Contains(dr("ID").ToString()))
        Next
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        ' Only the checked enterprises stay in the table the caller reads.
        For i As Integer = ent_except.Rows.Count - 1 To 0 Step -1
            If Not lstEnterprises.GetItemChecked(i) Then ent_except.Rows.RemoveAt(i)
        Next
    End Sub

End Class
End Namespace
