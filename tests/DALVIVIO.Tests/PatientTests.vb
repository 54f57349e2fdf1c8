Imports System.IO
Imports System.Reflection

''' <summary>
''' The patient window (Patient with PatientDetailsFirma and its tabs) on the sample patients of 02_schema.sql
''' and the tab rows of 06_patient.sql; in name order 2 Beispiel, 4 Keller, 3 Meier, 1 Muster, 5 Weber.
''' </summary>
Public Class PatientTests
    Implements IDisposable

    ''' <summary>
    ''' Shared by Value and by the cleanup statements within one test instance.
    ''' </summary>
    Private ReadOnly db As New clsDB

    Public Sub Dispose() Implements IDisposable.Dispose
        ' OpenForms is copied to a list first, since disposing a form removes it from OpenForms
        ' while the loop runs. This also disposes windows that the helpers never close.
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
            f.Dispose()
        Next
    End Sub

    Private Shared Function Open_Patient(ByVal nr As Integer) As Patient
        Dim f As New Patient
        ' The window is shown before PatientNr is set, which loads that patient.
        f.Show()
        f.PatientNr = nr
        Return f
    End Function

    Private Shared Sub Run_Private(ByVal o As Object, ByVal name As String, Optional ByVal e As EventArgs = Nothing)
        ' Event handlers take a sender and an e; sender is Nothing and e defaults to
        ' EventArgs.Empty, so a private handler runs without real input.
        o.GetType.GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(o, {Nothing, If(e, EventArgs.Empty)})
    End Sub

    Private Function Value(ByVal sql As String, ParamArray values() As Object) As Object
        db.Get_Tabledata("x", "", sql, "", False, values)
        ' Returns the first column of the first row; a query without rows makes this throw.
        Return db.dsDaten.Tables(0).Rows(0)(0)
    End Function

    <Fact>
    Public Sub The_window_opens_on_the_first_patient_and_browses_in_name_order()
        Dim main As New frmMain
        main.Show()
        Dim f = main.Open_Patient()
        ' The window opens on the first patient in name order, 2 Beispiel.
        Assert.Equal(2, f.PatientNr)
        Assert.Equal("2 Beispiel Hans Zürich", f.Text)
        Assert.Equal(f.Text, f.Label1.Text)
        ' 90 has the name, first name and place of 2, so it comes between 2 and 4
        db.Exec_SQL("insert into privat (nrprivat, name, vorname, ort, aktiv) values (@p0, @p1, @p2, @p3, @p4)", 90, "Beispiel", "Hans", "Zürich", True)
        Try
            ' Next walks from 2 to 90 to 4, and Previous walks back from 4 to 90 to 2.
            For Each nr In {90, 4}
                f.tsbtnnext.PerformClick()
                Assert.Equal(nr, f.PatientNr)
            Next
            For Each nr In {90, 2}
                f.tsbtprev.PerformClick()
                Assert.Equal(nr, f.PatientNr)
            Next
        Finally
            ' The row is deleted before the last-patient check, so 5 Weber is last again.
            db.Exec_SQL("delete from privat where nrprivat=@p0", 90)
        End Try
        f.tsbtnlast.PerformClick()
        Assert.Equal(5, f.PatientNr)
        ' Next on the last patient stays on that patient.
        f.tsbtnnext.PerformClick()
        Assert.Equal(5, f.PatientNr)
    End Sub

    <Fact>
    Public Sub Search_goes_to_the_first_match_and_keeps_the_patient_without_one()
        Dim f = Open_Patient(1)
        f.tstxtsuche.Text = "mei"
        ' Enter goes through the private KeyDown handler; "mei" finds 3 Meier when starting from
        ' patient 1.
        Run_Private(f, "tstxtsuche_KeyDown", New KeyEventArgs(Keys.Enter))
        Assert.Equal(3, f.PatientNr)
        f.tstxtsuche.Text = "Niemand"
        Run_Private(f, "tstxtsuche_KeyDown", New KeyEventArgs(Keys.Enter))
        ' A search term without a match leaves patient 3 shown.
        Assert.Equal(3, f.PatientNr)
    End Sub

    <Fact>
    Public Sub A_new_patient_is_made_from_the_template_which_stays()
        ' The key is read before the click, and the new patient is expected to get this key.
        Dim neu As Integer = db.Get_DBKey("privat")
        ' xmin is PostgreSQL's row-version column and changes whenever the row is updated. Equal
        ' values before and after therefore show that template row 0 was not written.
        Dim vorlage As Object = Value("select cast(xmin as text) from privat where nrprivat=0")
        Try
            Dim f = Open_Patient(1)
            f.tsbtnnew.PerformClick()
            Assert.Equal(neu, f.PatientNr)
            Assert.Equal(neu.ToString, f.PatientDetails1.txtnrprivat.Text)
            Assert.Equal(True, Value("select aktiv from privat where nrprivat=@p0", neu))
            ' The template keeps its empty name.
            Assert.Equal("", Value("select name from privat where nrprivat=0"))
            ' the template row itself is not written
            Assert.Equal(vorlage, Value("select cast(xmin as text) from privat where nrprivat=0"))
        Finally
            db.Exec_SQL("delete from privat where nrprivat=@p0", neu)
        End Try
    End Sub

    <Fact>
    Public Sub Edits_are_saved_and_leaving_asks_first()
        Dim f = Open_Patient(2)
        Try
            Assert.Equal("Herr", f.PatientDetails1.cbboxNrAnrede.Text)
            Assert.Equal("Beispiel Treuhand GmbH", f.PatientDetails1.cbboxNRArbeitgeber.Text)
            ' Address type item 1 is checked for patient 2.
            Assert.True(f.PatientDetails1.chklbAdresstyp.GetItemChecked(1))
            Assert.False(f.PatientDetails1.HasChanges)
            f.PatientDetails1.txtBemerkung.Text = "Nur nachmittags"
            Assert.True(f.PatientDetails1.HasChanges)
            ' With changes pending, leaving asks to save: Cancel keeps patient 2, while Yes saves
            ' and moves on to 4.
            Assert.Contains("speichern", KrankengeschichteTests.Answer(DialogResult.Cancel, Sub() f.tsbtnnext.PerformClick()))
            Assert.Equal(2, f.PatientNr)
            KrankengeschichteTests.Answer(DialogResult.Yes, Sub() f.tsbtnnext.PerformClick())
            Assert.Equal(4, f.PatientNr)
            Assert.Equal("Nur nachmittags", Value("select bemerkung from privat where nrprivat=2"))
            ' the empty Gültig bis stays empty; a date picked there is saved
            Assert.True(IsDBNull(Value("select gueltigbis from privat where nrprivat=2")))
            ' The date is picked on patient 4, now shown, and saved with the toolbar button.
            f.PatientDetails1.dtgueltigbis.Value = #12/31/2030#
            f.tsbtnSave.PerformClick()
            Assert.Equal(#12/31/2030#, CDate(Value("select gueltigbis from privat where nrprivat=4")).Date)
        Finally
            ' Puts patient 2's remark back and empties both Gültig bis dates.
            db.Exec_SQL("update privat set bemerkung=@p0 where nrprivat=2", "Bitte morgens aufbieten")
            db.Exec_SQL("update privat set gueltigbis=null where nrprivat in (2, 4)")
        End Try
    End Sub

    <Fact>
    Public Sub Postcode_fills_an_empty_place_and_salutation_makes_the_letter_salutation()
        Dim d = Open_Patient(1).PatientDetails1
        ' Postcode 6900 is entered while Bern is already in the place field, and a filled place is
        ' kept.
        d.txtPLZ.Text = "6900"
        Run_Private(d, "txtPLZ_Leave")
        Assert.Equal("Bern", d.txtOrt.Text)
        ' With the place empty, the postcode fills the place and the canton; an unknown postcode
        ' leaves the place empty.
        d.txtOrt.Text = ""
        Run_Private(d, "txtPLZ_Leave")
        Assert.Equal("Lugano", d.txtOrt.Text)
        Assert.Equal("TI", d.cbtxtboxKanton.Text)
        d.txtOrt.Text = ""
        d.txtPLZ.Text = "0000"
        Run_Private(d, "txtPLZ_Leave")
        Assert.Equal("", d.txtOrt.Text)

        ' Salutation 1 sets gender 2, and together with title 1 it builds the letter salutation
        ' when the salutation box is left.
        d.cbboxNrAnrede.SelectedValue = 1
        Assert.Equal(2, d.cbboxGeschlecht.SelectedValue)
        d.cbboxNRTitel.SelectedValue = 1
        Run_Private(d, "cbboxNrAnrede_Leave")
        Assert.Equal("Sehr geehrter Herr Dr. Muster", d.txtBriefanrede.Text)
        ' HasChanges is reset so the test's edits do not count as unsaved changes.
        d.HasChanges = False
    End Sub

    <Fact>
    Public Sub Imaging_writes_the_ini_file_or_names_the_missing_fields()
        ' Option 9998 gives the folder, and the file is named after the patient number.
        Dim ini As String = Path.Combine(db.Get_Option(9998), "2.ini")
        Try
            Dim f = Open_Patient(2)
            Assert.True(f.tsbtnVTX.Available)
            f.tsbtnVTX.PerformClick()
            Dim text As String = File.ReadAllText(ini)
            Assert.Contains("PATID=2", text)
            Assert.Contains("LASTNAME=Beispiel", text)
            Assert.Contains("SEX=M", text)
            ' Patient 0 is the template, whose name is empty, so required fields are missing.
            f.PatientNr = 0
            Assert.Contains("Pflichtfelder", KrankengeschichteTests.Answer(DialogResult.OK, Sub() f.btnVTX.PerformClick()))
            ' A missing street is reported too.
            db.Exec_SQL("update privat set strasse=null where nrprivat=2")
            f.PatientNr = 2
            Assert.Contains("Pflichtfelder", KrankengeschichteTests.Answer(DialogResult.OK, Sub() f.btnVTX.PerformClick()))

            ' An empty option 9999 hides both imaging buttons in a window opened after the change.
            db.Exec_SQL("update optionen set wert=@p0 where nroption=9999", "")
            f = Open_Patient(2)
            Assert.False(f.tsbtnVTX.Available)
            Assert.False(f.btnVTX.Visible)
        Finally
            db.Exec_SQL("update optionen set wert=@p0 where nroption=9999", "/bin/true")
            db.Exec_SQL("update privat set strasse=@p0 where nrprivat=2", "Seestrasse 5")
            ' File.Delete does nothing if the file was never written.
            File.Delete(ini)
        End Try
    End Sub

    <Fact>
    Public Sub Tabs_show_the_patients_rows_and_save_with_the_patient()
        Dim f = Open_Patient(2)
        Try
            ' These are the row counts of patient 2's sample rows in each tab, and the Dokumente
            ' tab is hidden.
            Assert.Equal(2, f.PatientAbrechnung1.DataGridView1.Rows.Count)
            Assert.Equal(1, f.Behandlung1.DataGridView1.Rows.Count)
            Assert.Equal(1, f.Finanzen1.DataGridView1.Rows.Count)
            Assert.Equal(0, f.Recall1.DataGridView1.Rows.Count)
            Assert.False(f.SuperTabControl1.Tabs("Dokumente").Visible)

            ' Setting values in the tab marks it changed. Saving the patient saves the tab and
            ' clears the flag, and 7 is then found as nrbehandler.
            f.Recall1.SetValues(#1/15/2030#, 2, 7)
            Assert.True(f.Recall1.HasChanges)
            f.tsbtnSave.PerformClick()
            Assert.False(f.Recall1.HasChanges)
            Assert.Equal(7, Value("select nrbehandler from recall where nrprivat=2 and datum='2030-01-15'"))
            ' Changing the patient reloads the tab, and patient 1 has one recall.
            f.PatientNr = 1
            Assert.Equal(1, f.Recall1.DataGridView1.Rows.Count)
            ' the open journal tab follows the patient
            f.SuperTabControl1.SelectedTab = f.SuperTabControl1.Tabs("Krankengeschichte")
            f.PatientNr = 4
            Assert.Equal(4, f.Krankengeschichte1.Patientnr)
        Finally
            db.Exec_SQL("delete from recall where nrprivat=@p0", 2)
        End Try
    End Sub

    <Fact>
    Public Sub Projektabrechnung_renames_and_hides_tabs()
        ' Applicationtype is global, so the Finally resets it to Nothing for later tests.
        Globals.Applicationtype = Globals.ApplicationTypes.Projektabrechnung
        ' An empty behandler and mutierer 7 check that loading copes with a null and still reaches
        ' the later fields.
        db.Exec_SQL("update privat set behandler=null, mutierer=7 where nrprivat=2")
        Try
            Dim f = Open_Patient(2)
            ' an empty Behandler leaves the item unchecked and the fields after it load
            Assert.False(f.PatientDetails1.chklbAdresstyp.GetItemChecked(0))
            Assert.Equal("7", f.PatientDetails1.txtMutierer.Text)
            ' Projektabrechnung renames the treatments tab, hides Recall and Abrechnung, and
            ' relabels the name field.
            Assert.Equal("Projekte", f.SuperTabControl1.Tabs("Behandlungen").Text)
            Assert.False(f.SuperTabControl1.Tabs("Recall").Visible)
            Assert.False(f.SuperTabControl1.Tabs("Abrechnung").Visible)
            Assert.Equal("Name/Firma", f.PatientDetails1.lblName.Text)
        Finally
            Globals.Applicationtype = Nothing
            ' Puts patient 2's behandler (False) and mutierer (1) back.
            db.Exec_SQL("update privat set behandler=@p0, mutierer=1 where nrprivat=2", False)
        End Try
    End Sub
End Class
