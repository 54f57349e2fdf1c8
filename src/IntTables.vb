''' <summary>
''' Lookups in the program's internal tables.
''' </summary>
Public Module IntTables
    ''' <summary>
    ''' Fills place and canton from the first row of table plz with this postcode. Nothing is
    ''' changed when the postcode is unknown; a database error is logged.
    ''' </summary>
    Public Sub Get_Ort_Kantton(ByVal plz As String, ByVal ort As Control, ByVal kanton As Control)
        Try
            Using con As New SqlClient.SqlConnection(My.Settings.ConnectionString)
                Dim cmd As New SqlClient.SqlCommand("select ort, kanton from plz where plz=@plz order by nrplz", con)
                cmd.Parameters.AddWithValue("@plz", plz.Trim)
                con.Open()
                Using rd As SqlClient.SqlDataReader = cmd.ExecuteReader()
                    If rd.Read() Then
                        ort.Text = rd("ort").ToString
                        kanton.Text = rd("kanton").ToString
                    End If
                End Using
            End Using
        Catch ex As Exception
            Dim log As New clsLog
            log.Writelog("IntTables.Get_Ort_Kantton: " & ex.Message, clsLog.Logtype.ApplError)
        End Try
    End Sub
End Module
