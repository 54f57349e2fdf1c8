''' <summary>
''' Krankengeschichte on the sample entries of 02_schema.sql (patient 1: two entries) and the column titles of
''' 04_mahnung.sql.
''' </summary>
Public Class KrankengeschichteTests

    ''' <summary>Runs a call that shows a message box, answers it with result and returns its text.</summary>
    Friend Shared Function Answer(ByVal result As DialogResult, ByVal a As Action) As String
        ' Gives Nothing when no message box appeared before the call returned.
        Return Answers(a, result).FirstOrDefault
    End Function

    ''' <summary>Runs a call that shows message boxes, answers them with results in turn and returns their texts.</summary>
    Friend Shared Function Answers(ByVal a As Action, ParamArray results() As DialogResult) As List(Of String)
        Dim msgs As New List(Of String)
        ' The box just answered can still be among the open forms on the next tick while it
        ' closes, so it is skipped by reference.
        Dim last As Form = Nothing
        ' A Windows Forms timer ticks on the UI thread, so it fires while the modal box runs its
        ' own message loop inside a().
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               Dim f As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(x) x.GetType.Name = "MessageBoxForm" AndAlso x IsNot last)
                               If f Is Nothing Then Return
                               last = f
                               ' The text shown in the box is read from a non-public instance
                               ' field by reflection.
                               msgs.Add(CStr(f.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f)))
                               ' The n-th box found gets results(n-1): with Yes, OK the first box
                               ' is answered Yes and the second OK.
                               f.DialogResult = results(msgs.Count - 1)
                               ' Once every result is used the timer stops; if fewer boxes come
                               ' up, the Dispose below stops it.
                               If msgs.Count = results.Length Then t.Stop()
                           End Sub
        t.Start()
        a()
        t.Dispose()
        Return msgs
    End Function

    ''' <summary>Writes the rows loaded into db back as they were.</summary>
    Friend Shared Sub Restore(ByVal db As clsDB)
        ' Rows fresh from a load are Unchanged, so each is marked Modified and Update_Data writes
        ' the loaded values over whatever a test changed. For this reason db must be loaded before
        ' the test edits anything.
        For Each dr As DataRow In db.dsDaten.Tables(0).Rows
            dr.SetModified()
        Next
        db.Update_Data()
    End Sub

    ''' <summary>Patient 1's history in a shown form, its newest entry (2 Dentalhygiene) selected.</summary>
    Private Shared Function Open_KG(ByVal f As Form) As Krankengeschichte
        Dim kg As New Krankengeschichte With {.Dock = DockStyle.Fill}
        f.Controls.Add(kg)
        f.Show()
        kg.Patientnr = 1
        ' Bookmark 0 is the first grid row, where the newest entry is listed.
        kg.C1KG.Bookmark = 0
        Return kg
    End Function

    Private Shared Function Eintrag2() As clsDB
        Dim db As New clsDB
        ' The trailing 2 binds to @p0, so the snapshot holds the single row of entry 2.
        db.Get_Tabledata("kg", "", "select * from kg where nrkg=@p0", "", False, 2)
        Return db
    End Function

    <Fact>
    Public Sub A_saved_entry_appears_first_in_the_patients_history()
        Dim f As New Form
        Dim kg As New Krankengeschichte With {.Dock = DockStyle.Fill}
        f.Controls.Add(kg)
        ' The value -1 gives the cleanup delete a key even when the test fails before Get_DBKey
        ' runs.
        Dim neu As Integer = -1
        Try
            f.Show()
            kg.Patientnr = 1
            Assert.Equal(2, kg.C1KG.Splits(0).Rows.Count)
            Assert.Equal("Beschreibung", kg.C1KG.Columns("beschreibung").Caption)
            Assert.False(kg.C1KG.Splits(0).DisplayColumns("nrkg").Visible)

            ' This key is read before the save, and the new entry is expected to get exactly this
            ' key.
            neu = New clsDB().Get_DBKey("KG")
            kg.txtBeschreibung.Text = "Kontrolle"
            kg.txtBemerkung.Text = "ohne Befund"
            kg.btnSave.PerformClick()

            ' A successful save empties the input. The list then grows from two entries to three,
            ' with the new entry on top, and its fields load again when it is selected.
            Assert.Equal("", kg.txtBeschreibung.Text)
            Assert.Equal(3, kg.C1KG.Splits(0).Rows.Count)
            kg.C1KG.Bookmark = 0
            Assert.Equal(neu, CInt(kg.C1KG.Columns("nrkg").Value))
            Assert.Equal("Kontrolle", kg.txtBeschreibung.Text)
        Finally
            f.Close()
            ' This runs in Finally, so the inserted entry is removed even after a failed
            ' assertion.
            Call New clsDB().Exec_SQL("delete from kg where nrkg=@p0", neu)
        End Try
    End Sub

    <Fact>
    Public Sub Editing_an_entry_loads_it_and_saves_the_change_in_place()
        Dim f As New Form
        Dim alt = Eintrag2()
        Try
            Dim kg = Open_KG(f)
            ' The field is emptied first, so the next assertion shows that the edit command
            ' reloaded the text.
            kg.txtBeschreibung.Text = ""
            kg.EintragBearbeitenToolStripMenuItem.PerformClick()
            Assert.Equal("Dentalhygiene", kg.txtBeschreibung.Text)
            Assert.Equal("Änderungen speichern", kg.btnSave.Text)

            kg.txtBemerkung.Text = "Zahnfleisch ruhig"
            kg.btnSave.PerformClick()

            ' The caption goes back and the count stays at 2, so the entry was updated rather than
            ' added.
            Assert.Equal("Speichern", kg.btnSave.Text)
            Assert.Equal("", kg.txtBemerkung.Text)
            Assert.Equal(2, kg.C1KG.Splits(0).Rows.Count)
            ' A fresh load shows that the change reached the table and left the other column as it
            ' was.
            Dim neu = Eintrag2().dsDaten.Tables(0).Rows(0)
            Assert.Equal("Zahnfleisch ruhig", neu("bemerkung"))
            Assert.Equal("Dentalhygiene", neu("beschreibung"))
        Finally
            f.Close()
            Restore(alt)
        End Try
    End Sub

    <Fact>
    Public Sub Deleting_an_entry_asks_and_marks_it_inactive()
        Dim f As New Form
        Dim alt = Eintrag2()
        Try
            Dim kg = Open_KG(f)
            ' Answering No leaves the entry active.
            Assert.Equal("Eintrag wirklich löschen?", Answer(DialogResult.No, Sub() kg.EintragLöschenToolStripMenuItem.PerformClick()))
            Assert.True(CBool(Eintrag2().dsDaten.Tables(0).Rows(0)("aktiv")))

            ' Answering Yes clears aktiv both in the table and in grid row 0, so the entry is
            ' flagged rather than removed.
            Answer(DialogResult.Yes, Sub() kg.EintragLöschenToolStripMenuItem.PerformClick())
            Assert.False(CBool(Eintrag2().dsDaten.Tables(0).Rows(0)("aktiv")))
            Assert.False(CBool(kg.C1KG.Columns("aktiv").CellValue(0)))
        Finally
            f.Close()
            Restore(alt)
        End Try
    End Sub

    <Fact>
    Public Sub The_toolbar_button_empties_the_fields()
        Dim f As New Form
        Try
            Dim kg = Open_KG(f)
            ' Selecting the entry in Open_KG loaded its remark into the field.
            Assert.Equal("Zahnfleisch leicht gereizt", kg.txtBemerkung.Text)
            kg.EintragBearbeitenToolStripMenuItem.PerformClick()
            ' Edit mode is entered first, so this button both leaves edit mode and empties the
            ' fields, and it also sets the date to today.
            kg.ToolStripButton1.PerformClick()
            Assert.Equal("", kg.txtBeschreibung.Text)
            Assert.Equal("", kg.txtBemerkung.Text)
            Assert.Equal(Today, kg.dtDatum.Value.Date)
            ' the next save makes a new entry
            Assert.Equal("Speichern", kg.btnSave.Text)
        Finally
            f.Close()
        End Try
    End Sub

End Class
