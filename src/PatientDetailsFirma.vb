''' <summary>
''' Loads one row of the privat table into the form's top-level controls, tracks edits, and writes
''' the controls back when saving. A control is matched to a column by its name, which is a prefix
''' (txt, cbbox, cbtxtbox, dt, chk) followed by the column name. Setting PatientNr drives the load:
''' Fill_Stammdaten sets up the lookup combo boxes and the contact list, Get_Data fills the controls
''' and the address-type checklist, then the change handlers are attached and HasChanges is reset.
''' Save_Data applies the same name mapping in reverse, reads the checklist back through
''' Get_Adresstype and stamps the time and user. A save is triggered by the global PatSaved event
''' for this number, or by Check_Changes when the user answers Yes.
''' </summary>
Public Class PatientDetailsFirma
    ''' <summary>
    ''' Row key of the privat table; both the load and the save build their where clause from it.
    ''' </summary>
    Private m_patientnr As Integer
    Private m_patname As String

    ''' <summary>
    ''' Set by every change handler, and cleared at the end of a load and after a successful save.
    ''' </summary>
    Private m_haschanges As Boolean
    ''' <summary>
    ''' Shared by loading and saving: dsDaten table 0 holds the row that Get_Data reads and that
    ''' Save_Data fetches again, fills and writes with Update_Data.
    ''' </summary>
    Private DB As New clsDB
    ''' <summary>
    ''' When True, Check_Changes lets the caller go ahead without asking the user.
    ''' </summary>
    Private FormReadonly As Boolean = False
    ''' <summary>
    ''' Guard so that AddChanges hooks each control only once per form instance, however many
    ''' records are loaded.
    ''' </summary>
    Private m_changes_added As Boolean = False
    Private log As New clsLog

    Property PatientNr() As Integer
        Get
            Return m_patientnr
        End Get
        Set(ByVal value As Integer)
            Try
                ' Stored first because Fill_Stammdaten and Get_Data both read PatientNr to build
                ' their SQL.
                m_patientnr = value
                ' Runs before Get_Data so the combo boxes have their table and value members
                ' before Get_Data assigns SelectedValue.
                Fill_Stammdaten()
                log.Writelog("Partnerdetails: Get_Data Start", clsLog.Logtype.Information)
                Get_Data()
                log.Writelog("Partnerdetails: Get_Data Ende", clsLog.Logtype.Information)
                ' Change handlers are attached once, after the first record is loaded, so filling
                ' the fields does not count as a user edit.
                AddChanges(Me)
                cbboxNrAnrede.Select()
                ' From the second load on, the handlers are already attached, so filling the
                ' controls and checklist sets HasChanges; this reset clears it. If any earlier
                ' step throws, the catch skips this reset and the event below.
                HasChanges = False
                ' Publishes the name that Patientname builds from the freshly loaded fields.
                Globals.EVH.Fire_PatName_Changed(Patientname, PatientNr)
            Catch ex As Exception
                log.Writelog("Partnerdetails: Property PatientNr: " + ex.Message, clsLog.Logtype.ApplError)
            End Try
        End Set
    End Property


    ''' <summary>
    ''' Joins four text boxes with single spaces, e.g. "17", "Muster", "Anna", "Bern" gives "17
    ''' Muster Anna Bern"; empty boxes leave double spaces. Assigning a value has no effect.
    ''' </summary>
    Property Patientname() As String
        Get
            Return txtnrprivat.Text & " " & txtName.Text & " " & txtVorname.Text & " " & txtOrt.Text
        End Get
        Set(ByVal value As String)

        End Set
    End Property

    Property HasChanges() As Boolean
        Get
            Return m_haschanges
        End Get
        Set(ByVal value As Boolean)
            m_haschanges = value
        End Set
    End Property

    ''' <summary>
    ''' Returns True when the caller may proceed and False when the user cancels.
    ''' </summary>
    Private Function Check_Changes() As Boolean
        If FormReadonly = True Then Return True
        If HasChanges Then
            Select Case MsgBox("Daten wurden verändert. Wollen Sie die Änderungen speichern", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel)
                Case MsgBoxResult.Yes
                    Save_Data()
                    Return True
                Case MsgBoxResult.No
                    ' Only the flag is cleared; the edited text stays in the controls until the
                    ' next load.
                    HasChanges = False
                    Return True
                Case MsgBoxResult.Cancel
                    Return False
            End Select
        Else
            Return True
        End If
    End Function

