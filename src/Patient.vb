' Shows one patient record from the privat table across tabbed child controls. The user can
' search, step first/last/next/previous, create a record, and export the record to an external
' program through an INI file. Every change of patient runs through the PatientNr setter, which
' pushes the number into the child controls. The navigation buttons first call Check_Changes, so
' unsaved edits can be kept or the move cancelled. Save and name-change notices travel over the
' shared Globals.EVH object, and the handlers here ignore events for other patient numbers.
Imports DevComponents.DotNetBar

Public Class Patient

  ''' <summary>
  ''' Written only by the PatientNr setter, before the child controls receive the number.
  ''' </summary>
  Private m_nrpatient As Integer

  Public Property PatientNr() As Integer
    Get
      PatientNr = m_nrpatient
    End Get
    Set(ByVal value As Integer)

      Cursor = Cursors.WaitCursor
      ' OnLoad stays True while the number is pushed into the child controls. The journal control
      ' is set here only while its tab is open; otherwise it gets the number when its tab is selected.
      Globals.OnLoad = True

      m_nrpatient = value
      PatientDetails1.PatientNr = value
      PatientAbrechnung1.PatientNr = value
      Behandlung1.PatientNr = value
      Finanzen1.Patientnr = value
      Recall1.Patientnr = value
      ClsDokumente1.Patientnr = value
      If SuperTabControl1.SelectedTab.Name = "Krankengeschichte" Then Krankengeschichte1.Patientnr = value
      Globals.OnLoad = False
      Cursor = Cursors.Default

    End Set
  End Property

  ''' <summary>
  ''' Holds the application-wide event object from Globals.EVH. WithEvents lets the Handles evh.*
  ''' clauses below subscribe, so this form also receives events raised elsewhere for other
  ''' patients.
  ''' </summary>
  Private WithEvents evh As Generic_Event_Handler = Globals.EVH

#Region "Form handling"

  Private Sub SchliessenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    Me.Close()
  End Sub

  Private Sub Patient_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
    ' Cancelling the close keeps the form open when the user picks Cancel in the save prompt.
    If Check_Changes() = False Then
      e.Cancel = True
    End If

  End Sub

  ''' <summary>
  ''' Returns True when the caller may go on and False when it must stop. Only PatientDetails1 and
  ''' PatientAbrechnung1 are checked; with no changes, True comes back without a prompt. Yes runs
  ''' save_data first, No discards, and Cancel gives False. The close handler and the four
  ''' navigation buttons depend on this result.
  ''' </summary>
  Public Function Check_Changes()
    Dim bhas_changes As Boolean

    bhas_changes = False

    If PatientDetails1.HasChanges = True Then bhas_changes = True
    If PatientAbrechnung1.HasChanges = True Then bhas_changes = True

    If bhas_changes Then
      Select Case MsgBox("Daten wurden verändert. Änderungen speichern?", vbQuestion + vbYesNoCancel)
        Case vbCancel
          Check_Changes = False
          Exit Function
        Case vbNo
          Check_Changes = True
          Exit Function
        Case vbYes
          save_data()
          Check_Changes = True
          Exit Function
        Case Else
          Exit Function
      End Select
    End If
    Check_Changes = True
  End Function

