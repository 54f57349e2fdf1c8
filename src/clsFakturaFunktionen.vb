''' <summary>
''' Functions of the invoices. Mahnung fills the reminder of a stage (template Mahnung1.frx to Mahnung3.frx in the
''' report folder of option 101) with the invoice and the patient's address. Options per stage: payment deadline in days
''' 10010 + stage, fee 10020 + stage.
''' </summary>
Public Class clsFakturaFunktionen
    ''' <summary>
    ''' Design opens the template in the designer, Vorschau shows the reminder; otherwise it is printed and the
    ''' stage is booked on the invoice (mahndatum, mahnfaelligkeit = now + deadline, mahngebuehr = fee).
    ''' </summary>
    Public Sub Mahnung(ByVal nrfaktura As String, ByVal Mahnstufe As Integer, ByVal Vorschau As Boolean, ByVal Design As Boolean)
        Dim nr As Integer = CInt(nrfaktura)
        Dim db As New clsDB
        Dim tage As Integer = Val(db.Get_Option(10010 + Mahnstufe))
        Dim gebuehr As Decimal = Val(db.Get_Option(10020 + Mahnstufe))
        Dim Daten As New DataSet
        Using con As New SqlClient.SqlConnection(My.Settings.ConnectionString)
            Dim da As New SqlClient.SqlDataAdapter("select f.*, a.anrede_d as anrede, p.name, p.vorname, p.coadresse, p.strasse, p.plz, p.ort, p.briefanrede " &
                "from faktura f join privat p on p.nrprivat=f.nrprivat left join anrede a on a.nranrede=p.nranrede where f.nrfaktura=@nr", con)
            da.SelectCommand.Parameters.AddWithValue("@nr", nr)
            da.Fill(Daten, "Daten")
        End Using
        Dim rg As DataRow = Daten.Tables(0).Rows(0)
        Dim bisher As Decimal = 0
        For i As Integer = 1 To Mahnstufe - 1
            If Not IsDBNull(rg("mahngebuehr" & i)) Then bisher += rg("mahngebuehr" & i)
        Next
        Dim frist As DateTime = Now.AddDays(tage)

        Dim vorlage As String = Path.Combine(db.Get_Option(101), "Mahnung" & Mahnstufe & ".frx")
        Using Report As New FastReport.Report
            Report.Load(vorlage)
            Report.RegisterData(Daten)
            Report.GetDataSource("Daten").Enabled = True
            Report.SetParameterValue("Absender", db.Get_Option(103))
            Report.SetParameterValue("Mahnstufe", Mahnstufe)
            Report.SetParameterValue("Mahndatum", Now.ToString("dd.MM.yyyy"))
            Report.SetParameterValue("Rechnungsdatum", Format(rg("fakturadatum"), "dd.MM.yyyy"))
            Report.SetParameterValue("Faellig_am", Format(rg("faelligam"), "dd.MM.yyyy"))
            Report.SetParameterValue("Betrag", Format(rg("betrag"), "#,##0.00"))
            Report.SetParameterValue("Gebuehren_bisher", bisher.ToString("#,##0.00"))
            Report.SetParameterValue("Mahngebuehr", gebuehr.ToString("#,##0.00"))
            Report.SetParameterValue("Total", (CDec(rg("betrag")) + bisher + gebuehr).ToString("#,##0.00"))
            Report.SetParameterValue("Zahlbar_bis", frist.ToString("dd.MM.yyyy"))
            If Design Then
                Report.Design()
            ElseIf Vorschau Then
                Report.Show()
            Else
                Report.Print()
                db.Exec_SQL("update faktura set mutiert_am=getdate(), mutierer=@p0, mahndatum" & Mahnstufe & "=@p1, mahnfaelligkeit" & Mahnstufe &
                    "=@p2, mahngebuehr" & Mahnstufe & "=@p3 where nrfaktura=@p4", ActUser, Now, frist, gebuehr, nr)
            End If
        End Using
        db.Dispose()
    End Sub
End Class