#Region "change events"

    ''' <summary>
    ''' Collects every descendant of the form with GetControl and hooks the change event that fits
    ''' each control's type to ChangesMade; checked list boxes get ChecketListBoxChange instead.
    ''' </summary>
    Private Sub AddChanges(ByVal Container As Control)
        If m_changes_added Then Exit Sub
        m_changes_added = True
        Dim list As New List(Of Control)
        ' With key "*", the end compare in GetControl checks an empty suffix, so every control
        ' with a non-empty name is collected.
        GetControl(Me, "*", list)
        Dim ev As EventHandler = AddressOf ChangesMade

        For Each c As Control In list
            ' MaskedTextBox and RichTextBox do not derive from TextBox, and CheckedListBox does
            ' not derive from ComboBox, so each control gets at most one handler from these
            ' checks.
            If TypeOf c Is TextBox Then
                Dim item As TextBox = c
                AddHandler item.TextChanged, ev
            End If
            If TypeOf c Is MaskedTextBox Then
                Dim item As MaskedTextBox = c
                AddHandler item.TextChanged, ev
            End If
            If TypeOf c Is ComboBox Then
                Dim item As ComboBox = c
                AddHandler item.SelectedValueChanged, ev
            End If
            If TypeOf c Is RichTextBox Then
                Dim item As RichTextBox = c
                AddHandler item.TextChanged, ev
            End If
            If TypeOf c Is CheckBox Then
                ' This check box gets no handler, so toggling it never marks the record as
                ' changed.
                If c.Name <> "cboxNurAktive" Then
                    Dim item As CheckBox = c
                    AddHandler item.CheckedChanged, ev
                End If
            End If
            If TypeOf c Is DateTimePicker Then
                Dim item As DateTimePicker = c
                AddHandler item.ValueChanged, ev
            End If

            If TypeOf c Is CheckedListBox Then
                Dim item As CheckedListBox = c
                ' ItemCheck uses ItemCheckEventArgs, so it needs its own handler.
                ' SetItemCheckState in Set_Adresstype also raises it during a load.
                AddHandler item.ItemCheck, AddressOf ChecketListBoxChange
            End If
        Next
    End Sub

    Private Sub ChangesMade(ByVal sender As Object, ByVal e As EventArgs)

        Me.HasChanges = True
        ' A date picked in a picker left blank for an empty column shows again.
        If TypeOf sender Is DateTimePicker Then sender.Format = DateTimePickerFormat.Short

        ' The exact type name is compared, so subclasses of MaskedTextBox are not treated this
        ' way. Writing the blank mask text raises TextChanged again; the second pass no longer
        ' sees "01.01.1900", so this does not loop.
        Dim tp As Type = sender.GetType
        If tp.Name = "MaskedTextBox" Then
            Dim mask As MaskedTextBox = sender
            If mask.Text = "01.01.1900" Then
                mask.Text = "  .  .    "
            End If

        End If

    End Sub

    Private Sub ChecketListBoxChange(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs)

        Me.HasChanges = True
    End Sub

    ''' <summary>
    ''' Depth-first, case-insensitive search that appends matches to L and returns True when L holds
    ''' at least one control, including any that were already in it. Key forms: "*suffix",
    ''' "prefix*", an exact name, or Nothing to match everything.
    ''' </summary>
    Private Function GetControl(ByVal BaseControl As Control, ByVal Key As String, ByRef L As List(Of System.Windows.Forms.Control), Optional ByVal ReturnAtFirstElement As Boolean = False) As Boolean
        Dim found As Boolean
        If L Is Nothing Then L = New List(Of Control)
        Dim stopsearch As Boolean = False

        If Key IsNot Nothing Then Key = Key.ToLower
        If BaseControl.HasChildren Then
            For Each Bc As Control In BaseControl.Controls
                found = False
                If Key Is Nothing Then
                    found = True
                Else
                    ' Names shorter than the key are skipped, which keeps the Substring calls in
                    ' range; e.g. key "txt*" never matches a control named "dt".
                    If Bc.Name.Length >= Key.Length Then
                        Key = Key.ToLower
                        ' Examples: "*name" matches "txtName" because its last four characters,
                        ' lowercased, are "name"; "txt*" matches "txtPLZ".
                        If Key.StartsWith("*") Then
                            '** End Compare
                            If Key.Substring(1) = Bc.Name.ToLower.Substring(Bc.Name.Length - (Key.Length - 1), Key.Length - 1) Then found = True
                        ElseIf Key.EndsWith("*") Then
                            '** Begin Compare
                            If Key.Substring(0, Key.Length - 1) = Bc.Name.ToLower.Substring(0, Key.Length - 1) Then found = True
                        Else
                            '** Complet Compare
                            If Key = Bc.Name.ToLower Then found = True
                        End If
                    End If
                End If
                If found Then
                    L.Add(Bc)
                    ' Stops recursion into this control's children and into the children of later
                    ' siblings. Later siblings at this level are still tested, and the flag is not
                    ' passed into deeper calls.
                    If ReturnAtFirstElement Then stopsearch = True
                End If
                ' Recurses for every child, matched or not, with the same list, so nested controls
                ' are found.
                If Not stopsearch Then GetControl(Bc, Key, L)
            Next
        End If
        If L.Count - 1 > -1 Then
            Return True
        Else
            Return False
        End If


    End Function
#End Region

    ''' <summary>
    ''' Points each lookup combo box at its table and at its display and value columns, then loads
    ''' the active contacts for the current number.
    ''' </summary>
    Sub Fill_Stammdaten()
        '** The Values of the Stammdaten
        If Globals.Applicationtype = Globals.ApplicationTypes.Projektabrechnung Then
            ' In Projektabrechnung the checklist is reduced to one item, which Set_Adresstype and
            ' Get_Adresstype address by index 0.
            chklbAdresstyp.Items.Clear()
            chklbAdresstyp.Items.Add("Leistungserbringer")
        End If

        log.Writelog("PartnerDetails: Fill_Stammdaten", clsLog.Logtype.Information)
        '**  Anrede
        cbboxNrAnrede.Table = "Anrede"
        cbboxNrAnrede.Displaymember = "Anrede_D"
        cbboxNrAnrede.Valuemember = "NRANREDE"
        '** Title
        cbboxNRTitel.Table = "Titel"
        cbboxNRTitel.Displaymember = "Titel_D"
        cbboxNRTitel.Valuemember = "NRTITEL"
        '** Sprache
        cbboxSprache.Table = "Sprache"
        cbboxSprache.Displaymember = "Sprachbezeichnung"
        cbboxSprache.Valuemember = "Sprachcode"
        '** Status
        cbboxStatus.Table = "Status"
        cbboxStatus.Displaymember = "Status"
        cbboxStatus.Valuemember = "nrstatus"
        '** Geschlecht
        cbboxGeschlecht.Table = "Geschlecht"
        cbboxGeschlecht.Displaymember = "Geschlecht"
        cbboxGeschlecht.Valuemember = "NrGeschlecht"

        ' Unlike the other combo boxes, this one also gets a data selection from DB.Get_SQL(1).
        cbboxNRArbeitgeber.Dataselection = DB.Get_SQL(1)
        cbboxNRArbeitgeber.Table = "Arbeitgeber"
        cbboxNRArbeitgeber.Displaymember = "Firmenname"
        cbboxNRArbeitgeber.Valuemember = "nrfirma"

        '** Unterstammdaten
        Try
            ClsStammdaten_flat1.Tablename = "PADM_Ansprechpartner"
            ' Lists only rows with aktiv=1 that belong to the current number.
            ClsStammdaten_flat1.SQL = "Select * from padm_ansprechpartner where aktiv=1 and nrprivat=" & PatientNr.ToString
            ClsStammdaten_flat1.get_data()
            ClsStammdaten_flat1.ToolStripButton5.Visible = False
        Catch ex As Exception
            log.Writelog("PartnerDetails: Fill_Stammdaten: " & ex.Message, clsLog.Logtype.ApplError)
        End Try
        log.Writelog("PartnerDetails: Fill_Stammdaten Ende", clsLog.Logtype.Information)
    End Sub

    ''' <summary>
    ''' Walks every column of the loaded row and copies it into the first top-level control in
    ''' Me.Controls whose name is a known prefix plus the column name. Controls nested in containers
    ''' are not searched. The checklist items are then set from the address-type columns.
    ''' </summary>
    Sub Get_Data()
        Dim Feldname As String
        Dim tabellenfeld As String

        Try
            ' Only hides the label and the picker; the picker is still filled here and written
            ' back by Save_Data.
            If Globals.Hide_Gueltig_bis Then
                Label15.Visible = False
                dtgueltigbis.Visible = False
            End If

            DB.Get_Tabledata("privat", " where nrprivat=" & PatientNr.ToString, "", "", False, Nothing)
            ' When no row matches, Rows(0) throws and the outer catch logs it, so no control is
            ' filled.
            Dim DR As DataRow = DB.dsDaten.Tables(0).Rows(0)

            For Each dc As DataColumn In DB.dsDaten.Tables(0).Columns
                tabellenfeld = dc.ColumnName
                Debug.Print(tabellenfeld)

                For Each ctrl As Control In Me.Controls
                    Feldname = ctrl.Name

                    log.Writelog("Partnerdtails: Get_Data: " & ctrl.Name, clsLog.Logtype.Information)
                    '** Untersuche die Controls nur nach Feldnamen der Tabelle
                    If UCase(ctrl.Name) = "TXT" & UCase(dc.ColumnName) Then
                        log.Writelog("--Partnerdtails: Get_Data: " & ctrl.Name & " " & dc.ColumnName, clsLog.Logtype.Information)
                        ' ToString turns DBNull into an empty string.
                        ctrl.Text = DR(dc.ColumnName).ToString
                        Exit For
                    ElseIf UCase(ctrl.Name) = "CBBOX" & UCase(dc.ColumnName) Then
                        log.Writelog("--Partnerdtails: Get_Data: " & ctrl.Name & " " & dc.ColumnName, clsLog.Logtype.Information)
                        Dim CB As Object = ctrl
                        Try
                            ' Late-bound assignment; if it throws, the combo box is set to -1.
                            CB.SelectedValue = DR(dc.ColumnName)
                        Catch
                            CB.SelectedValue = -1
                        End Try

                        Exit For
                    ElseIf UCase(ctrl.Name) = "CBTXTBOX" & UCase(dc.ColumnName) Then
                        log.Writelog("--Partnerdtails: Get_Data: " & ctrl.Name & " " & dc.ColumnName, clsLog.Logtype.Information)
                        Dim CB As Object = ctrl
                        Try
                            CB.text = DR(dc.ColumnName)
                        Catch
                            CB.Text = ""
                        End Try
                        Exit For
                    ElseIf UCase(ctrl.Name) = "DT" & UCase(dc.ColumnName) Then
                        log.Writelog("--Partnerdtails: Get_Data: " & ctrl.Name & " " & dc.ColumnName, clsLog.Logtype.Information)
                        Dim dt As DateTimePicker = ctrl
                        Try
                            ' Assigning DBNull throws, so an empty date keeps the picker's
                            ' previous value but shows a single space through the custom format.
                            dt.Value = DR(dc.ColumnName)
                            dt.Format = DateTimePickerFormat.Short
                        Catch
                            dt.CustomFormat = " "
                            dt.Format = DateTimePickerFormat.Custom
                        End Try
                        Exit For
                    ElseIf UCase(ctrl.Name) = "CHK" & UCase(dc.ColumnName) Then
                        Dim chk As CheckBox = ctrl
                        Try
                            ' A DBNull or non-Boolean value throws and leaves the box unchecked.
                            chk.Checked = DR(dc.ColumnName)
                        Catch ex As Exception
                            chk.Checked = False
                        End Try
                        Exit For
                    Else

                    End If
                Next


                ' In Projektabrechnung only the behandler column drives the checklist. Otherwise
                ' each listed column is matched to a checklist caption, e.g. gesvertreter to "Ges.
                ' Vertreter"; the match ignores case, so "patient" also finds "Patient".
                If Globals.Applicationtype = Globals.ApplicationTypes.Projektabrechnung Then
                    If LCase(dc.ColumnName) = "behandler" Then
                        Set_Adresstype(dc.ColumnName, DR(dc.ColumnName).ToString)
                    End If
                Else
                    Select Case LCase(dc.ColumnName)
                        Case "patient"
                            Set_Adresstype(dc.ColumnName, DR(dc.ColumnName).ToString)
                            log.Writelog("--Partnerdtails: Get_Data Set_Adresstyp: " & dc.ColumnName, clsLog.Logtype.Information)
                        Case "garant"
                            Set_Adresstype(dc.ColumnName, DR(dc.ColumnName).ToString)
                            log.Writelog("--Partnerdtails: Get_Data Set_Adresstyp: " & dc.ColumnName, clsLog.Logtype.Information)
                        Case "gesvertreter"
                            Set_Adresstype("Ges. Vertreter", DR(dc.ColumnName).ToString)
                            log.Writelog("--Partnerdtails: Get_Data Set_Adresstyp: " & dc.ColumnName, clsLog.Logtype.Information)
                        Case "hausarzt"
                            Set_Adresstype(dc.ColumnName, DR(dc.ColumnName).ToString)
                            log.Writelog("--Partnerdtails: Get_Data Set_Adresstyp: " & dc.ColumnName, clsLog.Logtype.Information)
                        Case "zahnarzt"
                            Set_Adresstype(dc.ColumnName, DR(dc.ColumnName).ToString)
                            log.Writelog("--Partnerdtails: Get_Data Set_Adresstyp: " & dc.ColumnName, clsLog.Logtype.Information)
                        Case "behandler"
                            Set_Adresstype(dc.ColumnName, DR(dc.ColumnName).ToString)
                            log.Writelog("--Partnerdtails: Get_Data Set_Adresstyp: " & dc.ColumnName, clsLog.Logtype.Information)
                        Case "dhpat"
                            Set_Adresstype("DH-Patient", DR(dc.ColumnName).ToString)
                            log.Writelog("--Partnerdtails: Get_Data Set_Adresstyp: " & dc.ColumnName, clsLog.Logtype.Information)
                        Case "nichtaufbieten"
                            Set_Adresstype("Nicht Aufbieten", DR(dc.ColumnName).ToString)
                            log.Writelog("--Partnerdtails: Get_Data Set_Adresstyp: " & dc.ColumnName, clsLog.Logtype.Information)
                        Case "nichtannehmen"
                            Set_Adresstype("Nicht annehmen", DR(dc.ColumnName).ToString)
                            log.Writelog("--Partnerdtails: Get_Data Set_Adresstyp: " & dc.ColumnName, clsLog.Logtype.Information)
                        Case "betreibung"
                            Set_Adresstype("Betreibung vorhanden", DR(dc.ColumnName).ToString)
                            log.Writelog("--Partnerdtails: Get_Data Set_Adresstyp: " & dc.ColumnName, clsLog.Logtype.Information)
                    End Select
                End If

            Next
        Catch ex As Exception
            log.Writelog("Privatdetails: Get_Data: " & Feldname & " / " & tabellenfeld & " " & ex.Message, clsLog.Logtype.ApplError)
        End Try


    End Sub

    ''' <summary>
    ''' Checks or unchecks the checklist item whose caption equals feldname, ignoring case. Text
    ''' that converts to True checks it; any conversion failure unchecks it.
    ''' </summary>
    Private Sub Set_Adresstype(ByVal feldname As Object, ByVal value As Object)
        Dim i As Integer

        If Globals.Applicationtype = Globals.ApplicationTypes.Projektabrechnung Then
            ' In Projektabrechnung the checklist holds a single item, so index 0 is set whatever
            ' feldname is passed. Text that is no Boolean, such as the empty string from a DBNull,
            ' unchecks it.
            Try
                If value <> False Then
                    chklbAdresstyp.SetItemCheckState(0, CheckState.Checked)
                Else
                    chklbAdresstyp.SetItemCheckState(0, CheckState.Unchecked)
                End If
            Catch ex As Exception
                chklbAdresstyp.SetItemCheckState(0, CheckState.Unchecked)
            End Try
        End If
        ' Runs in every application type, in addition to the index 0 step above.
        For i = 0 To chklbAdresstyp.Items.Count - 1
            If UCase(chklbAdresstyp.Items.Item(i).ToString) = UCase(feldname) Then
                Try
                    If value <> False Then
                        chklbAdresstyp.SetItemCheckState(i, CheckState.Checked)
                    Else
                        chklbAdresstyp.SetItemCheckState(i, CheckState.Unchecked)
                    End If
                Catch ex As Exception
                    chklbAdresstyp.SetItemCheckState(i, CheckState.Unchecked)
                End Try
            End If
        Next
    End Sub

    ''' <summary>
    ''' Fetches the row again, overwrites the mapped columns from the top-level controls and the
    ''' checklist, stamps Mutiert_am and mutierer, and writes it with Update_Data. If Update_Data
    ''' throws, the exception propagates and HasChanges stays True.
    ''' </summary>
    Sub Save_Data()
        '** Hole zu zuerst die Tabelle wo gespeichert werden soll.
        DB.Get_Tabledata("privat", " where nrprivat=" & PatientNr.ToString, "", "", False, Nothing)
        Dim DR As DataRow = DB.dsDaten.Tables(0).Rows(0)

        For Each dc As DataColumn In DB.dsDaten.Tables(0).Columns
            For Each ctrl As Control In Me.Controls
                '** Untersuche die Controls nur nach Feldnamen der Tabelle
                If UCase(ctrl.Name) = "TXT" & UCase(dc.ColumnName) Then
                    ' The two timestamp text boxes are never copied back, so their columns keep
                    ' their stored values; Mutiert_am is set after the loop.
                    If UCase(ctrl.Name) <> "TXTMUTIERT_AM" And UCase(ctrl.Name) <> "TXTERSTELLT_AM" Then
                        DR.Item(dc.ColumnName) = ctrl.Text
                        Exit For
                    End If
                ElseIf UCase(ctrl.Name) = "CBBOX" & UCase(dc.ColumnName) Then
                    Dim CB As Object = ctrl
                    Try
                        DR.Item(dc.ColumnName) = CB.selectedvalue
                    Catch ex As Exception
                        ' A failed read stores 0. Loading uses -1 for the same failure.
                        DR.Item(dc.ColumnName) = 0
                    End Try
                    Exit For
                ElseIf UCase(ctrl.Name) = "CBTXTBOX" & UCase(dc.ColumnName) Then
                    Dim CB As Object = ctrl
                    Try
                        DR.Item(dc.ColumnName) = CB.text
                    Catch ex As Exception
                        DR.Item(dc.ColumnName) = ""
                    End Try
                    Exit For
                ElseIf UCase(ctrl.Name) = "DT" & UCase(dc.ColumnName) Then
                    Dim dt As DateTimePicker = ctrl
                    ' A picker that Get_Data blanked because the column was empty keeps it empty.
                    If dt.Format = DateTimePickerFormat.Custom Then DR.Item(dc.ColumnName) = DBNull.Value Else DR.Item(dc.ColumnName) = dt.Value
                    Exit For
                ElseIf UCase(ctrl.Name) = "CHK" & UCase(dc.ColumnName) Then
                    Dim chk As CheckBox = ctrl
                    DR.Item(dc.ColumnName) = chk.Checked
                    Exit For
                Else

                End If
            Next

            ' Writes the checklist state back to the address-type columns, using the same caption
            ' mapping as Get_Data.
            If Globals.Applicationtype = Globals.ApplicationTypes.Projektabrechnung Then
                Select Case LCase(dc.ColumnName)
                    Case "behandler"
                        DR.Item(dc.ColumnName) = Get_Adresstype(dc.ColumnName, DR.Item(dc.ColumnName))
                End Select
            Else
                Select Case LCase(dc.ColumnName)
                    Case "patient"
                        DR.Item(dc.ColumnName) = Get_Adresstype(dc.ColumnName, DR.Item(dc.ColumnName))
                    Case "garant"
                        DR.Item(dc.ColumnName) = Get_Adresstype(dc.ColumnName, DR.Item(dc.ColumnName))
                    Case "gesvertreter"
                        DR.Item(dc.ColumnName) = Get_Adresstype("Ges. Vertreter", DR.Item(dc.ColumnName))
                    Case "hausarzt"
                        DR.Item(dc.ColumnName) = Get_Adresstype(dc.ColumnName, DR.Item(dc.ColumnName))
                    Case "zahnarzt"
                        DR.Item(dc.ColumnName) = Get_Adresstype(dc.ColumnName, DR.Item(dc.ColumnName))
                    Case "behandler"
                        DR.Item(dc.ColumnName) = Get_Adresstype(dc.ColumnName, DR.Item(dc.ColumnName))
                    Case "dhpat"
                        DR.Item(dc.ColumnName) = Get_Adresstype("DH-Patient", DR.Item(dc.ColumnName))
                    Case "nichtaufbieten"
                        DR.Item(dc.ColumnName) = Get_Adresstype("nicht aufbieten", DR.Item(dc.ColumnName))
                    Case "nichtannehmen"
                        DR.Item(dc.ColumnName) = Get_Adresstype("nicht annehmen", DR.Item(dc.ColumnName))
                    Case "betreibung"
                        DR.Item(dc.ColumnName) = Get_Adresstype("Betreibung vorhanden", DR.Item(dc.ColumnName))
                End Select
            End If
        Next
        ' Set after the loop, so these values override anything copied from the controls.
        DR.Item("Mutiert_am") = Now()
        DR.Item("mutierer") = Globals.ActUser
        DB.Update_Data()
        ' Cleared only after Update_Data returns.
        HasChanges = False
    End Sub

    ''' <summary>
    ''' Returns the checked state of the item matching feldname as an Integer. The Boolean converts
    ''' by VB rules, so a checked item gives -1 and an unchecked one 0. When no caption matches, the
    ''' result is 0; an exception also returns -1.
    ''' </summary>
    Private Function Get_Adresstype(ByVal feldname As Object, ByVal value As Object) As Integer
        Dim i As Integer
        Try
            If Globals.Applicationtype = Globals.ApplicationTypes.Projektabrechnung Then
                If UCase(feldname) = "BEHANDLER" Then
                    ' In Projektabrechnung only BEHANDLER reads index 0; any other field name gets
                    ' 0.
                    Return chklbAdresstyp.GetItemChecked(0)
                End If
            Else
                For i = 0 To chklbAdresstyp.Items.Count - 1
                    If UCase(chklbAdresstyp.Items.Item(i).ToString) = UCase(feldname) Then
                        Return chklbAdresstyp.GetItemChecked(i)
                    End If
                Next
            End If
        Catch
            Return -1
        End Try
    End Function

    Public Function Create_new()


    End Function

    ''' <summary>
    ''' The global save event carries a number; only the form showing that number saves.
    ''' </summary>
    Private Sub evh_PatSaved(ByVal Nr As Integer) Handles evh.PatSaved
        If Nr = PatientNr Then Save_Data()

    End Sub

    ''' <summary>
    ''' Bound to the Globals.EVH instance that exists when the form is constructed.
    ''' </summary>
    Private WithEvents evh As Generic_Event_Handler = Globals.EVH

    ''' <summary>
    ''' Rebuilds the letter salutation when focus leaves any of the four controls. Example: "Frau",
    ''' "Dr.", "Muster" gives "Sehr geehrte Frau Dr. Muster". Any other salutation, even an empty
    ''' one, gives the "Sehr geehrter Herr" form.
    ''' </summary>
    Private Sub cbboxNrAnrede_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtVorname.Leave, cbboxNrAnrede.Leave, txtName.Leave, cbboxNRTitel.Leave
        Dim oldtext As String = txtBriefanrede.Text
        Dim newtext As String
        If cbboxNrAnrede.Text = "Frau" Then
            newtext = "Sehr geehrte Frau "
            If cbboxNRTitel.Text <> "" Then
                newtext = newtext & cbboxNRTitel.Text & " "
            End If
            newtext = newtext & txtName.Text
        Else
            newtext = "Sehr geehrter Herr "
            If cbboxNRTitel.Text <> "" Then
                newtext = newtext & cbboxNRTitel.Text & " "
            End If
            newtext = newtext & txtName.Text
        End If
        ' Assigned only when the text differs, so leaving a field without a real change raises no
        ' TextChanged and does not set HasChanges.
        If oldtext <> newtext Then txtBriefanrede.Text = newtext

    End Sub

    Private Sub txtPLZ_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPLZ.Leave
        ' Runs the lookup only while Ort is empty, so a typed Ort is never overwritten.
        If txtOrt.Text = "" Then
            IntTables.Get_Ort_Kantton(txtPLZ.Text, txtOrt, cbtxtboxKanton)
        End If
    End Sub

    Private Sub PatientDetails_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub cbboxNrAnrede_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbboxNrAnrede.SelectedIndexChanged
        ' "Herr" selects value 2; any other text, including an empty one, selects 1. This also
        ' runs when Get_Data sets the salutation, so the gender shown depends on which of the two
        ' columns is loaded later.
        If cbboxNrAnrede.Text = "Herr" Then
            cbboxGeschlecht.SelectedValue = 2
        Else
            cbboxGeschlecht.SelectedValue = 1
        End If
    End Sub

    Private Sub lblName_Click(sender As Object, e As EventArgs) Handles lblName.Click

    End Sub

    Private Sub txtName_TextChanged(sender As Object, e As EventArgs) Handles txtName.TextChanged

    End Sub
End Class