#End Region


  Private Sub Patient_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    Select Case Globals.Funktionsstufe
      Case 2
      Case Else
    End Select

    If Globals.License.DMS = False Then
      SuperTabControl1.Tabs("Dokumente").Visible = False
    End If


    Dim db As New clsDB
    ' Option 9999 is also the program path used in tsbtnVTX_Click. When it is empty, both export
    ' buttons are hidden.
    If db.Get_Option(9999, True) = "" Then
      tsbtnVTX.Visible = False
      btnVTX.Visible = False
    Else
      tsbtnVTX.Visible = True
      btnVTX.Visible = True
    End If
    db.Dispose()

    Dim db1 As New clsDB
    ' In the Projektabrechnung application type the treatment tab is relabelled "Projekte" and the
    ' Recall and Abrechnung tabs are hidden.
    If Globals.Applicationtype = Globals.ApplicationTypes.Projektabrechnung Then
      PatientDetails1.Label13.Visible = False
      'Patient - Projektabrechnung
      SuperTabControl1.Tabs("Behandlungen").Text = "Projekte"
      SuperTabControl1.Tabs("Recall").Visible = False
      SuperTabControl1.Tabs("Abrechnung").Visible = False
      PatientDetails1.lblName.Text = "Name/Firma"

    End If


    Dim option60020 As String = db1.Get_Option("60020", True)
    db1.Dispose()
    ' UCase makes the test case-insensitive, so "false", "False" and "FALSE" all end Load here.
    If UCase(option60020) = "FALSE" Then Exit Sub

    Try
    Catch ex As Exception
    End Try

  End Sub

  Private Sub ToolStripButton6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbtnSave.Click

    save_data()

  End Sub

  Private Sub tsbtnquit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbtnquit.Click
    Me.Close()
  End Sub

  Private Sub tstxtsuche_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles tstxtsuche.KeyDown

    ' Enter runs the search. A result of -1 is treated as no match, and the current patient stays
    ' loaded. Refresh_Grid is called here while the documents tab shows, on top of the number the
    ' setter already passed.
    If e.KeyCode = Keys.Enter Then
      Dim db As New clsDB
      Dim nr As Integer = db.Search("Patient", tstxtsuche.Text)
      If nr <> -1 Then PatientNr = nr
      If Me.SuperTabControl1.SelectedTab.Name = "Dokumente" Then
        Me.ClsDokumente1.Patientnr = Me.PatientNr
        Me.ClsDokumente1.Refresh_Grid()
      End If
      db.Dispose()
    End If

  End Sub

  Private Sub evh_PatName_Changed(ByVal name As String, ByVal nr As Integer) Handles evh.PatName_Changed
    ' The caption changes only for this form's own patient, but Label1 is refreshed from
    ' PatientDetails1 on every PatName_Changed event.
    If nr = Me.PatientNr Then Me.Text = name
    Label1.Text = PatientDetails1.Patientname
    ' Centres Label1 and shifts it 8 pixels left. With a form 800 wide and a label 200 wide, Left
    ' = 400 - 8 - 100 = 292.
    Label1.Left = Me.Width / 2 - 8 - (Label1.Width / 2)
  End Sub


  Private Sub BeendenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BeendenToolStripMenuItem.Click
    Me.Close()
  End Sub

  ''' <summary>
  ''' Raises PatSaved on the shared handler with the current number. This form itself reacts only in
  ''' evh_PatSaved, by refreshing the caption and Label1.
  ''' </summary>
  Private Sub save_data()
    evh.Fire_PatSaved(PatientNr)
  End Sub


  Private Sub evh_PatSaved(ByVal Nr As Integer) Handles evh.PatSaved
    ' Events raised through the shared handler for other patients are ignored.
    If PatientNr = Nr Then
      Me.Text = PatientDetails1.Patientname
      Label1.Text = PatientDetails1.Patientname

    End If

  End Sub

