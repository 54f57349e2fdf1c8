' Displays one patient's KG table entries in a C1 grid, newest first, and lets the user add, edit,
' soft-delete and report on them. Setting Patientnr reloads the grid through Refresh_KG, and
' moving through grid rows copies the current entry into the edit controls. The caption of btnSave
' acts as the mode flag: "Änderungen speichern" updates the selected row, any other caption
' inserts a new one. Each load overwrites db.dsDaten, so every save reloads the grid afterwards.
Imports System.Data
Imports System.Data.OleDb
Imports Microsoft.VisualBasic
Imports Microsoft.VisualBasic.MsgBoxResult
Public Class Krankengeschichte
    Dim db As New clsDB
    Private m_patientnr As Integer
    Dim spalten As New Tabellenspalte
    ''' <summary>
    ''' Set while the grid is rebound so RowColChange ignores the row changes caused by reloading
    ''' and leaves the edit fields alone.
    ''' </summary>
    Dim onrefresh As Boolean = True

    Property Patientnr() As Integer
        Get
            Return m_patientnr
        End Get
        Set(ByVal value As Integer)
            m_patientnr = value
            ' Assigning the number reloads the grid at once, so it must be set before the grid
            ' shows anything useful.
            Refresh_KG
        End Set
    End Property

    Sub Refresh_KG()
        onrefresh = True
        ' Fetches only this patient's rows sorted by date descending; the result replaces whatever
        ' table the previous call left in db.dsDaten.
        db.Get_Tabledata("KG", "where nrprivat=" & Me.Patientnr.ToString & " order by datum desc", "", "", False, Nothing)
        ' Clearing the data source before assigning the new table makes the grid drop its old
        ' binding first.
        C1KG.DataSource = Nothing
        C1KG.DataSource = db.dsDaten.Tables(0)
        C1KG.DataMember = db.dsDaten.Tables(0).TableName
        spalten.Spaltentitel_aktualisieren(C1KG, db.dsDaten.Tables(0).TableName, db.dsDaten.Tables(0), True)
        C1KG.Splits(0).DisplayColumns("beschreibung").AutoSize()
        C1KG.Splits(0).DisplayColumns("bemerkung").AutoSize()
        onrefresh = False
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        ' The edit menu item sets this caption, and a successful update or ToolStripButton1 resets
        ' it to "Speichern".
        If btnSave.Text = "Änderungen speichern" Then
            ' Loads only the row whose nrkg is selected in the grid at save time; Rows(0) assumes
            ' that row exists.
            db.Get_Tabledata("KG", "", "Select * from kg where nrkg=" & Me.C1KG.Columns("nrkg").Value.ToString, "", False, Nothing)
            With db.dsDaten.Tables(0).Rows(0)
                .Item("datum") = Me.dtDatum.Value
                .Item("Beschreibung") = Me.txtBeschreibung.Text
                .Item("Bemerkung") = Me.txtBemerkung.Text
                .Item("mutiert_am") = Now()
                .Item("mutierer") = ActUser
            End With
            db.Update_Data()
            Refresh_KG()

            Me.dtDatum.Value = Now
            Me.txtBemerkung.Text = ""
            Me.txtBeschreibung.Text = ""
            Me.btnSave.Text = "Speichern"
        Else
            ' The key is fetched first, and the NRKG=0 query gives a KG table whose columns NewRow
            ' can copy.
            Dim id As Integer = db.Get_DBKey("KG")
            db.Get_Tabledata("KG", " where NRKG=0", "", "", False, Nothing)
            Dim dsNewrow As DataRow
            dsNewrow = db.dsDaten.Tables(0).NewRow
            ' Column 0 receives the new key from Get_DBKey.
            dsNewrow(0) = id
            dsNewrow("Erstellt_am") = Now()
            dsNewrow("mutiert_am") = Now()
            dsNewrow("mutierer") = ActUser
            dsNewrow("aktiv") = True
            dsNewrow("Datum") = Me.dtDatum.Value
            dsNewrow("nrprivat") = Me.Patientnr
            dsNewrow("Beschreibung") = Me.txtBeschreibung.Text
            dsNewrow("Bemerkung") = Me.txtBemerkung.Text
            dsNewrow("nrbehandlung") = 0
            db.dsDaten.Tables(0).Rows.Add(dsNewrow)
            db.Update_Data()
            db.Dispose()
            Me.dtDatum.Value = Now
            Me.txtBemerkung.Text = ""
            Me.txtBeschreibung.Text = ""
            Refresh_KG()
        End If
    End Sub

    Private Sub EintragBearbeitenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EintragBearbeitenToolStripMenuItem.Click
        Me.dtDatum.Value = Me.C1KG.Columns("Datum").Value
        Me.txtBemerkung.Text = Me.C1KG.Columns("Bemerkung").Value.ToString
        Me.txtBeschreibung.Text = Me.C1KG.Columns("Beschreibung").Value.ToString
        Me.btnSave.Text = "Änderungen speichern"
    End Sub

    Private Sub EintragLöschenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EintragLöschenToolStripMenuItem.Click
        ' Reading nrkg needs a current row, so an empty grid skips the prompt.
        If Me.C1KG.Splits(0).Rows.Count > 0 Then
            If MsgBox("Eintrag wirklich löschen?", vbYesNo) = vbYes Then
                db.Get_Tabledata("KG", "", "Select * from kg where nrkg=" & Me.C1KG.Columns("nrkg").Value.ToString, "", False, Nothing)
                With db.dsDaten.Tables(0).Rows(0)
                    ' Nothing is removed from the table: the row stays with aktiv False and a
                    ' change stamp.
                    .Item("aktiv") = False
                    .Item("mutiert_am") = Now()
                    .Item("mutierer") = ActUser
                End With
                db.Update_Data()
                Refresh_KG()
            End If
        End If
    End Sub

    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        Me.txtBemerkung.Text = ""
        Me.txtBeschreibung.Text = ""
        Me.dtDatum.Value = Now
        Me.btnSave.Text = "Speichern"
    End Sub

    Private Sub C1KG_RowColChange(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.RowColChangeEventArgs) Handles C1KG.RowColChange
        If onrefresh = True Then
            Exit Sub
        End If
        ' Errors while copying the current row into the controls are swallowed, so a value the
        ' controls cannot take leaves them unchanged.
        Try
            Me.dtDatum.Value = Me.C1KG.Columns("Datum").Value
            Me.txtBemerkung.Text = Me.C1KG.Columns("Bemerkung").Value.ToString
            Me.txtBeschreibung.Text = Me.C1KG.Columns("Beschreibung").Value.ToString
        Catch ex As Exception

        End Try
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim frm As New frmAuswertung
        frm.MdiParent = Me.ParentForm.MdiParent
        frm.Show()
        ' The report name comes from option 60000; parameter 2 is set and the report shown only
        ' when Findnode locates it.
        If frm.Findnode(db.Get_Option(60000, True)) = True Then
            '2. Patienten nr
            frm.Set_Propertiesvalue(2, CStr(Patientnr))
            frm.Show_Report("")
        End If
    End Sub
End Class
