''' <summary>
''' Patient picker: lists the patients whose name, first name or both start with the typed text; the chosen
''' patient's number stands in TextBox1 when the dialog ends with OK (button or double click).
''' </summary>
Public Class FrmSearchDialog

    Private Sub Suchen()
        Dim t As New DataTable
        Using da As New SqlClient.SqlDataAdapter("select nrprivat, name, vorname, ort from privat where nrprivat>0 and (upper(name) like @p0 " &
                "or upper(vorname) like @p0 or upper(name+' '+vorname) like @p0) order by name, vorname, ort, nrprivat", My.Settings.ConnectionString)
            da.SelectCommand.Parameters.AddWithValue("@p0", UCase(Trim(txtName.Text)) & "%")
            da.Fill(t)
        End Using
        DataGridView1.DataSource = t
    End Sub

    Private Sub FrmSearchDialog_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Suchen()
    End Sub

    Private Sub txtName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtName.TextChanged
        Suchen()
    End Sub

    Private Sub DataGridView1_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView1.SelectionChanged
        If DataGridView1.CurrentRow IsNot Nothing Then TextBox1.Text = DataGridView1.CurrentRow.Cells(0).Value.ToString
    End Sub

    Private Sub DataGridView1_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        If e.RowIndex >= 0 Then Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub
End Class