#Region "Recordhandling"

  Public Sub tsbtnfirst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbtnfirst.Click
    If Check_Changes() = False Then Exit Sub

    Dim db As New clsDB
    ' nrprivat>0 excludes the number-0 row that serves as the template for new records. The sort
    ' matches the next/previous queries, and Item(0) of the first row is taken as the patient
    ' number.
    db.Get_Tabledata("Patient", "", "Select top 1 * from privat where nrprivat>0 order by name, vorname, ort,nrprivat", "", False, Nothing)
    Me.PatientNr = db.dsDaten.Tables(0).Rows(0).Item(0)
    db.Dispose()

  End Sub

  Private Sub tsbtnlast_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbtnlast.Click

    If Check_Changes() = False Then Exit Sub

    Dim db As New clsDB
    ' The query text comes from db.Get_SQL(10); the first column of its first row becomes the new
    ' patient number.
    db.Get_Tabledata("Patient", "", db.Get_SQL(10), "", False, Nothing)
    Me.PatientNr = db.dsDaten.Tables(0).Rows(0).Item(0)
    db.Dispose()

  End Sub

  Private Sub tsbtnnext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbtnnext.Click

    If Check_Changes() = False Then Exit Sub

    Dim db As New clsDB

    Try
      Me.Cursor = Cursors.WaitCursor

      ' Reloads the current record to build the sort key. ToString turns a null Name, Vorname or
      ' Ort into an empty string.
      db.Get_Tabledata("Patient", "", "select * from privat where nrprivat=" + Me.PatientNr.ToString, "", False, Nothing)
      Dim tstr As String = ""
      tstr += db.dsDaten.Tables(0).Rows(0)("Name").ToString
      tstr += db.dsDaten.Tables(0).Rows(0)("Vorname").ToString
      tstr += db.dsDaten.Tables(0).Rows(0)("ort").ToString
      ' Finds the next patient by the concatenated key name+vorname+ort, for example
      ' "Muster"+"Anna"+"Bern" gives "MusterAnnaBern". Patients with the same key follow in
      ' number order. Rows with an empty name or nrprivat<=0 are skipped.
      db.Get_Tabledata("Patient", "", "Select top 1 * from privat where name <>'' and nrprivat>0 and (name+vorname+ort>@p0 or (name+vorname+ort=@p0 and nrprivat>@p1)) order by name, vorname, ort, nrprivat", "", False, {tstr, Me.PatientNr})
      ' When no next patient exists the result table is empty, Rows(0) throws, and control passes
      ' to the Catch below.
      Me.PatientNr = db.dsDaten.Tables(0).Rows(0).Item(0)
    Catch ex As Exception
      ' Assigning the current number again runs the setter once more, so the child controls reload
      ' the same patient and the form stays where it was.
      Me.PatientNr = Me.PatientNr
    End Try
    db.Dispose()
    Me.Cursor = Cursors.Default


  End Sub

  Private Sub tsbtprev_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbtprev.Click

    If Check_Changes() = False Then Exit Sub

    Dim db As New clsDB
    Try
      Me.Cursor = Cursors.WaitCursor

      ' Builds the same key from the current record as tsbtnnext_Click.
      db.Get_Tabledata("Patient", "", "select * from privat where nrprivat=" + Me.PatientNr.ToString, "", False, Nothing)
      Dim tstr As String = ""
      tstr += db.dsDaten.Tables(0).Rows(0)("Name").ToString
      tstr += db.dsDaten.Tables(0).Rows(0)("Vorname").ToString
      tstr += db.dsDaten.Tables(0).Rows(0)("ort").ToString

      ' Mirror of the next-record query: < on the key, or a lower number with the same key, and
      ' every sort column descending.
      db.Get_Tabledata("Patient", "", "Select top 1 * from privat where name <>'' and nrprivat>0 and (name+vorname+ort<@p0 or (name+vorname+ort=@p0 and nrprivat<@p1)) order by name desc, vorname desc, ort desc , nrprivat desc", "", False, {tstr, Me.PatientNr})
      ' At the first patient in the order the query returns no row, and the Catch re-assigns the
      ' current number as in tsbtnnext_Click.
      Me.PatientNr = db.dsDaten.Tables(0).Rows(0).Item(0)
    Catch ex As Exception
      Me.PatientNr = Me.PatientNr
    End Try
    db.Dispose()
    Me.Cursor = Cursors.Default

  End Sub

#End Region

