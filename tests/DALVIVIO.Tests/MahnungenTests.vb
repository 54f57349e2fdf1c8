Imports System.IO

''' <summary>
''' Reminders on the sample invoices of 02_schema.sql (1: Muster 180.50, overdue; 3: Keller 240.00, first reminder
''' with fee 10; 6: not yet due) and the options of 04_mahnung.sql (deadline 30/20/10 days, fee 10/20/30).
''' Each test prints into a printer folder of its own and takes its booking back.
''' </summary>
Public Class MahnungenTests
    Implements IDisposable

    ''' <summary>
    ''' Each instance gets a new GUID, and since xUnit creates one instance per test, no two tests
    ''' share a folder.
    ''' </summary>
    Private ReadOnly drucker As String = Path.Combine(Path.GetTempPath(), "mahnungen_test_" & Guid.NewGuid.ToString("N"))
    ''' <summary>
    ''' Field initializers run before the constructor body, so this captures the culture before it
    ''' is switched to invariant.
    ''' </summary>
    Private ReadOnly kultur As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture

    Public Sub New()
        ' The printing code is pointed at the folder through this variable; the folder need not
        ' exist until something is printed.
        Environment.SetEnvironmentVariable("DALVIVIO_PRINTER_DIR", drucker)
        ' Invariant culture makes amounts appear in the PDFs in the form "190.50".
        Threading.Thread.CurrentThread.CurrentCulture = Globalization.CultureInfo.InvariantCulture
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The variable is cleared so code run after this test does not print into the folder
        ' deleted next.
        Environment.SetEnvironmentVariable("DALVIVIO_PRINTER_DIR", Nothing)
        Threading.Thread.CurrentThread.CurrentCulture = kultur
        If Directory.Exists(drucker) Then Directory.Delete(drucker, True)
    End Sub

    Private Shared Function Faktura(nr As Integer) As DataRow
        Dim db As New clsDB
        ' The row is read anew on each call, so assertions see what was booked in the database
        ' rather than the form's copy.
        Return db.Get_Tabledata("faktura", "", "select * from faktura where nrfaktura=@p0", "", False, nr).Tables(0).Rows(0)
    End Function

    Private Function Gedruckt() As String()
        ' A missing folder means nothing was printed.
        If Not Directory.Exists(drucker) Then Return {}
        ' Code page 28591 is ISO-8859-1, which maps every byte to one character. The binary PDF
        ' therefore reads without decoding errors, and its plain text can be found with Contains.
        Return Directory.GetFiles(drucker, "*.pdf").Select(Function(f) File.ReadAllText(f, Text.Encoding.GetEncoding(28591))).ToArray
    End Function

    Private Shared Function Rechnungen(g As C1.Win.C1TrueDBGrid.C1TrueDBGrid) As List(Of Integer)
        ' Row index i of the shown split maps to position i of the list; Rechtsklick and the
        ' Bookmark settings rely on this.
        Return Enumerable.Range(0, g.Splits(0).Rows.Count).Select(Function(i) CInt(g.Columns("nrfaktura").CellValue(i))).ToList
    End Function

    Private Shared Function Sichern(ParamArray nrs() As Integer) As clsDB
        Dim db As New clsDB
        ' One placeholder is built per number: Sichern(1, 2) queries "in (@p0,@p1)" with 1 and 2
        ' bound in order.
        db.Get_Tabledata("faktura", "", "select * from faktura where nrfaktura in (" & String.Join(",", nrs.Select(Function(n, i) "@p" & i)) & ")", "", False, nrs.Cast(Of Object).ToArray)
        Return db
    End Function

    ''' <summary>Right-clicks the invoice's row, which selects it, and opens the grid's context menu.</summary>
    Private Shared Sub Rechtsklick(g As C1.Win.C1TrueDBGrid.C1TrueDBGrid, nr As Integer)
        ' The point is two pixels below the row's top edge, so the click falls inside the
        ' invoice's row.
        Dim y = g.GetRowDisplayRectangle(Rechnungen(g).IndexOf(nr), False).Top + 2
        ' The current cell is cleared so the selection checked below comes from the simulated
        ' click.
        g.CurrentCell = Nothing
        ' OnMouseDown is non-public, so it is called by reflection, here with a right click at x
        ' 5.
        g.GetType.GetMethod("OnMouseDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(g, {New MouseEventArgs(MouseButtons.Right, 1, 5, y, 0)})
        Assert.Equal(nr, CInt(g.Columns("nrfaktura").Value))
        ' The menu is shown so that its opening runs against the selected row, then closed at
        ' once. The tests read item availability afterwards.
        g.ContextMenuStrip.Show(g, 5, y)
        g.ContextMenuStrip.Close()
    End Sub

    <Fact>
    Public Sub Printing_a_first_reminder_from_the_list_prints_it_books_it_and_drops_it_from_the_list()
        Dim alt = Sichern(1)
        Dim f As New Mahnungen
        Try
            f.Show()
            ' Pending messages from Show are handled before the grids are read.
            Application.DoEvents()
            Dim liste = Rechnungen(f.C1Mahnungen1)
            ' Overdue invoice 1 is listed, while invoice 6, not yet due, is not.
            Assert.Contains(1, liste)
            Assert.DoesNotContain(6, liste)
            Assert.Equal("Rechnung Nr.", f.C1Mahnungen1.Columns("nrfaktura").Caption)
            Assert.False(f.C1Mahnungen1.Splits(0).DisplayColumns("nrprivat").Visible)

            ' The print command acts on the selected row.
            f.C1Mahnungen1.Bookmark = liste.IndexOf(1)
            f.DruckenToolStripMenuItem.PerformClick()

            Assert.DoesNotContain(1, Rechnungen(f.C1Mahnungen1))
            Dim rg = Faktura(1)
            ' The booking uses the first-stage options: dated today, due 30 days later, with a fee
            ' of 10.
            Assert.Equal(Today, CDate(rg("mahndatum1")).Date)
            Assert.Equal(Today.AddDays(30), CDate(rg("mahnfaelligkeit1")).Date)
            Assert.Equal(10D, CDec(rg("mahngebuehr1")))
            Dim pdf = Assert.Single(Gedruckt())
            Assert.Contains("Zahlungserinnerung zu Rechnung Nr. 1", pdf)
            Assert.Contains("Anna Muster", pdf)
            ' The amount is 180.50 plus the fee of 10.
            Assert.Contains("190.50", pdf)
        Finally
            f.Close()
            ' Writes the saved invoice row back, which removes the booking.
            KrankengeschichteTests.Restore(alt)
        End Try
    End Sub

    <Fact>
    Public Sub A_reminder_run_asks_then_reminds_every_listed_invoice_without_a_stop()
        Dim alt = Sichern(1, 2)
        Dim f As New Mahnungen
        Try
            f.Show()
            Application.DoEvents()
            ' The order of the list is not under test, hence the sort.
            Assert.Equal({1, 2}, Rechnungen(f.C1Mahnungen1).OrderBy(Function(n) n))

            Assert.Equal("Alle Mahnungen drucken und verbuchen?", KrankengeschichteTests.Answer(DialogResult.Yes, Sub() f.tsbtnMahnlauf1.PerformClick()))

            ' 2 has a reminder stop: neither printed nor booked, it stays listed
            Assert.Equal({2}, Rechnungen(f.C1Mahnungen1))
            Assert.Contains("Rechnung Nr. 1", Assert.Single(Gedruckt()))
            Assert.Equal(Today, CDate(Faktura(1)("mahndatum1")).Date)
            Assert.True(IsDBNull(Faktura(2)("mahndatum1")))

            ' a run that cannot print says so
            f.C1Mahnungen1.Columns("mahnstop").Value = False
            ' The printer path now names a file rather than a folder, so printing fails. The run
            ' first asks (answered Yes) and then reports the abort (answered OK), whose text is
            ' the second one.
            File.WriteAllText(drucker & ".txt", "")
            Environment.SetEnvironmentVariable("DALVIVIO_PRINTER_DIR", drucker & ".txt")
            Dim texte = KrankengeschichteTests.Answers(Sub() f.tsbtnMahnlauf1.PerformClick(), DialogResult.Yes, DialogResult.OK)
            Assert.StartsWith("Mahnlauf abgebrochen", texte(1))
        Finally
            ' File.Delete does nothing when the file is absent.
            File.Delete(drucker & ".txt")
            f.Close()
            KrankengeschichteTests.Restore(alt)
        End Try
    End Sub

    <Fact>
    Public Sub The_context_menu_sets_or_removes_the_reminder_stop_whichever_is_not_set()
        Dim alt = Sichern(1)
        Dim f As New Mahnungen
        Try
            f.Show()
            Application.DoEvents()
            Rechtsklick(f.C1Mahnungen1, 1)
            ' Only the item that changes the current state is available.
            Assert.True(f.MahnstopSetzenToolStripMenuItem.Available)
            Assert.False(f.MahnstopEntfernenToolStripMenuItem.Available)
            f.MahnstopSetzenToolStripMenuItem.PerformClick()
            ' The stop is written to the database at once.
            Assert.True(CBool(Faktura(1)("mahnstop")))

            Rechtsklick(f.C1Mahnungen1, 1)
            Assert.False(f.MahnstopSetzenToolStripMenuItem.Available)
            Assert.True(f.MahnstopEntfernenToolStripMenuItem.Available)
            f.MahnstopEntfernenToolStripMenuItem.PerformClick()
            Assert.False(CBool(Faktura(1)("mahnstop")))
        Finally
            f.Close()
            KrankengeschichteTests.Restore(alt)
        End Try
    End Sub

    <Fact>
    Public Sub Resetting_a_stage_shows_the_invoice_selected_one_stage_earlier()
        Dim alt = Sichern(5)
        Dim f As New Mahnungen
        Try
            f.Show()
            Application.DoEvents()
            ' Index k of both arrays stands for stage k; menus(0) stays Nothing because the loop
            ' never reaches a reset there.
            Dim grids = {f.C1Mahnungen1, f.C1Mahnungen2, f.C1Mahnungen3, f.C1Mahnungen4}
            Dim menus = {Nothing, f.MahnstufeZurücksetzen2ToolStripMenuItem, f.MahnstufeZurücksetzen3ToolStripMenuItem, f.MahnstufeZurücksetzen4ToolStripMenuItem}
            ' Invoice 5 sits in the fourth list, and this click selects it there.
            Rechtsklick(f.C1Mahnungen4, 5)
            ' invoice 5 (third reminder) walks back to the first list; each reset acts on the row the last one selected
            For stufe = 3 To 1 Step -1
                ' When stufe is 3, the fourth list's reset runs and clears the third stage's
                ' fields; when stufe is 1, the loop ends with the invoice in the first list.
                Dim item = menus(stufe)
                Assert.Equal("Mahnstufe zurücksetzen?", KrankengeschichteTests.Answer(DialogResult.Yes, Sub() item.PerformClick()))
                Dim rg = Faktura(5)
                Assert.True(IsDBNull(rg("mahndatum" & stufe)) AndAlso IsDBNull(rg("mahnfaelligkeit" & stufe)))
                Assert.Equal(0D, CDec(rg("mahngebuehr" & stufe)))
                Assert.DoesNotContain(5, Rechnungen(grids(stufe)))
                ' The invoice is now selected in the list one stage earlier, where the next pass's
                ' reset acts on it.
                Assert.Equal(5, CInt(grids(stufe - 1).Columns("nrfaktura").Value))
            Next
        Finally
            f.Close()
            KrankengeschichteTests.Restore(alt)
        End Try
    End Sub

    <Fact>
    Public Sub Quit_closes_the_window_from_the_toolbar_and_the_menu()
        Dim f As New Mahnungen
        f.Show()
        f.tsbtnquit.PerformClick()
        ' Closing a form that was shown with Show disposes it.
        Assert.True(f.IsDisposed)
        f = New Mahnungen
        f.Show()
        f.BeendenToolStripMenuItem.PerformClick()
        Assert.True(f.IsDisposed)
    End Sub

    <Fact>
    Public Sub A_second_reminder_adds_the_earlier_fee()
        Dim alt = Sichern(3)
        Try
            ' Calls the reminder for invoice 3 at stage 2 directly, without the window.
            Rg_Funktionen.Mahnung("3", 2, False, False)
            ' 240.00 + 10.00 of the first reminder + 20.00 of the second
            Assert.Contains("270.00", Assert.Single(Gedruckt()))
            Dim rg = Faktura(3)
            Assert.Equal(20D, CDec(rg("mahngebuehr2")))
            ' The 20 days and the fee of 20 are the second stage's options, and the first fee
            ' stays as it was.
            Assert.Equal(Today.AddDays(20), CDate(rg("mahnfaelligkeit2")).Date)
            Assert.Equal(10D, CDec(rg("mahngebuehr1")))
        Finally
            KrankengeschichteTests.Restore(alt)
        End Try
    End Sub

    <Fact>
    Public Sub A_template_changed_with_Design_is_kept_when_the_report_window_closes()
        ' Option 101 gives the template folder; the file is read so the Finally can restore it.
        Dim vorlage = Path.Combine(New clsDB().Get_Option(101), "Mahnung1.frx")
        Dim original = File.ReadAllText(vorlage)
        ' An existing Globals.sec is kept; a new one is made only when none is set.
        If Globals.sec Is Nothing Then Globals.sec = New MySecurity
        Dim f As New Mahnungen
        Try
            f.Show()
            Application.DoEvents()
            f.C1Mahnungen1.Bookmark = Rechnungen(f.C1Mahnungen1).IndexOf(1)
            ' This is set up before the Design click; the preview below expects the second text
            ' where the first was.
            AuswertungTests.On_Design("Zahlungserinnerung zu", "Erinnerung an")
            f.DesignToolStripMenuItem.PerformClick()
            ' A report window is opened and closed, and the changed template must survive that.
            Dim frm As New frmAuswertung
            frm.Show()
            frm.Close()
            Dim vorschau As String = Nothing
            ' The handler picks the dialog titled Vorschau, reads the text of its first inner
            ' control and closes the dialog so the click returns.
            AuswertungTests.On_Dialog(Function(d) d.Text = "Vorschau",
                                      Sub(d)
                                          vorschau = d.Controls(0).Controls(0).Text
                                          d.Close()
                                      End Sub)
            f.VorschauToolStripMenuItem.PerformClick()
            Assert.Contains("Erinnerung an Rechnung Nr. 1", vorschau)
        Finally
            f.Close()
            ' Puts the template's original text back even when an assertion failed.
            File.WriteAllText(vorlage, original)
        End Try
    End Sub
End Class
