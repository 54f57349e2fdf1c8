Imports C1.Win.C1TrueDBGrid

''' <summary>MySecurity against the rows of securityobjects (needs stubs/start-database.sh).</summary>
Public Class SecurityTests

    ''' <summary>A text box of the type name that MySecurity handles as a C1 text box.</summary>
    Private Class C1CSharpTextBox
        Inherits TextBox
    End Class

    Private Shared Sub Clear(form As String)
        Using db As New clsDB
            db.Exec_SQL("delete from securityobjects where formularname = @p0", form)
        End Using
    End Sub

    Private Shared Sub AddRow(form As String, obj As String, item As String, type As String, ro As Boolean, remove As Boolean)
        Using db As New clsDB
            ' The key comes from Get_DBKey before the insert runs, and @p0 to @p6 are bound in the
            ' order the values follow the SQL text, so mandantnr is always 1 here and ro lands in
            ' readonly, remove in myremove.
            db.Exec_SQL("insert into securityobjects (securityobjectkey, mandantnr, formularname, myobject, mysecurityobjectname, myobjecttype, readonly, myremove) " &
                        "values (@p0, 1, @p1, @p2, @p3, @p4, @p5, @p6)", db.Get_DBKey("securityobjects"), form, obj, item, type, ro, remove)
        End Using
    End Sub

    ''' <summary>
    ''' Reads back the rows of one form ordered by key, so tests can compare counts and contents
    ''' after MySecurity has written or deleted rows.
    ''' </summary>
    Private Shared Function Rows(form As String) As DataTable
        Using db As New clsDB
            Return db.Get_Tabledata("securityobjects", "", "select * from securityobjects where formularname = @p0 order by securityobjectkey", "", False, form).Tables(0)
        End Using
    End Function

    ''' <summary>Runs a call that ends in MsgBox, closes the box and returns its text.</summary>
    Private Shared Function WithMsgBox(a As Action) As String
        ' msg stays Nothing if no message box appears while the action runs, which makes the
        ' caller's string assertion fail instead of hanging.
        Dim msg As String = Nothing
        ' The timer ticks on the UI thread every 100 ms, and because the modal MsgBox keeps
        ' pumping messages, the tick can still run, read the box and close it so that a() returns.
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               ' ToArray copies the open forms first, because closing a form
                               ' inside the loop changes Application.OpenForms.
                               For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray
                                   ' The box is found by its type name, and its text is read
                                   ' through reflection from a non-public instance field.
                                   If f.GetType.Name = "MessageBoxForm" Then
                                       msg = CStr(f.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f))
                                       f.Close()
                                   End If
                               Next
                           End Sub
        t.Start()
        Try
            a()
        Finally
            ' Disposing in Finally stops the timer even when the action throws, so it cannot close
            ' a box shown by a later call.
            t.Dispose()
        End Try
        Return msg
    End Function

    ''' <summary>A form with a main menu, a tab control, a text box, a button and a grid.</summary>
    Private Shared Function TestForm(name As String) As Form
        ' Builds the tree the rows point at: the menu's Text "Hauptmenu" is what rows use as
        ' myobject for menu entries, txtName sits one level down inside tpA, and the grid's
        ' captions Betrag and Notiz are the item names for its columns.
        Dim f As New Form With {.Name = name, .Text = name}
        Dim menu As New MenuStrip With {.Name = "menu", .Text = "Hauptmenu"}
        Dim datei As New ToolStripMenuItem("Datei") With {.Name = "mnuDatei"}
        Dim export As New ToolStripMenuItem("Export") With {.Name = "mnuExport"}
        export.DropDownItems.Add(New ToolStripMenuItem("PDF") With {.Name = "mnuPdf"})
        datei.DropDownItems.Add(export)
        menu.Items.Add(datei)
        Dim tabs As New TabControl With {.Name = "tabs"}
        Dim tpA As New TabPage("A") With {.Name = "tpA"}
        tpA.Controls.Add(New TextBox With {.Name = "txtName"})
        tabs.TabPages.Add(tpA)
        tabs.TabPages.Add(New TabPage("B") With {.Name = "tpB"})
        Dim grid As New C1TrueDBGrid With {.Name = "grid"}
        Dim dt As New DataTable
        dt.Columns.Add("betrag")
        dt.Columns.Add("notiz")
        grid.DataSource = dt
        grid.Columns("betrag").Caption = "Betrag"
        grid.Columns("notiz").Caption = "Notiz"
        f.Controls.AddRange({tabs, New Button With {.Name = "btnSave"}, grid, menu})
        f.MainMenuStrip = menu
        Return f
    End Function

    <Fact>
    Public Sub Set_Form_Security_locks_and_hides_from_the_rows()
        ' Clearing first removes rows that an earlier failed run may have left behind, so only the
        ' rows added here apply.
        Clear("frmSecTest")
        AddRow("frmSecTest", "txtName", "", "TextBox", True, False)
        AddRow("frmSecTest", "btnSave", "", "Button", False, True)
        AddRow("frmSecTest", "tpB", "tabs", "TabPage", False, True)
        ' A menu entry is addressed by the menu's Text plus the entry's name; with readonly True
        ' and remove False the entry should be disabled but stay available.
        AddRow("frmSecTest", "Hauptmenu", "mnuExport", "menustrip", True, False)
        AddRow("frmSecTest", "grid", "Betrag", "C1TrueDBGrid", True, False)
        AddRow("frmSecTest", "grid", "Notiz", "C1TrueDBGrid", False, True)
        ' These two rows use the type name of the nested C1CSharpTextBox class, so the same remove
        ' and readonly flags are checked on that branch.
        AddRow("frmSecTest", "c1Weg", "", "C1CSharpTextBox", False, True)
        AddRow("frmSecTest", "c1Gesperrt", "", "C1CSharpTextBox", True, False)
        Dim f As Form = TestForm("frmSecTest")
        Dim weg As New C1CSharpTextBox With {.Name = "c1Weg"}
        Dim gesperrt As New C1CSharpTextBox With {.Name = "c1Gesperrt"}
        f.Controls.AddRange({weg, gesperrt})
        Try
            ' Showing the form matters because in Windows Forms Visible reads False for any child
            ' of a hidden form, which would let the Visible assertions pass for the wrong reason.
            f.Show()
            Call New MySecurity().Set_Form_Security(f)
            ' Or makes the assertion fail if the removed box is either still visible or was made
            ' read-only instead of hidden.
            Assert.False(weg.Visible Or weg.ReadOnly)
            Assert.True(gesperrt.ReadOnly)
            Assert.False(gesperrt.Enabled)
            Dim tabs As TabControl = f.Controls("tabs")
            Assert.False(tabs.TabPages("tpA").Controls("txtName").Enabled)
            Assert.False(f.Controls("btnSave").Visible)
            ' A removed tab page is taken out of TabPages altogether rather than hidden, so only
            ' tpA is left.
            Assert.Equal({"tpA"}, tabs.TabPages.Cast(Of TabPage).Select(Function(p) p.Name).ToArray)
            Dim export = CType(CType(f.Controls("menu"), MenuStrip).Items(0), ToolStripMenuItem).DropDownItems(0)
            Assert.False(export.Enabled)
            Assert.True(export.Available)
            Dim grid As C1TrueDBGrid = f.Controls("grid")
            ' Grid rows are matched by column caption: readonly locks the display column in split
            ' 0, and remove hides it.
            Assert.True(grid.Splits(0).DisplayColumns("Betrag").Locked)
            Assert.False(grid.Splits(0).DisplayColumns("Notiz").Visible)
        Finally
            f.Dispose()
            Clear("frmSecTest")
        End Try
    End Sub

    <Fact>
    Public Sub Rows_of_another_client_do_not_apply()
        Clear("frmSecTest2")
        ' The row is written for client 1 and then moved to client 2, so a lock on btnSave would
        ' only show up if rows of other clients were applied.
        AddRow("frmSecTest2", "btnSave", "", "Button", True, False)
        Using db As New clsDB
            db.Exec_SQL("update securityobjects set mandantnr = 2 where formularname = @p0", "frmSecTest2")
        End Using
        Dim f As Form = TestForm("frmSecTest2")
        ' The connection string is shared settings state, so it is saved here and restored in
        ' Finally for the tests that follow.
        Dim verbindung As String = Global.DALVIVIO.My.MySettings.Default.ConnectionString
        Try
            Call New MySecurity().Set_Form_Security(f)
            Assert.True(f.Controls("btnSave").Enabled)
            ' without the database the error itself reaches the caller
            Global.DALVIVIO.My.MySettings.Default("ConnectionString") = "Data Source=127.0.0.1,1;Connect Timeout=1"
            Assert.Throws(Of SqlClient.SqlException)(Sub() Call New MySecurity().Set_Form_Security(f))
        Finally
            Global.DALVIVIO.My.MySettings.Default("ConnectionString") = verbindung
            f.Dispose()
            Clear("frmSecTest2")
        End Try
    End Sub

    <Fact>
    Public Sub Set_Class_Security_and_Set_Menu_Security_apply_to_their_objects()
        Clear("ucSecTest")
        Clear("frmSecMenu")
        ' The row is stored under ucSecTest while the instance is named differently, so a match
        ' can only come from the name passed to Set_Class_Security.
        AddRow("ucSecTest", "txtOrt", "", "TextBox", False, True)
        ' This row targets the top-level entry mnuDatei of the menu whose Text is Hauptmenu, with
        ' remove set.
        AddRow("frmSecMenu", "Hauptmenu", "mnuDatei", "ToolStripMenuItem", False, True)
        Dim uc As New UserControl With {.Name = "ucSecTestInstance"}
        uc.Controls.Add(New TextBox With {.Name = "txtOrt"})
        Dim f As Form = TestForm("frmSecMenu")
        f.Controls.Add(uc)
        Try
            f.Show()
            Call New MySecurity().Set_Class_Security(uc, "ucSecTest")
            Assert.False(uc.Controls("txtOrt").Visible)
            Dim datei As ToolStripMenuItem = CType(f.Controls("menu"), MenuStrip).Items(0)
            Call New MySecurity().Set_Menu_Security(f, datei, "Hauptmenu")
            ' Removing a menu entry both hides it and disables it.
            Assert.False(datei.Available)
            Assert.False(datei.Enabled)
        Finally
            f.Dispose()
            uc.Dispose()
            Clear("ucSecTest")
            Clear("frmSecMenu")
        End Try
    End Sub

    <Fact>
    Public Sub Reset_Mainmenu_shows_the_first_two_levels_again()
        Dim f As Form = TestForm("frmSecReset")
        Try
            Dim datei As ToolStripMenuItem = CType(f.Controls("menu"), MenuStrip).Items(0)
            Dim export As ToolStripMenuItem = datei.DropDownItems(0)
            Dim pdf As ToolStripItem = export.DropDownItems(0)
            ' All three levels are hidden and disabled first, so the assertions show exactly which
            ' levels the reset restores.
            For Each m As ToolStripItem In {datei, export, pdf}
                m.Available = False
                m.Enabled = False
            Next
            Call New MySecurity().Reset_Mainmenu(f)
            Assert.True(datei.Available And datei.Enabled And export.Available And export.Enabled)
            ' The third level, PDF, stays hidden and disabled, so the reset reaches only the first
            ' two levels.
            Assert.False(pdf.Available Or pdf.Enabled)
        Finally
            f.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub Readonly_and_Default_lock_and_unlock_fields()
        Dim f As Form = TestForm("frmSecRO")
        ' A GroupBox holding a ComboBox adds a nested container that ControlReadonly can be aimed
        ' at.
        Dim box As New GroupBox With {.Name = "box"}
        Dim combo As New ComboBox With {.Name = "cbo"}
        box.Controls.Add(combo)
        f.Controls.Add(box)
        Dim txt As TextBox = CType(f.Controls("tabs"), TabControl).TabPages("tpA").Controls("txtName")
        Dim c1 As New C1CSharpTextBox With {.Name = "c1Text"}
        f.Controls.Add(c1)
        Try
            Dim s As New MySecurity
            ' Text boxes, including the C1 type, become read-only, while the combo box and the
            ' button are disabled instead.
            s.Set_Form_Readonly(f)
            Assert.True(txt.ReadOnly)
            Assert.True(c1.ReadOnly)
            Assert.False(combo.Enabled)
            Assert.False(f.Controls("btnSave").Enabled)
            ' Set_Form_Default reverses each of those changes on the same controls.
            s.Set_Form_Default(f)
            Assert.False(txt.ReadOnly)
            Assert.False(c1.ReadOnly)
            Assert.True(combo.Enabled)
            Assert.True(f.Controls("btnSave").Enabled)
            ' ControlReadonly locks only what is inside the container.
            s.ControlReadonly(box)
            Assert.False(combo.Enabled)
            ' txtName lies outside the group box and therefore stays editable.
            Assert.False(txt.ReadOnly)
        Finally
            f.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub List_Form_Controls_records_each_object_once()
        Clear("frmSecList")
        Dim f As Form = TestForm("frmSecList")
        Try
            Dim s As New MySecurity
            ' List_Form_Controls ends in a message box, and WithMsgBox returns its text.
            Dim first As String = WithMsgBox(Sub() s.List_Form_Controls(f))
            Dim t As DataTable = Rows("frmSecList")
            ' The reported count must equal the rows now stored for the form, so every object it
            ' reports was written.
            Assert.Equal("frmSecList: " & t.Rows.Count & " Objekte wurden geschrieben.", first)
            ' Each key is myobject and mysecurityobjectname joined by a slash; a plain control has
            ' an empty item name, giving for example "txtName/".
            Dim keys = t.Rows.Cast(Of DataRow).Select(Function(r) r("myobject") & "/" & r("mysecurityobjectname")).ToList
            ' mnuPdf lies on the third menu level, so the listing goes deeper than Reset_Mainmenu
            ' does.
            For Each k In {"txtName/", "btnSave/", "tpB/tabs", "Hauptmenu/mnuExport", "Hauptmenu/mnuPdf", "grid/Betrag", "grid/Notiz"}
                Assert.Contains(k, keys)
            Next
            ' A second run writes 0 rows and the count stays the same, so objects already stored
            ' are not added again.
            Assert.Equal("frmSecList: 0 Objekte wurden geschrieben.", WithMsgBox(Sub() s.List_Form_Controls(f)))
            Assert.Equal(t.Rows.Count, Rows("frmSecList").Rows.Count)
        Finally
            f.Dispose()
            Clear("frmSecList")
        End Try
    End Sub

    <Fact>
    Public Sub Check_and_Delete_Obsoloet_handle_rows_without_a_control()
        Clear("frmSecOld")
        AddRow("frmSecOld", "btnSave", "", "Button", False, False)
        ' btnGone has no control on the form, so it is the only row left without a control.
        AddRow("frmSecOld", "btnGone", "", "Button", False, False)
        Dim f As Form = TestForm("frmSecOld")
        Try
            Dim s As New MySecurity With {.Connectionstring = Global.DALVIVIO.My.MySettings.Default.ConnectionString}
            ' Check_Obsoloet only reports the object type in its message, and the next assertion
            ' shows that both rows are still present.
            Assert.Contains("Objekttyp: Button", WithMsgBox(Sub() s.Check_Obsoloet(f)))
            Assert.Equal(2, Rows("frmSecOld").Rows.Count)
            ' Delete_Obsoloet removes just the row without a control, which leaves btnSave.
            Assert.Equal("frmSecOld: 1 Objekte wurden gelöscht.", WithMsgBox(Sub() s.Delete_Obsoloet(f)))
            Assert.Equal({"btnSave"}, Rows("frmSecOld").Rows.Cast(Of DataRow).Select(Function(r) CStr(r("myobject"))).ToArray)
            ' After the deletion, a new check reports that no outdated rows remain.
            Assert.Contains("keine veralteten", WithMsgBox(Sub() s.Check_Obsoloet(f)))
        Finally
            f.Dispose()
            Clear("frmSecOld")
        End Try
    End Sub

    <Fact>
    Public Sub Report_window_locks_its_design_box_from_a_row_on_opening()
        ' A shared MySecurity instance is created in Globals.sec if there is none yet, before the
        ' report window is opened.
        If Globals.sec Is Nothing Then Globals.sec = New MySecurity
        ' The row is added without clearing first; the cleanup below deletes every client-1 row of
        ' frmAuswertung.
        AddRow("frmAuswertung", "CheckBox1", "", "CheckBox", True, False)
        Dim f As New frmAuswertung
        Try
            f.Show()
            Assert.False(f.CheckBox1.Enabled)
            ' CheckBox4 has no row, so it stays enabled, which shows the lock comes from the row
            ' and not from the window itself.
            Assert.True(f.CheckBox4.Enabled)
        Finally
            f.Dispose()
            Using db As New clsDB
                db.Exec_SQL("delete from securityobjects where formularname = @p0 and mandantnr = @p1", "frmAuswertung", 1)
            End Using
        End Try
    End Sub
End Class
