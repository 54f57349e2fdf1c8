''' <summary>
''' A grid editor of one table: get_data loads Tablename (or the rows of SQL, with Parameter as @p0)
''' through clsDB, Neu adds a row under the next key, Speichern writes the changes back, Neu laden drops
''' unsaved edits. A new row takes the values of the column=number and column=@p0 conditions of SQL
''' (nrprivat=5, aktiv=1), so it stays in the selection. Connectionstring is kept for the designers only; the
''' data goes through clsDB and My.Settings.ConnectionString.
''' </summary>
Public Class clsStammdaten_flat
    Private db As New clsDB
    Private bs As New BindingSource

    Public Property Tablename As String
    Public Property SQL As String = ""
    Public Property Parameter As Object
    Public Property Connectionstring As String

    Public Sub get_data()
        db.Get_Tabledata(Tablename, "", SQL, "", False, Parameter)
        bs.DataSource = db.dsDaten.Tables(0)
        DataGridView1.DataSource = bs
    End Sub

    ''' <summary>Whether the loaded rows hold unsaved edits; set to False, it drops them.</summary>
    Public Property HasChanges() As Boolean
        Get
            If bs.DataSource Is Nothing Then Return False
            DataGridView1.EndEdit()
            bs.EndEdit()
            Return db.dsDaten.Tables(0).GetChanges() IsNot Nothing
        End Get
        Set(ByVal value As Boolean)
            If value = False AndAlso bs.DataSource IsNot Nothing Then
                bs.CancelEdit()
                db.dsDaten.Tables(0).RejectChanges()
            End If
        End Set
    End Property

    Public Function Add_Row() As DataRow
        Dim tbl As DataTable = db.dsDaten.Tables(0)
        Dim row As DataRow = tbl.NewRow()
        row(0) = db.Get_DBKey(Tablename)
        For Each r As DataRow In tbl.Rows
            If r.RowState <> DataRowState.Deleted Then row(0) = Math.Max(CInt(row(0)), CInt(r(0)) + 1)
        Next
        For Each m As System.Text.RegularExpressions.Match In System.Text.RegularExpressions.Regex.Matches(SQL, "(\w+)\s*=\s*(\d+|@p0\b)")
            Dim dc As DataColumn = tbl.Columns(m.Groups(1).Value)
            If dc Is Nothing OrElse dc Is tbl.Columns(0) Then Continue For
            Dim v As String = If(m.Groups(2).Value = "@p0", CStr(Parameter), m.Groups(2).Value)
            If dc.DataType Is GetType(Boolean) Then row(dc) = v <> "0" Else row(dc) = Convert.ChangeType(v, dc.DataType)
        Next
        If tbl.Columns.Contains("erstellt_am") Then row("erstellt_am") = Now
        If tbl.Columns.Contains("mutiert_am") Then row("mutiert_am") = Now
        If tbl.Columns.Contains("mutierer") Then row("mutierer") = Globals.ActUser
        If tbl.Columns.Contains("aktiv") AndAlso IsDBNull(row("aktiv")) Then row("aktiv") = True
        tbl.Rows.Add(row)
        bs.Position = bs.Find(tbl.Columns(0).ColumnName, row(0))
        Return row
    End Function

    Public Sub Save_Data()
        Try
            DataGridView1.EndEdit()
            bs.EndEdit()
            db.Update_Data()
            get_data()
        Catch ex As Exception
            MsgBox("Speichern nicht möglich: " & ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        If bs.DataSource IsNot Nothing Then Add_Row()
    End Sub

    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        Save_Data()
    End Sub

    Private Sub ToolStripButton5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton5.Click
        get_data()
    End Sub
End Class