#Region "Neue Patientendatensatz anlegen"

  Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbtnnew.Click


    Dim db As New clsDB
    ' Takes the new primary key from Get_DBKey before the row is built.
    Dim newkey As Integer = db.Get_DBKey("Privat")

    Dim newrow As DataRow
    ' Loads the row with nrprivat=0 as a template and copies every column value into the new row,
    ' so that row has to exist. The navigation queries filter it out with nrprivat>0.
    db.Get_Tabledata("Privat", " where nrprivat=0", "", "", False, Nothing)
    newrow = db.dsDaten.Tables(0).NewRow()
    For Each column As DataColumn In db.dsDaten.Tables(0).Columns
      newrow(column) = db.dsDaten.Tables(0).Rows(0)(column)
    Next
    ' The key, timestamps, user and active flag then override the copied template values; GEBDAT
    ' also starts at the current time.
    newrow(0) = newkey
    newrow("Erstellt_am") = Now
    newrow("mutiert_am") = Now
    newrow("mutierer") = Globals.ActUser
    newrow("aktiv") = True
    newrow("Gueltigab") = Now
    newrow("GEBDAT") = Now

    db.dsDaten.Tables(0).Rows.Add(newrow)
    db.Update_Data()
    ' Setting the number after Update_Data loads the newly stored record into the child controls.
    Me.PatientNr = newkey
    db.Dispose()
  End Sub

