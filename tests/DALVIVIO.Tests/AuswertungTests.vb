Imports System.Globalization
Imports System.IO

''' <summary>
''' frmAuswertung on the seeded reports (03_reports.sql, src/Reports); needs stubs/start-database.sh.
''' </summary>
Public Class AuswertungTests
    Implements IDisposable

    ''' <summary>
    ''' Gives the tests options and SQL. Option 100 is the working layout folder, 101 the folder it
    ''' is filled from, 102 the PDF export folder and 60010 the tree source.
    ''' </summary>
    Private ReadOnly db As New clsDB
    ''' <summary>
    ''' Taken at construction so that Dispose can put it back after Open_Window switches the thread
    ''' to de-CH.
    ''' </summary>
    Private ReadOnly culture As CultureInfo = Threading.Thread.CurrentThread.CurrentCulture

    ' The layouts and Reports.txt are in the folder of option 100.
    Public Sub New()
        ' A MySecurity with the configured connection string is created only when none exists yet,
        ' so an earlier one is kept.
        If Globals.sec Is Nothing Then Globals.sec = New MySecurity With {.Connectionstring = Global.DALVIVIO.My.MySettings.Default.ConnectionString}
        ' Every file of the option 101 folder is copied over the option 100 folder (overwrite on),
        ' so each test starts from the same layouts and Reports.txt.
        Directory.CreateDirectory(db.Get_Option(100))
        For Each f As String In Directory.GetFiles(db.Get_Option(101))
            File.Copy(f, Path.Combine(db.Get_Option(100), Path.GetFileName(f)), True)
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The list is copied first, because closing a form removes it from Application.OpenForms
        ' and would break a loop over the live collection.
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
            f.Close()
        Next
        Threading.Thread.CurrentThread.CurrentCulture = culture
    End Sub

    Private Function Open_Window(Optional ByVal fromTable As Boolean = True) As frmAuswertung
        ' Under de-CH, dates print as dd.MM.yyyy and decimals use a point; the expected strings
        ' and the regex further down rely on both.
        Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo("de-CH")
        ' Option 60010 picks the tree source: TRUE reads the reporting table, FALSE reads
        ' Reports.txt.
        db.Exec_SQL("update optionen set wert=@p0 where nroption=60010", If(fromTable, "TRUE", "FALSE"))
        Try
            Dim frm As New frmAuswertung
            frm.Show()
            Return frm
        Finally
            db.Exec_SQL("update optionen set wert=@p0 where nroption=60010", "TRUE")
        End Try
    End Function

    Private Shared Function Preview(ByVal f As Form) As String
        ' frmreport names its preview "PreviewControl1" and frmAuswertung "previewControl1".
        ' Controls(0) is the read-only text box the preview control adds in its constructor, so
        ' Text holds all pages with their "--- Seite n / m ---" headers.
        Return f.Controls.Find(If(TypeOf f Is frmreport, "PreviewControl1", "previewControl1"), True)(0).Controls(0).Text
    End Function

    Private Shared Function Values(ByVal frm As frmAuswertung) As List(Of Object)
        ' Values in the order of the grid's Item collection, hidden items included, so indexes
        ' match frm.Properties.Item(i).
        Return Enumerable.Range(0, frm.Properties.Item.Count).Select(Function(i) frm.Properties.Item(i).Value).ToList
    End Function

    ' Runs action on the first open form that matches, as soon as a modal loop shows it.
    Friend Shared Sub On_Dialog(ByVal match As Func(Of Form, Boolean), ByVal action As Action(Of Form))
        ' Must be started before the call that opens the dialog, because ShowDialog blocks. The
        ' timer's Tick still runs on the UI thread while the modal loop pumps messages.
        Dim tm As New Timer With {.Interval = 100}
        AddHandler tm.Tick, Sub()
                                Dim f As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(match)
                                If f Is Nothing Then Return
                                ' Stopped before action runs, so the action fires once. If no form
                                ' ever matches, the timer keeps polling every 100 ms.
                                tm.Stop()
                                action(f)
                            End Sub
        tm.Start()
    End Sub

    ' As soon as the report designer opens, replaces a text of the layout and saves it.
    Friend Shared Sub On_Design(ByVal text As String, ByVal replacement As String)
        On_Dialog(Function(f) f.Text.StartsWith("Berichtsdesign"),
                  Sub(f)
                      ' The designer window holds one text box with the layout XML and one panel
                      ' with the buttons. Clicking Speichern writes the file only if the edited
                      ' text still parses as XML; otherwise a message box appears and the dialog
                      ' stays open.
                      Dim box = f.Controls.OfType(Of TextBox).Single
                      box.Text = box.Text.Replace(text, replacement)
                      f.Controls.OfType(Of Panel).Single.Controls.OfType(Of Button).First(Function(b) b.Text = "Speichern").PerformClick()
                  End Sub)
    End Sub

    <Fact>
    Public Sub Tree_from_table_reporting_writes_sql_and_layout_on_selection()
        Dim frm = Open_Window()
        ' The three top-level groups come in this order from the reporting table, and
        ' "Patientenliste (alt)" must not appear among the Patienten reports.
        Assert.Equal({"Patienten", "Finanzen", "Bank"}, frm.TreeReporting.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text).ToArray)
        Assert.DoesNotContain("Patientenliste (alt)", frm.TreeReporting.Nodes(0).Nodes.Cast(Of TreeNode).Select(Function(n) n.Text))
        ' Selecting report 21 makes the window write its SQL and layout into the option 100
        ' folder. Sorting by last write time, newest first, finds exactly those two files.
        frm.Findnode("21")
        Dim written = New DirectoryInfo(db.Get_Option(100)).GetFiles().OrderByDescending(Function(f) f.LastWriteTimeUtc)
        Assert.Contains("camt_run", File.ReadAllText(written.First(Function(f) f.Extension = ".sql").FullName))
        Assert.Contains("CAMT-Journal", File.ReadAllText(written.First(Function(f) f.Extension = ".frx").FullName))
        ' ToolStripButton1 expands the tree and ToolStripButton2 collapses it, checked on the
        ' third group.
        frm.ToolStripButton1.PerformClick()
        Assert.True(frm.TreeReporting.Nodes(2).IsExpanded)
        frm.ToolStripButton2.PerformClick()
        Assert.False(frm.TreeReporting.Nodes(2).IsExpanded)
    End Sub

    <Fact>
    Public Sub Tree_from_Reports_txt_and_the_users_own_file()
        Dim frm = Open_Window(False)
        Assert.Equal({"Patienten", "Finanzen", "Bank"}, frm.TreeReporting.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text).ToArray)
        ' Finanzen lists five reports from Reports.txt and starts expanded; report 14 has two
        ' parameters.
        Assert.Equal(5, frm.TreeReporting.Nodes(1).Nodes.Count)
        Assert.True(frm.TreeReporting.Nodes(1).IsExpanded)
        frm.Findnode("14")
        Assert.Equal(2, frm.Properties.Item.Count)
        frm.Close()

        ' Paths are joined with &, so the option 100 and 101 values must end with a folder
        ' separator.
        File.Copy(db.Get_Option(101) & "Reports.txt", db.Get_Option(100) & "Reports.txt", True)
        ' Each line reads id;parent;text;sql file;layout file; parent 0 makes a top-level node.
        ' With this per-user file present, the tree shows only its Bank group, so it replaces the
        ' shared Reports.txt.
        File.WriteAllText(db.Get_Option(100) & ActUser & "_Reports.txt", "20;0;Bank;;" & vbCrLf & "21;20;CAMT-Journal;CamtJournal.sql;CamtJournaleinfach.frx" & vbCrLf)
        Try
            frm = Open_Window(False)
            Assert.Equal("Bank", frm.TreeReporting.Nodes(0).Text)
            Assert.Equal(1, frm.TreeReporting.Nodes.Count)
        Finally
            ' Deleted even on failure, because later windows would otherwise build their tree from
            ' this file.
            File.Delete(db.Get_Option(100) & ActUser & "_Reports.txt")
        End Try
    End Sub

    <Fact>
    Public Sub Parameters_take_their_types_and_defaults()
        Dim frm = Open_Window()
        frm.Findnode("2")
        ' Report 2 has three parameters: an empty first value whose choices include Bern, "name"
        ' with choices name/ort/nrprivat, and "Patientenliste".
        Assert.Equal({"", "name", "Patientenliste"}, Values(frm).Select(Function(v) CStr(v)).ToArray)
        Assert.Contains("Bern", CType(frm.Properties.Item(0).Datasource, String()))
        Assert.Equal({"name", "ort", "nrprivat"}, CType(frm.Properties.Item(1).Datasource, String()))
        frm.Findnode("11")
        Assert.Equal({New Date(Today.Year, 1, 1), New Date(Today.Year, 12, 31)}, Values(frm).Take(2).Cast(Of Date).ToArray)
        frm.Findnode("14")
        ' The last day of the month is the first day plus one month minus one day. For example, 1
        ' February becomes 1 March, then 28 February in a common year.
        Assert.Equal({New Date(Today.Year, Today.Month, 1), New Date(Today.Year, Today.Month, 1).AddMonths(1).AddDays(-1)}, Values(frm).Cast(Of Date).ToArray)
        frm.Findnode("13")
        Assert.Equal(Today, Values(frm)(0))
        frm.Findnode("4")
        ' Under de-CH, CStr(Today) gives dd.MM.yyyy, matching the form of the "01.01.2000"
        ' default.
        Assert.Equal({"01.01.2000", CStr(Today), "0"}, Values(frm).Select(Function(v) CStr(v)).ToArray)
        frm.Findnode("15")
        Assert.Equal({Today.Year, Today.Year - 1}, Values(frm).Cast(Of Integer).ToArray)
        frm.Findnode("12")
        Dim months = CType(frm.Properties.Item(0).Datasource, String())
        ' Report 12 offers 25 month entries, and entry 1 begins with the MM.yyyy of twelve months
        ' ahead.
        Assert.Equal(25, months.Length)
        Assert.Equal(Today.AddMonths(12).ToString("MM.yyyy"), months(1).Substring(0, 7))
        frm.Findnode("21")
        Assert.Equal(4, CType(frm.Properties.Item(0).Datasource, String()).Length)
        ' Report 21 offers four entries of the form "number -- file name".
        Assert.Contains("3 -- camt053_geschaeftskonto_2.xml", CType(frm.Properties.Item(0).Datasource, String()))
    End Sub

    <Fact>
    Public Sub Aufbereiten_fills_the_preview_grid_and_own_window()
        Dim frm = Open_Window()
        frm.Findnode("2")
        frm.Properties.Item(0).Value = "Bern"
        ' Button1 prepares the report into the window's own preview. The option 103 text must show
        ' up on it.
        frm.Button1.PerformClick()
        Assert.Contains("Muster", Preview(frm))
        Assert.DoesNotContain("Beispiel", Preview(frm))
        Assert.Contains(db.Get_Option(103), Preview(frm))
        ' A place name containing an apostrophe must still run and must not list Anna.
        frm.Properties.Item(0).Value = "Val d'Illiez"
        frm.Button1.PerformClick()
        Assert.DoesNotContain("Anna", Preview(frm))

        frm.Findnode("12")
        Dim monat As String = Today.AddDays(-5).ToString("MM.yyyy") ' the month of invoice 6 only
        ' Entries begin with MM.yyyy followed by more text. After Show_Report the value is cut
        ' back to the seven-character month.
        frm.Properties.Item(0).Value = CType(frm.Properties.Item(0).Datasource, String()).First(Function(m) m.StartsWith(monat))
        ' With CheckBox3 on, the result goes to DataGridView1, which holds the single invoice of
        ' that month.
        frm.CheckBox3.Checked = True
        frm.Show_Report()
        Assert.Equal(monat, frm.Properties.Item(0).Value)
        Assert.True(frm.DataGridView1.Visible)
        Assert.Equal(1, CType(frm.DataGridView1.DataSource, DataTable).Rows.Count)

        frm.CheckBox3.Checked = False
        ' With CheckBox2 on, the report opens in its own frmreport window, and the grid's table is
        ' named Daten_1.
        frm.CheckBox2.Checked = True
        frm.Findnode("15")
        frm.Show_Report()
        Assert.Equal("Daten_1", CType(frm.DataGridView1.DataSource, DataTable).TableName)
        Dim own = Application.OpenForms.OfType(Of frmreport).Single
        Assert.Contains("Jahresvergleich der Rechnungen " & Today.Year & " / " & (Today.Year - 1), Preview(own))
        Dim dieses = db.Get_Tabledata("faktura").Tables(0).Rows.Cast(Of DataRow).Where(Function(r) CDate(r("fakturadatum")).Year = Today.Year)
        ' Expects a line of year, spaces, invoice count, spaces and the sum, with the decimal
        ' point escaped for the regex. (?m) and \r? are needed because pages join lines with CrLf
        ' and $ matches only before the line feed.
        Assert.Matches("(?m)^" & Today.Year & " +" & dieses.Count & " +" & dieses.Sum(Function(r) CDec(r("betrag"))).ToString.Replace(".", "\.") & "\r?$", Preview(own))
    End Sub

    <Fact>
    Public Sub Krankengeschichte_opens_the_report_of_option_60000_for_a_patient()
        Dim frm = Open_Window()
        frm.Findnode(db.Get_Option(60000))
        ' Parameter 2 is set to patient number 1 before the report of option 60000 runs.
        frm.Set_Propertiesvalue(2, "1")
        frm.Show_Report("")
        Assert.Contains("Krankengeschichte Anna Muster", Preview(frm))
        Assert.Contains("Erstuntersuchung", Preview(frm))
        Assert.DoesNotContain("Penicillin", Preview(frm))
    End Sub

    <Fact>
    Public Sub Export_writes_a_pdf_into_the_folder_of_option_102()
        Dim frm = Open_Window()
        frm.Findnode("13")
        ' With CheckBox4 on, Show_Report writes a PDF into the option 102 folder and then tries to
        ' open it.
        frm.CheckBox4.Checked = True
        Dim before = Directory.GetFiles(db.Get_Option(102), "*.pdf")
        Try
            frm.Show_Report()
        Catch ex As ComponentModel.Win32Exception
            ' no PDF viewer to open it on this machine
        End Try
        ' The set difference must be exactly one new PDF, named with today's date as yyyy-MM-dd
        ' followed by an underscore.
        Dim pdf = Directory.GetFiles(db.Get_Option(102), "*.pdf").Except(before).Single
        Assert.StartsWith(Today.ToString("yyyy-MM-dd") & "_", Path.GetFileName(pdf))
        Assert.StartsWith("%PDF", File.ReadAllText(pdf))
    End Sub

    <Fact>
    Public Sub Design_writes_a_saved_layout_back_to_reporting()
        ' The stored layout of report 13 is saved, because the test rewrites the reporting row,
        ' and Finally restores it.
        Dim original As String = db.Get_Tabledata("reporting", "", "select * from reporting where nrreport=@p0", "", False, 13).Tables(0).Rows(0)("reportfile")
        Dim frm = Open_Window()
        frm.Findnode("13")
        frm.CheckBox1.Checked = True
        ' Registered before Show_Report, since CheckBox1 makes Show_Report open the modal
        ' designer. The saved edit must then reach reporting.reportfile.
        On_Design("Offene Posten per", "Offene Rechnungen per")
        Try
            frm.Show_Report()
            db.Get_Tabledata("reporting", "", "select * from reporting where nrreport=@p0", "", False, 13)
            ' Reads the reloaded row from db.dsDaten after the Get_Tabledata call above.
            Assert.Contains("Offene Rechnungen per [Stichtag]", db.dsDaten.Tables(0).Rows(0)("reportfile").ToString)
        Finally
            db.Exec_SQL("update reporting set reportfile=@p0 where nrreport=13", original)
        End Try
    End Sub

    <Fact>
    Public Sub Patienten_Auswahl_puts_the_chosen_number_into_the_second_parameter()
        Dim frm = Open_Window()
        frm.Findnode("2")
        ' Only report 3 carries ContextMenuStrip1 on the grid; report 2 has no menu.
        Assert.Null(frm.Properties.ContextMenuStrip)
        frm.Findnode("3")
        Assert.Same(frm.ContextMenuStrip1, frm.Properties.ContextMenuStrip)
        Dim chosen As String = ""
        On_Dialog(Function(f) TypeOf f Is FrmSearchDialog,
                  Sub(f)
                      Dim dlg = CType(f, FrmSearchDialog)
                      dlg.txtName.Text = "kel"
                      ' Typing "kel" in the search dialog fills TextBox1 with patient number 4. It
                      ' is read before OK so the test can compare it with the second parameter.
                      chosen = dlg.TextBox1.Text
                      dlg.btnOK.PerformClick()
                  End Sub)
        frm.PatientenAuswahlToolStripMenuItem.PerformClick()
        Assert.Equal("4", chosen)
        Assert.Equal("4", frm.Properties.Item(1).Value)
        frm.Show_Report()
        Assert.Contains("Keller", Preview(frm))
        Assert.DoesNotContain("Anna", Preview(frm))
    End Sub

    <Fact>
    Public Sub CAMT_journal_shows_the_latest_run()
        Dim frm = Open_Window()
        frm.Show_CAMT_Journal()
        ' The CAMT journal hides the parameter group box and previews the newest run, file _2. A
        ' line of that run without an assigned entry must show as "nicht zugeordnet".
        Assert.False(frm.GroupBox1.Visible)
        Assert.Contains("Datei camt053_geschaeftskonto_2.xml", Preview(frm))
        Assert.Contains("nicht zugeordnet", Preview(frm))
        Assert.DoesNotContain("RF47", Preview(frm))
    End Sub

    <Fact>
    Public Sub Closing_deletes_the_files_the_window_wrote_and_keeps_the_layouts()
        Dim vorher = Directory.GetFiles(db.Get_Option(100))
        Dim frm = Open_Window()
        frm.Findnode("2")
        ' Selecting report 2 adds exactly two files to the option 100 folder.
        Assert.Equal(2, Directory.GetFiles(db.Get_Option(100)).Except(vorher).Count)
        frm.Close()
        ' After Close the folder must list exactly the files it had before, in the same order,
        ' while pre-existing layouts such as empty.frx stay.
        Assert.Equal(vorher, Directory.GetFiles(db.Get_Option(100)))
        Assert.Contains(db.Get_Option(100) & "empty.frx", vorher)
    End Sub
End Class
