''' <summary>
''' Data access of all windows over SqlClient with My.Settings.ConnectionString. Get_Tabledata fills
''' dsDaten.Tables(0), with Parameter (a value or an array of values) as @p0, @p1, ...; Update_Data writes its
''' changes back to the table named there, by the key in column 0.
''' </summary>
Public Class clsDB
    Implements IDisposable

    Public dsDaten As New DataSet
    Private m_tablename As String = ""

    Private Function Open_Connection() As SqlClient.SqlConnection
        Dim con As New SqlClient.SqlConnection(My.Settings.ConnectionString)
        con.Open()
        Return con
    End Function

    Public Function Get_Tabledata(ByVal Tablename As String, Optional ByVal Where As String = "", Optional ByVal SQL As String = "",
                                  Optional ByVal Sort As String = "", Optional ByVal Schema As Boolean = False, Optional ByVal Parameter As Object = Nothing) As DataSet
        m_tablename = Tablename
        If SQL = "" Then SQL = "select * from " & Tablename & " " & Where & " " & Sort
        dsDaten = New DataSet
        Using con As SqlClient.SqlConnection = Open_Connection()
            Dim da As New SqlClient.SqlDataAdapter(New_Command(con, SQL, If(TypeOf Parameter Is Object(), Parameter, If(Parameter Is Nothing, {}, {Parameter}))))
            da.Fill(dsDaten, Tablename)
        End Using
        Return dsDaten
    End Function

    ''' <summary>
    ''' Changed rows are updated by their original key, added rows inserted and deleted rows deleted, in
    ''' the order of the table, so that a key moved away is free for a row added after it.
    ''' </summary>
    Public Sub Update_Data()
        Dim tbl As DataTable = dsDaten.Tables(0)
        Dim key As String = tbl.Columns(0).ColumnName
        Using con As SqlClient.SqlConnection = Open_Connection()
            For Each dr As DataRow In tbl.Rows.Cast(Of DataRow).ToList
                Dim cmd As New SqlClient.SqlCommand("", con)
                Dim cols As New List(Of String)
                Select Case dr.RowState
                    Case DataRowState.Modified, DataRowState.Added
                        For Each dc As DataColumn In tbl.Columns
                            cols.Add(dc.ColumnName)
                            Add_Parameter(cmd, "@p" & dc.Ordinal, dc.DataType, dr(dc))
                        Next
                        If dr.RowState = DataRowState.Added Then
                            cmd.CommandText = "insert into " & m_tablename & " (" & String.Join(",", cols) & ") values (" &
                                String.Join(",", cols.Select(Function(c, i) "@p" & i)) & ")"
                        Else
                            cmd.CommandText = "update " & m_tablename & " set " & String.Join(",", cols.Select(Function(c, i) c & "=@p" & i)) & " where " & key & "=@key"
                            Add_Parameter(cmd, "@key", tbl.Columns(0).DataType, dr(0, DataRowVersion.Original))
                        End If
                    Case DataRowState.Deleted
                        cmd.CommandText = "delete from " & m_tablename & " where " & key & "=@key"
                        Add_Parameter(cmd, "@key", tbl.Columns(0).DataType, dr(0, DataRowVersion.Original))
                    Case Else
                        Continue For
                End Select
                cmd.ExecuteNonQuery()
            Next
        End Using
        tbl.AcceptChanges()
    End Sub

    Private Sub Add_Parameter(ByVal cmd As SqlClient.SqlCommand, ByVal name As String, ByVal type As Type, ByVal value As Object)
        Dim p As SqlClient.SqlParameter = cmd.Parameters.AddWithValue(name, value)
        Select Case Type.GetTypeCode(type)
            Case TypeCode.Int16, TypeCode.Int32
                p.SqlDbType = SqlDbType.Int
            Case TypeCode.Int64
                p.SqlDbType = SqlDbType.BigInt
            Case TypeCode.Boolean
                p.SqlDbType = SqlDbType.Bit
            Case TypeCode.Decimal
                p.SqlDbType = SqlDbType.Decimal
            Case TypeCode.Double, TypeCode.Single
                p.SqlDbType = SqlDbType.Float
            Case TypeCode.DateTime
                p.SqlDbType = SqlDbType.DateTime
            Case Else
                p.SqlDbType = SqlDbType.NVarChar
        End Select
    End Sub

    ''' <summary>A command whose values are the parameters @p0, @p1, ...</summary>
    Private Function New_Command(ByVal con As SqlClient.SqlConnection, ByVal sql As String, ByVal values() As Object) As SqlClient.SqlCommand
        Dim cmd As New SqlClient.SqlCommand(sql, con)
        For i As Integer = 0 To values.Length - 1
            cmd.Parameters.AddWithValue("@p" & i, values(i))
        Next
        Return cmd
    End Function

    Private Function Get_Value(ByVal sql As String, ParamArray values() As Object) As Object
        Using con As SqlClient.SqlConnection = Open_Connection()
            Return New_Command(con, sql, values).ExecuteScalar()
        End Using
    End Function

    ''' <summary>The next free key of a table: one above the highest value of its key column.</summary>
    ''' <remarks>dsDaten and the table that Update_Data writes stay as they are.</remarks>
    Public Function Get_DBKey(ByVal Tablename As String) As Integer
        Dim schema As New DataTable
        Using con As SqlClient.SqlConnection = Open_Connection()
            Call New SqlClient.SqlDataAdapter("select * from " & Tablename & " where 1=0", con).Fill(schema)
        End Using
        Return Get_Value("select coalesce(max(" & schema.Columns(0).ColumnName & "),0)+1 from " & Tablename)
    End Function

    Public Function Get_Option(ByVal nr As Object, Optional ByVal Mandantenabhaengig As Boolean = True) As String
        Dim v As Object = Get_Value("select wert from optionen where nroption=@p0", CInt(nr))
        If v Is Nothing OrElse IsDBNull(v) Then Return ""
        Return v.ToString
    End Function

    Public Function Get_SQL(ByVal nr As Integer) As String
        Dim v As Object = Get_Value("select sqltext from sqlstatements where nrsql=@p0", nr)
        If v Is Nothing OrElse IsDBNull(v) Then Return ""
        Return v.ToString
    End Function

    ''' <summary>
    ''' The first patient (in name order) whose name, first name, both or place starts with the text, or
    ''' whose number it is; -1 when none matches.
    ''' </summary>
    Public Function Search(ByVal Tablename As String, ByVal Suchtext As String) As Integer
        Dim v As Object = Get_Value("select top 1 nrprivat from privat where nrprivat>0 and (upper(name) like @p0 or upper(vorname) like @p0 " &
            "or upper(name+' '+vorname) like @p0 or upper(ort) like @p0 or cast(nrprivat as varchar(20))=@p1) order by name, vorname, ort, nrprivat",
            UCase(Suchtext.Trim) & "%", Suchtext.Trim)
        If v Is Nothing OrElse IsDBNull(v) Then Return -1
        Return v
    End Function

    Public Sub Exec_SQL(ByVal sql As String, ParamArray values() As Object)
        Using con As SqlClient.SqlConnection = Open_Connection()
            New_Command(con, sql, values).ExecuteNonQuery()
        End Using
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        dsDaten.Dispose()
    End Sub
End Class