#End Region

  Private Sub SuperTabControl1_SelectedTabChanged(ByVal sender As Object, ByVal e As DevComponents.DotNetBar.SuperTabStripSelectedTabChangedEventArgs) Handles SuperTabControl1.SelectedTabChanged

    If (Me.SuperTabControl1.SelectedTab.Name = "Krankengeschichte") Then
      Me.Krankengeschichte1.Patientnr = Me.PatientNr
    End If

    ' Finanzen1 already got the number in the setter, so only Refresh_Data runs here.
    If (Me.SuperTabControl1.SelectedTab.Name = "Finanzen") Then
      Me.Finanzen1.Refresh_Data()
    End If

    ' Dokumente gets the current number again and reloads each time its tab is selected.
    If (Me.SuperTabControl1.SelectedTab.Name = "Dokumente") Then
      Me.ClsDokumente1.Patientnr = Me.PatientNr
      Me.ClsDokumente1.refreshdata()
    End If

  End Sub

  Private Sub evh_Recall_Anzeigen(ByVal Datum As Date, ByVal patient As Integer, ByVal behandler As Integer) Handles evh.Recall_Anzeigen
    ' Only the form showing that patient reacts. It switches to the Recall tab and passes date,
    ' patient and behandler to Recall1.SetValues.
    If Me.PatientNr = patient Then
      Me.SuperTabControl1.SelectedTab = Me.SuperTabControl1.Tabs("Recall")
      Me.Recall1.SetValues(Datum, patient, behandler)
    End If
  End Sub

  Private Sub evh_Finanzen_Anzeigen(ByVal patient As Integer) Handles evh.Finanzen_Anzeigen
    ' Same patient filter as evh_Recall_Anzeigen; only the tab is switched.
    If Me.PatientNr = patient Then
      Me.SuperTabControl1.SelectedTab = Me.SuperTabControl1.Tabs("Finanzen")
    End If
  End Sub

  Private Sub tsbtnVTX_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbtnVTX.Click

    ' *Create the virtual record
    Dim db As New clsDB
    db.Get_Tabledata("Privat", "where nrprivat=" + Me.PatientNr.ToString, "", "", False, Nothing)

    ' Or evaluates every test. If any of the six fields is empty, a message is shown and no file
    ' is written or program started.
    If db.dsDaten.Tables(0).Rows(0).Item("Name").ToString = "" Or db.dsDaten.Tables(0).Rows(0).Item("Vorname").ToString = "" Or db.dsDaten.Tables(0).Rows(0).Item("Strasse").ToString = "" Or db.dsDaten.Tables(0).Rows(0).Item("PLZ").ToString = "" Or db.dsDaten.Tables(0).Rows(0).Item("Ort").ToString = "" Or db.dsDaten.Tables(0).Rows(0).Item("gebdat").ToString = "" Then
      MsgBox("Name, Vorname, Strasse, PLZ, Ort und Geburtsdatum sind Pflichtfelder. Bitte Daten korrigieren.")
      db.Dispose()
    Else

      ' Option 9999 is the program to launch, the same value that decided in Patient_Load whether
      ' the buttons show. Option 9998 is the folder for the data file, with a backslash appended.
      Dim vtxpath As String = db.Get_Option(9999, True)
      Dim vtxdatapath As String = db.Get_Option(9998, True) + "\"

      ' For patient 42 the file is named 42.ini inside that folder.
      Dim vtxdatafile As String = vtxdatapath + Me.PatientNr.ToString + ".ini"

      ' OpenMode.Output replaces any earlier file for this patient. File number 1 is closed with
      ' FileClose(1) before the program starts, so the file is complete when the program receives
      ' its path.
      FileOpen(1, vtxdatafile, OpenMode.Output)
      PrintLine(1, "[Patient]")
      PrintLine(1, "PVS=DPM")
      PrintLine(1, "BVS=VixWinPRO_Imaging")
      PrintLine(1, "PATID=" + Me.PatientNr.ToString)
      PrintLine(1, "LASTNAME=" + db.dsDaten.Tables(0).Rows(0).Item("name").ToString)
      PrintLine(1, "FIRSTNAME=" + db.dsDaten.Tables(0).Rows(0).Item("vorname").ToString)
      ' The birth date is written as yyyyMMdd, so 7 March 1980 becomes 19800307.
      PrintLine(1, "BIRTYDAY=" + (Format(db.dsDaten.Tables(0).Rows(0).Item("gebdat"), "yyyyMMdd")))
      ' Only a geschlecht value of "1" writes F; any other value, including empty, writes M.
      If db.dsDaten.Tables(0).Rows(0).Item("geschlecht").ToString = "1" Then
        PrintLine(1, "SEX=F")
      Else
        PrintLine(1, "SEX=M")
      End If
      PrintLine(1, "STREET=" + db.dsDaten.Tables(0).Rows(0).Item("strasse").ToString)
      PrintLine(1, "CITY=" + db.dsDaten.Tables(0).Rows(0).Item("Ort").ToString)
      PrintLine(1, "ZIP=" + db.dsDaten.Tables(0).Rows(0).Item("plz").ToString)

      PrintLine(1, "READY=0")
      PrintLine(1, "ERRORLEVEL=0")
      PrintLine(1, "ERRORTEXT=0")


      FileClose(1)

      Try
        ' On a launch failure the data file stays on disk.
        System.Diagnostics.Process.Start(vtxpath, vtxdatafile)
      Catch ex As Exception
        MsgBox(ex.Message, MsgBoxStyle.Exclamation)
      End Try
      db.Dispose()

    End If



  End Sub

  Private Sub btnVTX_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnVTX.Click
    ' Both export buttons run the same routine with the same checks.
    tsbtnVTX_Click(sender, e)
  End Sub

  Private Sub Patient_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
    ' Same centring as evh_PatName_Changed, applied again whenever the form is resized.
    Label1.Left = Me.Width / 2 - 8 - (Label1.Width / 2)
  End Sub

  Private Sub ToolStrip1_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ToolStrip1.ItemClicked

  End Sub

#Region "Temp.form -> filemanager"

  ''' <summary>
  ''' Runs on every caption change, which evh_PatName_Changed and evh_PatSaved cause.
  ''' </summary>
  Private Sub Patient_TextChanged(sender As Object, e As EventArgs) Handles Me.TextChanged

    Create_temp_form()

  End Sub

  Public Function Create_temp_form()
    Exit Function

  End Function


#End Region

End Class
