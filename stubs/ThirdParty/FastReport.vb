' Stand-in for FastReport .NET (Report, PreviewControl, PDFExport). No renderer: Load reads the .frx XML;
' Prepare lays out each TextObject's Text as lines of text pages, [Param] and [Table.Column] replaced
' (a DataBand repeats for each row of its DataSource, PageHeader/PageFooter bands repeat on each page);
' Show/ShowPrepared show the pages in the Preview control (or a window); Export writes them as a plain
' PDF; Design edits the .frx text in a dialog. Print is a printer stand-in: it writes the pages as a PDF
' into the folder named by the environment variable DALVIVIO_PRINTER_DIR, or else <temp folder>/printed/.
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Xml.Linq

Namespace FastReport
    <Flags> Public Enum PreviewButtons
        Print = 1
        Open = 2
        Save = 4
        Email = 8
        Find = 16
        Zoom = 32
        Outline = 64
        PageSetup = 128
        Edit = 256
        Watermark = 512
        Navigator = 1024
    End Enum

    Public Class Report
        Inherits System.ComponentModel.Component
        Private Const PageLines As Integer = 60
        Private _file As String = "", _frx As XDocument
        Private ReadOnly _params As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
        Private ReadOnly _data As New Dictionary(Of String, Global.FastReport.Data.DataSourceBase)(StringComparer.OrdinalIgnoreCase)
        Private _pages As List(Of String)
        Public Property Preview As Global.FastReport.Preview.PreviewControl

        Public Sub Load(fileName As String)
            _frx = XDocument.Load(fileName)
            _file = fileName
        End Sub

        Public Sub SetParameterValue(name As String, value As Object)
            _params(name) = value
        End Sub

        Public Sub RegisterData(data As DataSet)
            For Each t As DataTable In data.Tables
                _data(t.TableName) = New Global.FastReport.Data.DataSourceBase With {.Table = t}
            Next
        End Sub

        Public Function GetDataSource(name As String) As Global.FastReport.Data.DataSourceBase
            Return If(_data.ContainsKey(name), _data(name), Nothing)
        End Function

        Public Sub Prepare()
            _pages = New List(Of String)
            For Each page In _frx.Root.Elements("ReportPage")
                Dim head As New List(Of String), body As New List(Of String), foot As New List(Of String)
                For Each band In page.Elements
                    Render(band, If(band.Name.LocalName = "PageHeaderBand", head, If(band.Name.LocalName = "PageFooterBand", foot, body)))
                Next
                Dim size = Math.Max(1, PageLines - head.Count - foot.Count), first = _pages.Count
                For i = 0 To Math.Max(0, body.Count - 1) Step size
                    _pages.Add(String.Join(vbCrLf, head.Concat(body.Skip(i).Take(size)).Concat(foot)))
                Next
                For i = first To _pages.Count - 1
                    _pages(i) = _pages(i).Replace("[Page#]", CStr(i - first + 1)).Replace("[TotalPages#]", CStr(_pages.Count - first))
                Next
            Next
            If _pages.Count = 0 Then _pages.Add("")
        End Sub

        ' Lines of a band: its TextObjects grouped by Top, placed by Left; a DataBand once per row of its DataSource.
        Private Sub Render(band As XElement, lines As List(Of String))
            If band.Name.LocalName <> "DataBand" Then
                RenderObjects(band, lines, "", Nothing)
                Return
            End If
            Dim src = CStr(band.Attribute("DataSource")), ds = GetDataSource(src)
            If ds Is Nothing Then Return
            For Each r As DataRow In ds.Table.Rows
                RenderObjects(band, lines, src, r)
            Next
        End Sub

        Private Sub RenderObjects(band As XElement, lines As List(Of String), src As String, row As DataRow)
            For Each g In band.Elements("TextObject").GroupBy(Function(o) Num(o, "Top")).OrderBy(Function(x) x.Key)
                Dim line As New StringBuilder
                For Each o In g.OrderBy(Function(x) Num(x, "Left"))
                    Dim col = CInt(Num(o, "Left") / 7)
                    If line.Length > 0 Then line.Append(" "c)
                    If col > line.Length Then line.Append(" "c, col - line.Length)
                    line.Append(Expand(CStr(o.Attribute("Text")), src, row))
                Next
                lines.AddRange(line.ToString.Replace(vbCrLf, vbLf).Split(ControlChars.Lf))
            Next
        End Sub

        Private Shared Function Num(o As XElement, name As String) As Double
            Dim v As Double
            Double.TryParse(CStr(o.Attribute(name)), Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, v)
            Return v
        End Function

        ' [Param] -> parameter value; [Table.Column] -> column of the band's row of that table (or its first row).
        Private Function Expand(text As String, src As String, row As DataRow) As String
            Return Regex.Replace(If(text, ""), "\[([^\[\]]+)\]",
                Function(m)
                    Dim key = m.Groups(1).Value
                    If key.EndsWith("#") Then Return m.Value
                    If _params.ContainsKey(key) Then Return If(_params(key), "").ToString
                    Dim dot = key.IndexOf("."c)
                    If dot < 0 Then Return ""
                    Dim tbl = key.Substring(0, dot), colname = key.Substring(dot + 1), r As DataRow = Nothing
                    If String.Equals(tbl, src, StringComparison.OrdinalIgnoreCase) Then
                        r = row
                    ElseIf _data.ContainsKey(tbl) AndAlso _data(tbl).Table.Rows.Count > 0 Then
                        r = _data(tbl).Table.Rows(0)
                    End If
                    If r Is Nothing OrElse Not r.Table.Columns.Contains(colname) Then Return ""
                    Return r(colname).ToString
                End Function)
        End Function

        Public Sub Show()
            Prepare()
            ShowPrepared()
        End Sub

        Public Sub ShowPrepared()
            If Preview IsNot Nothing Then
                Preview.ShowPages(_pages)
                Return
            End If
            Using f As New Form With {.Text = "Vorschau", .Size = New Size(800, 700), .StartPosition = FormStartPosition.CenterScreen}
                Dim pc As New Global.FastReport.Preview.PreviewControl With {.Dock = DockStyle.Fill}
                f.Controls.Add(pc)
                pc.ShowPages(_pages)
                f.KeyPreview = True
                AddHandler f.KeyDown, Sub(s, e) If e.KeyCode = Keys.Escape Then f.Close()
                f.ShowDialog()
            End Using
        End Sub

        ''' <summary>
        ''' The export object is ignored, so none of its settings reach the file. In FastReport the
        ''' PDFExport's options shape the written PDF.
        ''' </summary>
        Public Sub Export(export As Global.FastReport.Export.Pdf.PDFExport, fileName As String)
            WritePdf(_pages, fileName)
        End Sub

        ' Printer stand-in: the printed pages land as a PDF in DALVIVIO_PRINTER_DIR or <temp>/printed/.
        Public Sub Print()
            Prepare()
            Dim dir = Environment.GetEnvironmentVariable("DALVIVIO_PRINTER_DIR")
            If String.IsNullOrEmpty(dir) Then dir = Path.Combine(Path.GetTempPath(), "printed")
            Directory.CreateDirectory(dir)
            Dim baseName = Path.Combine(dir, Path.GetFileNameWithoutExtension(_file) & "_" & Now.ToString("yyyyMMdd-HHmmss-fff"))
            Dim target = baseName & ".pdf", n = 1
            While File.Exists(target)
                n += 1
                target = baseName & "_" & n & ".pdf"
            End While
            WritePdf(_pages, target)
        End Sub

        ' Edits the .frx text; Save writes the file.
        Public Sub Design()
            Using f As New Form With {.Text = "Berichtsdesign - " & _file, .Size = New Size(800, 700), .StartPosition = FormStartPosition.CenterScreen}
                Dim box As New TextBox With {.Multiline = True, .ScrollBars = ScrollBars.Both, .WordWrap = False, .Dock = DockStyle.Fill,
                    .Font = New Font(FontFamily.GenericMonospace, 9), .Text = File.ReadAllText(_file)}
                Dim save As New Button With {.Text = "Speichern", .Dock = DockStyle.Right}
                Dim cancel As New Button With {.Text = "Abbrechen", .Dock = DockStyle.Right, .DialogResult = DialogResult.Cancel}
                Dim bar As New Panel With {.Dock = DockStyle.Bottom, .Height = 30}
                bar.Controls.AddRange({save, cancel})
                f.Controls.AddRange({box, bar})
                f.CancelButton = cancel
                AddHandler save.Click, Sub()
                                           Try
                                               XDocument.Parse(box.Text)
                                           Catch ex As Exception
                                               MessageBox.Show(ex.Message, f.Text)
                                               Return
                                           End Try
                                           File.WriteAllText(_file, box.Text)
                                           f.DialogResult = DialogResult.OK
                                       End Sub
                f.ShowDialog()
            End Using
        End Sub

        ' A plain PDF: one A4 page per text page, Helvetica 10pt, hand-written objects and xref.
        Private Shared Sub WritePdf(pages As List(Of String), fileName As String)
            Dim enc = Encoding.GetEncoding(1252)
            Dim objs As New List(Of String) From {"<< /Type /Catalog /Pages 2 0 R >>", "",
                "<< /Type /Font /Subtype /Type1 /BaseFont /Helvetica /Encoding /WinAnsiEncoding >>"}
            Dim kids As New List(Of String)
            For Each p In pages
                Dim s As New StringBuilder("BT /F1 10 Tf 12 TL 40 800 Td" & vbLf)
                For Each l In p.Replace(vbCrLf, vbLf).Split(ControlChars.Lf)
                    s.Append("(" & l.Replace("\", "\\").Replace("(", "\(").Replace(")", "\)").Replace(vbTab, "    ") & ") Tj T*" & vbLf)
                Next
                s.Append("ET")
                objs.Add("<< /Length " & enc.GetByteCount(s.ToString) & " >>" & vbLf & "stream" & vbLf & s.ToString & vbLf & "endstream")
                objs.Add("<< /Type /Page /Parent 2 0 R /MediaBox [0 0 595 842] /Resources << /Font << /F1 3 0 R >> >> /Contents " & objs.Count & " 0 R >>")
                kids.Add(objs.Count & " 0 R")
            Next
            objs(1) = "<< /Type /Pages /Kids [" & String.Join(" ", kids) & "] /Count " & kids.Count & " >>"
            Using ms As New MemoryStream
                Dim put = Sub(t As String)
                              Dim b = enc.GetBytes(t)
                              ms.Write(b, 0, b.Length)
                          End Sub
                put("%PDF-1.4" & vbLf)
                Dim offsets As New List(Of Long)
                For i = 0 To objs.Count - 1
                    offsets.Add(ms.Position)
                    put((i + 1) & " 0 obj" & vbLf & objs(i) & vbLf & "endobj" & vbLf)
                Next
                Dim xref = ms.Position
                put("xref" & vbLf & "0 " & (objs.Count + 1) & vbLf & "0000000000 65535 f " & vbLf)
                For Each o In offsets
                    put(o.ToString("0000000000") & " 00000 n " & vbLf)
                Next
                put("trailer" & vbLf & "<< /Size " & (objs.Count + 1) & " /Root 1 0 R >>" & vbLf & "startxref" & vbLf & xref & vbLf & "%%EOF" & vbLf)
                File.WriteAllBytes(fileName, ms.ToArray)
            End Using
        End Sub
    End Class
End Namespace

Namespace FastReport.Data
    Public Class DataSourceBase
        ''' <summary>
        ''' Enabled is only stored here and changes nothing, because every registered table stays
        ''' usable in Prepare. In FastReport it decides whether the data source is available to the
        ''' report.
        ''' </summary>
        Public Property Enabled As Boolean
        Friend Table As DataTable
    End Class
End Namespace

Namespace FastReport.Utils
    Public Enum UIStyle
        VisualStudio2005
    End Enum
End Namespace

Namespace FastReport.Export.Pdf
    Public Class PDFExport
    End Class
End Namespace

Namespace FastReport.Preview
    ' Shows the prepared text pages read-only.
    Public Class PreviewControl
        Inherits UserControl
        Private ReadOnly _box As New TextBox With {.Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Both,
            .WordWrap = False, .Dock = DockStyle.Fill, .Font = New Font(FontFamily.GenericMonospace, 9), .BackColor = Color.White}
        ''' <summary>
        ''' Buttons, PageOffset, SaveInitialDirectory and UIStyle are only stored here and have no
        ''' effect on the text box. FastReport's preview uses Buttons to pick the toolbar buttons it
        ''' shows.
        ''' </summary>
        Public Property Buttons As PreviewButtons
        Public Property PageOffset As Point
        Public Property SaveInitialDirectory As String
        Public Property UIStyle As Utils.UIStyle

        Public Sub New()
            Controls.Add(_box)
        End Sub

        Friend Sub ShowPages(pages As List(Of String))
            _box.Text = String.Join(vbCrLf, pages.Select(Function(p, i) "--- Seite " & (i + 1) & " / " & pages.Count & " ---" & vbCrLf & p))
        End Sub
    End Class
End Namespace
