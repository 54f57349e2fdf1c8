''' <summary>
''' Krankengeschichte on the sample entries of 02_schema.sql (patient 1: two entries) and the column titles of
''' 04_mahnung.sql.
''' </summary>
Public Class KrankengeschichteTests

    <Fact>
    Public Sub A_saved_entry_appears_first_in_the_patients_history()
        Dim f As New Form
        Dim kg As New Krankengeschichte With {.Dock = DockStyle.Fill}
        f.Controls.Add(kg)
        Dim neu As Integer = -1
        Try
            f.Show()
            kg.Patientnr = 1
            Assert.Equal(2, kg.C1KG.Splits(0).Rows.Count)
            Assert.Equal("Beschreibung", kg.C1KG.Columns("beschreibung").Caption)
            Assert.False(kg.C1KG.Splits(0).DisplayColumns("nrkg").Visible)

            neu = New clsDB().Get_DBKey("KG")
            kg.txtBeschreibung.Text = "Kontrolle"
            kg.txtBemerkung.Text = "ohne Befund"
            kg.btnSave.PerformClick()

            Assert.Equal("", kg.txtBeschreibung.Text)
            Assert.Equal(3, kg.C1KG.Splits(0).Rows.Count)
            kg.C1KG.Bookmark = 0
            Assert.Equal(neu, CInt(kg.C1KG.Columns("nrkg").Value))
            Assert.Equal("Kontrolle", kg.txtBeschreibung.Text)
        Finally
            f.Close()
            Call New clsDB().Exec_SQL("delete from kg where nrkg=@p0", neu)
        End Try
    End Sub

    <Fact>
    Public Sub Column_titles_hide_an_unknown_column_only_when_asked()
        Dim t As New DataTable("KG")
        t.Columns.Add("nrkg") : t.Columns.Add("datum") : t.Columns.Add("extra")
        Dim g As New C1.Win.C1TrueDBGrid.C1TrueDBGrid With {.DataSource = t}
        Dim spalten As New Tabellenspalte

        spalten.Spaltentitel_aktualisieren(g, "KG", t)
        Assert.Equal("Datum", g.Columns("datum").Caption)
        Assert.False(g.Splits(0).DisplayColumns("nrkg").Visible)
        Assert.True(g.Splits(0).DisplayColumns("extra").Visible)

        Dim ds As New DataSet
        ds.Tables.Add(t)
        spalten.Spaltentitel_aktualisieren(g, "KG", ds, True)
        Assert.False(g.Splits(0).DisplayColumns("extra").Visible)
        Assert.True(g.Splits(0).DisplayColumns("datum").Visible)
    End Sub
End Class
