Imports System.IO

''' <summary>
''' Reminders on the sample invoices of 02_schema.sql (1: Muster 180.50, overdue; 3: Keller 240.00, first reminder
''' with fee 10; 6: not yet due) and the options of 04_mahnung.sql (deadline 30/20/10 days, fee 10/20/30).
''' Each test prints into a printer folder of its own and takes its booking back.
''' </summary>
Public Class MahnungenTests
    Implements IDisposable

    Private ReadOnly drucker As String = Path.Combine(Path.GetTempPath(), "mahnungen_test_" & Guid.NewGuid.ToString("N"))
    Private ReadOnly kultur As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture

    Public Sub New()
        Environment.SetEnvironmentVariable("DALVIVIO_PRINTER_DIR", drucker)
        Threading.Thread.CurrentThread.CurrentCulture = Globalization.CultureInfo.InvariantCulture
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Environment.SetEnvironmentVariable("DALVIVIO_PRINTER_DIR", Nothing)
        Threading.Thread.CurrentThread.CurrentCulture = kultur
        If Directory.Exists(drucker) Then Directory.Delete(drucker, True)
    End Sub

    Private Shared Function Faktura(nr As Integer) As DataRow
        Dim db As New clsDB
        Return db.Get_Tabledata("faktura", "where nrfaktura=" & nr).Tables(0).Rows(0)
    End Function

    Private Shared Sub Stufe_zuruecknehmen(nr As Integer, stufe As Integer)
        Dim db As New clsDB
        db.Exec_SQL("update faktura set mahndatum" & stufe & "=null, mahnfaelligkeit" & stufe & "=null, mahngebuehr" & stufe & "=0 where nrfaktura=@p0", nr)
    End Sub

    Private Function Gedruckt() As String()
        If Not Directory.Exists(drucker) Then Return {}
        Return Directory.GetFiles(drucker, "*.pdf").Select(Function(f) File.ReadAllText(f, Text.Encoding.GetEncoding(28591))).ToArray
    End Function

    Private Shared Function Rechnungen(g As C1.Win.C1TrueDBGrid.C1TrueDBGrid) As List(Of Integer)
        Return Enumerable.Range(0, g.Splits(0).Rows.Count).Select(Function(i) CInt(g.Columns("nrfaktura").CellValue(i))).ToList
    End Function

    <Fact>
    Public Sub Printing_a_first_reminder_from_the_list_prints_it_books_it_and_drops_it_from_the_list()
        Dim f As New Mahnungen
        Try
            f.Show()
            Application.DoEvents()
            Dim liste = Rechnungen(f.C1Mahnungen1)
            Assert.Contains(1, liste)
            Assert.DoesNotContain(6, liste)
            Assert.Equal("Rechnung Nr.", f.C1Mahnungen1.Columns("nrfaktura").Caption)
            Assert.False(f.C1Mahnungen1.Splits(0).DisplayColumns("nrprivat").Visible)

            f.C1Mahnungen1.Bookmark = liste.IndexOf(1)
            f.DruckenToolStripMenuItem.PerformClick()

            Assert.DoesNotContain(1, Rechnungen(f.C1Mahnungen1))
            Dim rg = Faktura(1)
            Assert.Equal(Today, CDate(rg("mahndatum1")).Date)
            Assert.Equal(Today.AddDays(30), CDate(rg("mahnfaelligkeit1")).Date)
            Assert.Equal(10D, CDec(rg("mahngebuehr1")))
            Dim pdf = Assert.Single(Gedruckt())
            Assert.Contains("Zahlungserinnerung zu Rechnung Nr. 1", pdf)
            Assert.Contains("Anna Muster", pdf)
            Assert.Contains("190.50", pdf)
        Finally
            f.Close()
            Stufe_zuruecknehmen(1, 1)
        End Try
    End Sub

    <Fact>
    Public Sub A_second_reminder_adds_the_earlier_fee_and_restores_a_missing_template()
        Dim db As New clsDB
        Dim vorlage = Path.Combine(db.Get_Option(100), "Mahnung2.frx")
        File.Delete(vorlage)
        Try
            Rg_Funktionen.Mahnung("3", 2, False, False)
            Assert.True(File.Exists(vorlage))
            ' 240.00 + 10.00 of the first reminder + 20.00 of the second
            Assert.Contains("270.00", Assert.Single(Gedruckt()))
            Dim rg = Faktura(3)
            Assert.Equal(20D, CDec(rg("mahngebuehr2")))
            Assert.Equal(Today.AddDays(20), CDate(rg("mahnfaelligkeit2")).Date)
            Assert.Equal(10D, CDec(rg("mahngebuehr1")))
        Finally
            Stufe_zuruecknehmen(3, 2)
        End Try
    End Sub

    <Fact>
    Public Sub A_wrong_stage_or_invoice_prints_and_books_nothing()
        Assert.Throws(Of ArgumentOutOfRangeException)(Sub() Rg_Funktionen.Mahnung("1", 4, False, False))
        Assert.Throws(Of ArgumentException)(Sub() Rg_Funktionen.Mahnung("999", 1, False, False))
        Assert.Throws(Of InvalidCastException)(Sub() Rg_Funktionen.Mahnung("1a", 1, False, False))
        Assert.Empty(Gedruckt())
        Assert.True(IsDBNull(Faktura(1)("mahndatum1")))
    End Sub
End Class
