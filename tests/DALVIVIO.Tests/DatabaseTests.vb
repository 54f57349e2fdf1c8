Imports System.Data.SqlClient

''' <summary>
''' clsDB through the SQL Server stand-in, on the sample rows of 02_schema.sql (patients in name order 2 Beispiel,
''' 4 Keller, 3 Meier, 1 Muster, 5 Weber) and on own invoices and options with keys from 9001 that each test deletes.
''' </summary>
Public Class DatabaseTests
    Implements IDisposable

    Private ReadOnly db As New clsDB

    Public Sub Dispose() Implements IDisposable.Dispose
        db.Exec_SQL("delete from faktura where nrfaktura>=9000")
        db.Exec_SQL("delete from optionen where nroption>=9000 and nroption<9100")
        db.Dispose()
    End Sub

    Private Shared Function Faktura(Optional where As String = "where nrfaktura>=9000 order by nrfaktura") As DataTable
        Return New clsDB().Get_Tabledata("faktura", where).Tables(0)
    End Function

    Private Shared Function Patient(sql As String) As Integer()
        Return New clsDB().Get_Tabledata("Patient", "", sql).Tables(0).Rows.Cast(Of DataRow).Select(Function(r) CInt(r(0))).ToArray
    End Function

    <Fact>
    Public Sub Update_Data_inserts_updates_by_the_original_key_and_deletes_with_the_values_round_tripping()
        Dim t = db.Get_Tabledata("faktura", "where nrfaktura>=9000").Tables(0)
        Assert.Empty(t.Rows)
        t.Rows.Add(9001, 1, #1/15/2030 10:30:15 AM#, #12/31/2099#, 1234.56D)
        t.Rows(0)("mahnstop") = True
        db.Update_Data()
        Assert.Equal(DataRowState.Unchanged, t.Rows(0).RowState)

        Dim r = Faktura().Rows(0)
        Assert.Equal(Of Object)(True, r("mahnstop"))
        Assert.Equal(Of Object)(1234.56D, r("betrag"))
        Assert.Equal(Of Object)(#1/15/2030 10:30:15 AM#, r("fakturadatum"))
        Assert.True(IsDBNull(r("bezahlt_am")))

        ' the key moves away first, so the row added after it may take it
        t.Rows(0)(0) = 9002
        t.Rows.Add(9001, 2, Nothing, #12/31/2099#, -0.05D)
        db.Update_Data()
        Assert.Equal({9001, 9002}, Faktura().Rows.Cast(Of DataRow).Select(Function(x) CInt(x(0))).ToArray)
        Assert.Equal(Of Object)(1234.56D, Faktura("where nrfaktura=9002").Rows(0)("betrag"))
        Assert.Equal(Of Object)(-0.05D, Faktura("where nrfaktura=9001").Rows(0)("betrag"))

        t.Rows(1).Delete()
        t.Rows(0)("mahnstop") = False
        db.Update_Data()
        r = Assert.Single(Faktura().Rows.Cast(Of DataRow))
        Assert.Equal(Of Object)(9002, r(0))
        Assert.Equal(Of Object)(False, r("mahnstop"))
    End Sub

    <Fact>
    Public Sub Get_DBKey_is_one_above_the_highest_key_and_1_for_an_empty_table()
        Dim max As Integer = Faktura("order by nrfaktura desc").Rows(0)(0)
        Assert.Equal(max + 1, db.Get_DBKey("faktura"))
        db.Exec_SQL("insert into faktura (nrfaktura, faelligam) values (@p0, @p1)", 9005, #12/31/2099#)
        Assert.Equal(9006, db.Get_DBKey("faktura"))
        db.Exec_SQL("create table dbtest_leer (nr integer primary key, x text)")
        Try
            Assert.Equal(1, db.Get_DBKey("dbtest_leer"))
        Finally
            db.Exec_SQL("drop table dbtest_leer")
        End Try
    End Sub

    <Fact>
    Public Sub Get_Option_and_Get_SQL_give_the_text_or_an_empty_string()
        Assert.Equal("30", db.Get_Option(10011))
        Assert.Equal("20", db.Get_Option("10012", True))
        Assert.Equal("", db.Get_Option(9001))
        db.Exec_SQL("insert into optionen (nroption, wert) values (@p0, @p1)", 9001, DBNull.Value)
        Assert.Equal("", db.Get_Option(9001))
        Assert.StartsWith("Select top 1 * from privat", db.Get_SQL(10))
        Assert.Equal("", db.Get_SQL(9001))
    End Sub

    <Fact>
    Public Sub Search_finds_the_first_patient_by_name_first_name_place_or_number()
        Assert.Equal(2, db.Search("Patient", "  beispiel HANS "))
        Assert.Equal(5, db.Search("Patient", "Sophie"))
        Assert.Equal(4, db.Search("Patient", "luz"))
        Assert.Equal(1, db.Search("Patient", "1"))
        ' the template row 0 with its empty name is never found
        Assert.Equal(2, db.Search("Patient", ""))
        Assert.Equal(-1, db.Search("Patient", "O'Brien"))
    End Sub

    <Fact>
    Public Sub Exec_SQL_takes_its_values_as_parameters()
        db.Exec_SQL("insert into faktura (nrfaktura, faelligam, betrag, mahnstop, bezahlt_am) values (@p0, @p1, @p2, @p3, @p4)",
                    9001, #12/31/2099 11:59:58 PM#, 99.95D, True, DBNull.Value)
        db.Exec_SQL("insert into optionen (nroption, wert) values (@p0, @p1)", 9002, "O'Brien; -- Zürich")
        Dim r = Faktura().Rows(0)
        Assert.Equal(Of Object)(#12/31/2099 11:59:58 PM#, r("faelligam"))
        Assert.Equal(Of Object)(99.95D, r("betrag"))
        Assert.Equal(Of Object)(True, r("mahnstop"))
        Assert.True(IsDBNull(r("bezahlt_am")))
        Assert.Equal("O'Brien; -- Zürich", db.Get_Option(9002))
    End Sub

    <Fact>
    Public Sub Bad_SQL_and_a_taken_key_come_back_as_SqlException()
        Assert.Throws(Of SqlException)(Sub() db.Exec_SQL("update gibtsnicht set x=1"))
        Assert.Throws(Of SqlException)(Sub() db.Get_Tabledata("faktura", "", "select nichtda from faktura"))
        Dim t = db.Get_Tabledata("faktura", "where nrfaktura=1").Tables(0)
        t.Rows.Add(1)
        Assert.Throws(Of SqlException)(Sub() db.Update_Data())
        Assert.Equal(DataRowState.Added, t.Rows(1).RowState)
        Assert.Equal(Of Object)(180.5D, Faktura("where nrfaktura=1").Rows(0)("betrag"))
    End Sub

    <Fact>
    Public Sub Patients_TOP_1_statements_page_by_name_vorname_ort()
        Assert.Equal({2}, Patient("Select top 1 * from privat where nrprivat>0 order by name, vorname, ort,nrprivat"))
        Assert.Equal({5}, Patient(db.Get_SQL(10)))
        Dim weiter = Function(tstr As String, nr As Integer) Patient("Select top 1 * from privat where name <>'' and nrprivat>0 and name+vorname+ort>='" + tstr.Replace("'", "''") + "' and nrprivat<>" + nr.ToString + " order by name, vorname, ort, nrprivat")
        Dim zurueck = Function(tstr As String, nr As Integer) Patient("Select top 1 * from privat where name <>'' and nrprivat>0 and name+vorname+ort<='" + tstr.Replace("'", "''") + "' and nrprivat<>" + nr.ToString + " order by name desc, vorname desc, ort desc , nrprivat desc")
        Assert.Equal({4}, weiter("BeispielHansZürich", 2))
        Assert.Equal({4}, zurueck("MeierLauraBasel", 3))
        Assert.Equal({4}, weiter("D'Artagnan", 0))
        Assert.Empty(weiter("WeberSophieSt. Gallen", 5))
        Assert.Empty(zurueck("BeispielHansZürich", 2))
    End Sub

    <Fact>
    Public Sub Mahnungens_update_sets_mahnstop_with_getdate_and_a_NULL_number_changes_nothing()
        db.Exec_SQL("insert into faktura (nrfaktura, faelligam, mahnstop, mutiert_am, mutierer, mahndatum1, mahngebuehr1) values (9001, @p0, 0, @p1, 7, @p1, 10)", #12/31/2099#, #1/1/2000#)
        db.Exec_SQL("Update faktura set mutiert_am=getdate(), mutierer=" & ActUser.ToString & ", mahnstop=1 where nrfaktura=" & "9001")
        Dim r = Faktura().Rows(0)
        Assert.Equal(Of Object)(True, r("mahnstop"))
        Assert.Equal(Of Object)(1, r("mutierer"))
        Assert.InRange(CDate(r("mutiert_am")), Now.AddMinutes(-1), Now.AddMinutes(1))

        db.Exec_SQL("Update faktura set mutiert_am=getdate(), mutierer=" & ActUser.ToString & ", mahnstop=0 where nrfaktura=" & "NULL")
        Assert.Equal(Of Object)(True, Faktura().Rows(0)("mahnstop"))
        db.Exec_SQL("Update faktura set mutiert_am=getdate(), mutierer=" & ActUser.ToString & ", mahnstop=0 where nrfaktura=" & "9001")
        db.Exec_SQL("Update faktura set  mutiert_am=getdate(), mutierer=" & ActUser.ToString & ",mahndatum1=null, mahnfaelligkeit1=null,mahngebuehr1=0 where nrfaktura=" & "9001")
        r = Faktura().Rows(0)
        Assert.Equal(Of Object)(False, r("mahnstop"))
        Assert.True(IsDBNull(r("mahndatum1")))
        Assert.Equal(Of Object)(0D, r("mahngebuehr1"))
    End Sub
End Class
