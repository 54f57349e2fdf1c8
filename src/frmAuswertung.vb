''' <summary>
''' Builds a tree of available reports and runs the selected one through FastReport. The reports
''' come either from the Reporting table or from a Reports.txt file in the option-100 folder.
''' Selecting a node fixes an SQL file and an .frx template for that report. Fill_Parameter turns
''' the SQL file's '#' lines into property-grid items, one per parameter and in file order, and
''' Show_Report reads them back by that same index. Show_Report splits the SQL file into commands,
''' loads one table per command, then previews, designs or exports the report. Files written on
''' selection are deleted by name when the form closes.
''' </summary>
Public Class frmAuswertung
    ''' <summary>
    ''' Full path of the SQL file for the current report. It is set by the AfterSelect handler,
    ''' get_filenames or Show_CAMT_Journal, and read by Fill_Parameter and Show_Report. The
    ''' AfterSelect handler clears it to "" when it fails.
    ''' </summary>
    Dim sqlfilename As String
    ''' <summary>
    ''' Full path of the .frx template for the current report. Show_Report copies empty.frx to this
    ''' path when no file exists there yet.
    ''' </summary>
    Dim reportfilename As String
    Dim intdb As New clsDB
    ''' <summary>
    ''' Report objects parsed from Reports.txt, held in a 1-based VB Collection. It is only filled
    ''' in file mode and is not cleared, so each call of Get_Reports in file mode appends another
    ''' full set of entries.
    ''' </summary>
    Dim ReportCollection As New Collection
    ''' <summary>
    ''' Reportparameter objects in the order their '#' lines appear in the SQL file. Entry n here
    ''' belongs to property item n-1, and Show_Report relies on that pairing to fetch each value.
    ''' </summary>
    Dim ParameterColleation As New Collection
    ''' <summary>
    ''' Scratch list for SearchTheTreeView, which clears it at the start of every search.
    ''' </summary>
    Dim NodesThatMatch As New List(Of TreeNode)
    Dim tempfiles As New List(Of String) ' Dateien, die das Fenster im Ordner der Option 100 geschrieben hat
    ''' <summary>
    ''' Read once when the form is constructed. The option text is upper-cased before it is compared
    ''' with "TRUE", so "true" counts as well. This flag selects database storage over the file
    ''' folders in Get_Reports and TreeReporting_AfterSelect.
    ''' </summary>
    Dim usedb As Boolean = UCase(intdb.Get_Option(60010, True)) = "TRUE" ' Datenbank für Reports sql,frx und titles

    ''' <summary>
    ''' Selects the first node in depth-first order whose Tag equals keyvalue, which raises
    ''' AfterSelect and loads that report's parameters. When no node matches, SelectedNode is set to
    ''' Nothing. The function returns True unless an exception occurs; on an exception it falls
    ''' through and returns the default False.
    ''' </summary>
    Public Function Findnode(ByVal keyvalue As String) As Boolean

        Try
            TreeReporting.SelectedNode = SearchTheTreeView(TreeReporting, keyvalue)


            Return True

        Catch ex As Exception


        End Try

    End Function
    ''' <summary>
    ''' Writes iValue into the property item at zero-based index propertynr. That index follows the
    ''' order of the '#' lines in the current SQL file.
    ''' </summary>
    Public Function Set_Propertiesvalue(ByVal propertynr As Integer, ByVal iValue As String)
        Properties.Item(propertynr).Value = iValue
    End Function
    ''' <summary>
    ''' Searches in pre-order, so a top-level node is checked before its children. The first node in
    ''' that order wins, even when the same Tag occurs again deeper in the tree.
    ''' </summary>
    Private Function SearchTheTreeView(ByVal TV As TreeView, ByVal Tag As String) As TreeNode

        Me.NodesThatMatch.Clear()
        For Each OneNode As TreeNode In TV.Nodes
            If OneNode.Tag = Tag Then NodesThatMatch.Add(OneNode)
            RecursiveSearch(OneNode, Tag)
        Next
        If NodesThatMatch.Count > 0 Then Return NodesThatMatch(0)
        Return Nothing
    End Function

    ''' <summary>
    ''' Descends into every child, adding matches in visiting order. The recursion stops at nodes
    ''' that have no children.
    ''' </summary>
    Private Sub RecursiveSearch(ByVal treeNode As TreeNode, ByVal tag As String)
        For Each oneNode As TreeNode In treeNode.Nodes
            If oneNode.Tag = tag Then NodesThatMatch.Add(oneNode)
            RecursiveSearch(oneNode, tag)
        Next
    End Sub

    Private Sub SchliessenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SchliessenToolStripMenuItem.Click
        Me.Close()
    End Sub

    Private Sub tsbtnquit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbtnquit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The tree is filled before Set_Form_Security runs, so filling the tree raises its selection
    ''' events before the security settings are applied.
    ''' </summary>
    Private Sub frmAuswertung_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Get_Reports()
        sec.Set_Form_Security(Me)
    End Sub
    ''' <summary>
    ''' Loads only active rows whose funktionsstufe is at least the current Funktionsstufe. Rows are
    ''' ordered by parent and then sort, so siblings appear in sort order. The tree is not cleared
    ''' here.
    ''' </summary>
    Public Sub Get_Reports_from_db()
        Dim mydb As New clsDB
        mydb.Get_Tabledata("Reporting", "", "Select * from reporting where aktiv=1 and funktionsstufe >=" & Funktionsstufe.ToString & " order by parent, sort", "", False, Nothing)
        Load_Treeview(mydb.dsDaten, TreeReporting)


    End Sub
    ''' <summary>
    ''' Copies the first table into a fresh DataSet and adds a relation that links each row's Parent
    ''' to the nrreport of its parent row. LoadTreeView walks that relation to build the hierarchy.
    ''' Nothing happens when the DataSet is Nothing.
    ''' </summary>
    Private Sub Load_Treeview(ByVal oSourceData As DataSet, ByRef tree As TreeView)
        If (Not oSourceData Is Nothing) Then
            'Get the data as a dataview
            Dim oDV As DataView = oSourceData.Tables(0).DefaultView
            Dim oDT As DataTable = oDV.Table
            Dim oDS As New DataSet
            'Add a copy to the new DataSet (Always add the extra table first)
            oDS.Tables.Add(oDT.Copy)
            If Not oDS.Relations.Contains("SelfRefenceRelation") Then
                oDS.Relations.Add("SelfRefenceRelation", oDS.Tables(0).Columns("nrreport"), oDS.Tables(0).Columns("Parent"))
            End If
            'Dispose
            oDT.Dispose()
            oDT = Nothing
            LoadTreeView(oDS, tree)
            'Dispose
            oDS.Dispose()
            oDS = Nothing

        End If
    End Sub
    'Load the top level nodes that are a child of the root element, then recursively load

    'the other nodes.

    Private Sub LoadTreeView(ByVal oDS As DataSet, ByRef oTreeview As TreeView)
        ' Find the top level tree elements, these have a Parent of 0
        For Each oDR As DataRow In oDS.Tables(0).Rows
            ' Rows with a null Parent are skipped. Any other row is reached only through
            ' GetChildRows of a row above it. A report whose parent row was filtered out of the
            ' query therefore never appears in the tree.
            If Not oDR.IsNull("Parent") Then
                If oDR("Parent") = 0 Then

                    'Set the top level node
                    Dim oTreeNode As TreeNode = New TreeNode
                    oTreeNode.Text = oDR("Bezeichnung").ToString
                    ' The Tag holds nrreport as a string. The AfterSelect handler converts it back
                    ' with CInt, Findnode matches against it, and the designer path uses it as the
                    ' key for saving.
                    oTreeNode.Tag = oDR("nrreport").ToString
                    ' Image index 0 marks top-level nodes; RecursivelyLoadTree uses index 1 for
                    ' all deeper levels.
                    oTreeNode.ImageIndex = 0
                    oTreeNode.SelectedImageIndex = 0
                    oTreeNode.StateImageIndex = 0
                    oTreeview.Nodes.Add(oTreeNode)
                    'Now call a recursive function to build the true nodes
                    RecursivelyLoadTree(oDR, oTreeNode)
                End If
            End If
        Next
        'Dispose
        oDS.Dispose()
        oDS = Nothing

    End Sub

    'The terminating condition for this recursive call is 'No more data rows to process'

    Private Sub RecursivelyLoadTree(ByVal oDataRow As DataRow, ByRef oNode As TreeNode)
        ' Returns the rows whose Parent equals this row's nrreport. The recursion ends on rows
        ' that have no children.
        For Each oCategoryRow As DataRow In oDataRow.GetChildRows("SelfRefenceRelation")
            Dim oTreeNode As New TreeNode
            oTreeNode.Text = oCategoryRow("Bezeichnung").ToString
            oTreeNode.Tag = oCategoryRow("nrreport").ToString
            oTreeNode.ImageIndex = 1
            oTreeNode.SelectedImageIndex = 1
            oTreeNode.StateImageIndex = 1
            oNode.Nodes.Add(oTreeNode)
            'For this node see if there are child nodes

            RecursivelyLoadTree(oCategoryRow, oTreeNode)
        Next
    End Sub
    ''' <summary>
    ''' In file mode this builds at most two levels. A report with Parentid 0 starts a new top-level
    ''' node; a report with any other Parentid is attached to the most recent top-level node. The
    ''' file order, not the Parentid value, therefore decides the grouping. Example: A(0), B(5),
    ''' C(0), D(1) puts B under A and D under C.
    ''' </summary>
    Public Sub Get_Reports()

        'öffnet die Datei Reports.txt und baut daraus die Baumstruktur der Auswertungen auf

        Dim lastnode As TreeNode


        If usedb Then
            Get_Reports_from_db()
            Exit Sub
        End If
        'aus optionstabelle auslesen
        Dim Files() As String = System.IO.Directory.GetFiles(intdb.Get_Option(100, True), "*.frx")

        TreeReporting.Nodes.Clear()
        Dim templatefile As String
        templatefile = intdb.Get_Option(100, True)
        ' A per-user list, named from ActUser followed by _Reports.txt, is preferred; the shared
        ' Reports.txt is the fallback. No separator is added to the option value here, so it must
        ' already end with one.
        templatefile = templatefile & ActUser.ToString & "_Reports.txt"
        If System.IO.File.Exists(templatefile) Then
            ' File number 1 is also used by Show_CAMT_Journal; each of them closes it after
            ' reading.
            FileOpen(1, templatefile, OpenMode.Input)
        Else
            FileOpen(1, intdb.Get_Option(100, True) & "Reports.txt", OpenMode.Input)
        End If

        Dim Filedata As String
        Do Until EOF(1)
            ' Each field returned by Input becomes one Report, whose constructor parses the text.
            Input(1, Filedata)
            ReportCollection.Add(New Report(Filedata))
        Loop
        FileClose(1)

        For i As Integer = 1 To ReportCollection.Count
            Dim Report As Report
            Report = ReportCollection(i)
            If Report.Parentid = 0 Then
                lastnode = New TreeNode
                lastnode.Text = Report.Reportname
                lastnode.Tag = Report.Keyvalue
                TreeReporting.Nodes.Add(lastnode)

            Else

                Dim nextnode = New TreeNode
                nextnode.Text = Report.Reportname
                nextnode.Tag = Report.Keyvalue
                lastnode.Nodes.Add(nextnode)

            End If
        Next
        TreeReporting.ExpandAll()
        ' Selecting the first node raises AfterSelect, so the first report's files and parameters
        ' load straight away. With an empty list, Nodes(0) throws.
        TreeReporting.SelectedNode = TreeReporting.Nodes(0)


    End Sub

    ''' <summary>
    ''' In database mode the SQL and Reportfile columns of the chosen row are written to timestamped
    ''' files in the option-100 folder. In file mode get_filenames looks the paths up. Both modes
    ''' then rebuild the parameter grid.
    ''' </summary>
    Private Sub TreeReporting_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeReporting.AfterSelect
        'ausgewählten node herausfinden
        'frx und sql datei in die varliablen stellen

        Try
            Properties.HelpVisible = False
            Dim iKeynr As Integer = CInt(TreeReporting.SelectedNode.Tag)
            If usedb Then
                reportfilename = intdb.Get_Option(100, True)
                ' Both names share the yyyyMMddhhmmss timestamp and differ only in extension. A
                ' second selection within the same second therefore reuses and overwrites the same
                ' file names.
                sqlfilename = reportfilename & Now.ToString("yyyyMMddhhmmss") & ".sql"
                reportfilename = reportfilename & Now.ToString("yyyyMMddhhmmss") & ".frx"
                ' Only bare file names are stored, so DeleteWrittenFiles matches them against the
                ' files of the option-100 folder.
                tempfiles.AddRange({System.IO.Path.GetFileName(sqlfilename), System.IO.Path.GetFileName(reportfilename)})

                Dim mydb As New clsDB
                ' Rows(0) throws when no row has this nrreport; the Catch below handles that case.
                mydb.Get_Tabledata("Report", "", "Select * from reporting where nrreport=" & iKeynr.ToString, "", False, Nothing)
                Dim texteFichier As IO.StreamWriter
                texteFichier = New IO.StreamWriter(sqlfilename)
                texteFichier.Write(mydb.dsDaten.Tables(0).Rows(0).Item("SQL"))
                texteFichier.Close()
                texteFichier = Nothing

                Dim reportfile As IO.StreamWriter
                reportfile = New IO.StreamWriter(reportfilename)
                reportfile.Write(mydb.dsDaten.Tables(0).Rows(0).Item("Reportfile"))
                reportfile.Close()
                reportfile = Nothing

                Fill_Parameter()
                Exit Sub
            End If
            get_filenames()
            Fill_Parameter()
        Catch
            ' No report is selected then: a later run names the missing SQL file instead of running the last one.
            sqlfilename = ""
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Matches on the node's displayed text rather than its Tag. When two reports share a name, the
    ''' last one in the collection wins. When none match, the previous file names stay in place. A
    ''' trailing backslash is added to both folders.
    ''' </summary>
    Public Sub get_filenames()
        For i As Integer = 1 To ReportCollection.Count
            Dim Report As Report
            Report = ReportCollection(i)
            If Report.Reportname = TreeReporting.SelectedNode.Text Then
                sqlfilename = intdb.Get_Option(101, True)
                If Strings.Right(sqlfilename, 1) <> "\" Then
                    sqlfilename = sqlfilename & "\"
                End If
                sqlfilename = sqlfilename & Report.sqlfile

                reportfilename = intdb.Get_Option(100, True)
                If Strings.Right(reportfilename, 1) <> "\" Then
                    reportfilename = reportfilename & "\"
                End If

                reportfilename = reportfilename & Report.reportfile



            End If

        Next


    End Sub
    ''' <summary>
    ''' Rebuilds the grid from scratch: one item per '#' line, in file order. That order gives the
    ''' item index Show_Report uses. A missing SQL file makes the StreamReader throw to the caller.
    ''' </summary>
    Public Sub Fill_Parameter()
        ParameterColleation.Clear()

        'öffnet die sql datei, überprüft wenn die Zeile mit # beginnt ob sie ein Parameter ist und listet die Parameter in einer Collection auf

        Dim File As IO.StreamReader
        Dim Fileline As String
        File = New IO.StreamReader(sqlfilename)
        Do While File.Peek >= 0
            Fileline = File.ReadLine
            If Strings.Left(Fileline, 1) = "#" Then
                ParameterColleation.Add(New Reportparameter(Fileline))
            End If

        Loop
        File.Close()

        Properties.ShowCustomProperties = True
        Properties.Item.Clear()
        Properties.ContextMenuStrip = Nothing
        If ParameterColleation.Count > 0 Then

            For n As Integer = 1 To ParameterColleation.Count
                Dim repparam As Reportparameter = ParameterColleation(n)
                ' HelpVisible is overwritten for every parameter, so the final setting follows the
                ' last parameter's description alone.
                If repparam.description <> "" Then
                    Properties.HelpVisible = True
                Else
                    Properties.HelpVisible = False
                End If

                Select Case UCase(repparam.Parametertype)
                    ' The default is a ';'-separated list whose first entry is the initial value.
                    ' Example: "A;B;C" shows A, with A, B and C in the dropdown.
                    Case "TABLE"
                        Dim tables() As String = repparam.ParameterDefault.Split(";")
                        Properties.Item.Add(repparam.Parameterbezeichnung, tables(0), False, "Tabellenauswahl", repparam.description, True)
                        Properties.Item(Properties.Item.Count - 1).Datasource = tables
                        Properties.Item(Properties.Item.Count - 1).IsDropdownResizable = False
                        Dim ja_Nein() As String
                        ja_Nein = New String() {"Ja", "Nein"}



                    Case "DATATABLE"

                        Dim tables() As String = repparam.ParameterDefault.Split(";")
                        Dim intdb As New clsDB
                        ' The default text is executed as a query. Each row becomes "col0 -- col1"
                        ' when the result has two or more columns, or col0 otherwise, and the
                        ' entries are joined with '~'.
                        intdb.Get_Tabledata("Parameter", "", repparam.ParameterDefault, "", False, Nothing)
                        Dim parameterstring As String = ""
                        For Each row As DataRow In intdb.dsDaten.Tables(0).Rows
                            If parameterstring <> "" Then
                                parameterstring = parameterstring & "~"
                            End If
                            If intdb.dsDaten.Tables(0).Columns.Count > 1 Then
                                Try
                                    parameterstring = parameterstring & row.Item(0).ToString & " -- " & row.Item(1).ToString
                                Catch ex As Exception
                                    MsgBox(ex.Message)
                                End Try
                            Else
                                parameterstring = parameterstring & row.Item(0)
                            End If


                        Next
                        ' The leading '~' makes the first split entry empty, so the item starts
                        ' blank. Example: rows (1,Nord),(2,Süd) give {"", "1 -- Nord", "2 --
                        ' Süd"}. Show_Report later cuts each value at " -- " to keep only the key.
                        parameterstring = "~" & parameterstring
                        tables = parameterstring.Split("~")
                        Properties.Item.Add(repparam.Parameterbezeichnung, tables(0), False, "Tabellenauswahl", repparam.description, True)
                        Properties.Item(Properties.Item.Count - 1).Datasource = tables
                        Properties.Item(Properties.Item.Count - 1).IsDropdownResizable = False
                        Dim ja_Nein() As String
                        ja_Nein = New String() {"Ja", "Nein"}

                    Case Else
                        Dim pvalue As String = repparam.ParameterDefault
                        Select Case pvalue

                            Case "now"
                                ' "now" yields today's date with the time part zero.
                                Properties.Item.Add(repparam.Parameterbezeichnung, New Date(Today.Ticks), False, "Parameter", repparam.description, True)
                            Case Else
                                Dim s As String = repparam.ParameterDefault
                                If IsNumeric(s) Then
                                    Properties.Item.Add(repparam.Parameterbezeichnung, s, False, "Parameter", repparam.description, True)
                                    If repparam.Parameterbezeichnung = "Nummern (Komma-Getrennt)" Then
                                        Properties.ContextMenuStrip = ContextMenuStrip1
                                    End If
                                Else
                                    Select Case s
                                        Case "currentyear"
                                            Properties.Item.Add(repparam.Parameterbezeichnung, Year(Now), False, "Parameter", repparam.description, True)
                                        Case "lastyear"
                                            Properties.Item.Add(repparam.Parameterbezeichnung, Year(Now) - 1, False, "Parameter", repparam.description, True)
                                        Case "firstofcurrentyear"
                                            ' CDate reads the text in the current culture, so
                                            ' "31.12.yyyy" on the next line parses only where
                                            ' day.month.year is the expected order.
                                            Properties.Item.Add(repparam.Parameterbezeichnung, CDate("01.01." & Year(Now).ToString), False, "Parameter", repparam.description, True)
                                        Case "lastofcurrentyear"
                                            Properties.Item.Add(repparam.Parameterbezeichnung, CDate("31.12." & Year(Now).ToString), False, "Parameter", repparam.description, True)
                                        Case "firstofcurrentmonth"
                                            ' Pads the month to two digits, for example 3 becomes
                                            ' "03", to fit the dd.MM.yyyy text.
                                            Dim monthtext As String = Month(Now).ToString
                                            Do While Len(monthtext) < 2
                                                monthtext = "0" & monthtext
                                            Loop
                                            Properties.Item.Add(repparam.Parameterbezeichnung, CDate("01." & monthtext & "." & Year(Now).ToString), False, "Parameter", repparam.description, True)
                                        Case "lastofcurrentmonth"
                                            Properties.Item.Add(repparam.Parameterbezeichnung, GetLastDayOfMonth(Month(Now), Year(Now)), False, "Parameter", repparam.description, True)

                                        Case "currentdate"
                                            ' Round-tripping through ToShortDateString drops the
                                            ' time of day.
                                            Properties.Item.Add(repparam.Parameterbezeichnung, CDate(Now.ToShortDateString), False, "Parameter", repparam.description, True)

                                        Case "monthtable"

                                            Dim tables() As String = repparam.ParameterDefault.Split(";")

                                            Dim tmpdatatable As New DataTable
                                            tmpdatatable.Columns.Add("Keyvalue")
                                            tmpdatatable.Columns.Add("Value")

                                            ' The list holds 24 months, from twelve months ahead
                                            ' down to eleven months back. Example: in March the
                                            ' first entry is March of next year and the last is
                                            ' April of the previous year. Keys are "MM.yyyy" and
                                            ' labels name the month and year; as with DATATABLE, a
                                            ' blank first entry comes first.
                                            Dim monthdate As Date = FirstDayOfMonth(Now)
                                            monthdate = monthdate.AddMonths(12)
                                            For d As Integer = 1 To 24
                                                Dim new_row As DataRow = tmpdatatable.NewRow
                                                new_row.Item(0) = Month_Year(monthdate)
                                                new_row.Item(1) = Month_Year_Name(monthdate)
                                                tmpdatatable.Rows.Add(new_row)
                                                monthdate = monthdate.AddMonths(-1)
                                            Next
                                            Dim parameterstring As String = ""
                                            For Each row As DataRow In tmpdatatable.Rows
                                                If parameterstring <> "" Then
                                                    parameterstring = parameterstring & "~"
                                                End If
                                                If tmpdatatable.Columns.Count > 1 Then
                                                    Try
                                                        parameterstring = parameterstring & row.Item(0).ToString & " -- " & row.Item(1).ToString
                                                    Catch ex As Exception
                                                        MsgBox(ex.Message)
                                                    End Try
                                                Else
                                                    parameterstring = parameterstring + row.Item(0)
                                                End If


                                            Next
                                            parameterstring = "~" & parameterstring
                                            tables = parameterstring.Split("~")
                                            Properties.Item.Add(repparam.Parameterbezeichnung, tables(0), False, "Tabellenauswahl", repparam.description, True)
                                            Properties.Item(Properties.Item.Count - 1).Datasource = tables
                                            Properties.Item(Properties.Item.Count - 1).IsDropdownResizable = False
                                            Dim ja_Nein() As String
                                            ja_Nein = New String() {"Ja", "Nein"}

                                        Case Else
                                            Properties.Item.Add(repparam.Parameterbezeichnung, s, False, "Parameter", repparam.description, True)
                                    End Select
                                End If
                        End Select
                End Select
            Next
        End If

        Properties.Refresh()
    End Sub


    ''' <summary>
    ''' DateSerial treats day 0 as the last day of the previous month, so month+1 with day 0 gives
    ''' the last day of intMonth. Month 12 rolls over to month 13 of the same year, which gives the
    ''' 31st of December. Example: intMonth 2 in a leap year gives the 29th.
    ''' </summary>
    Public Function GetLastDayOfMonth(ByVal intMonth, ByVal intYear) As Date
        Return DateSerial(intYear, intMonth + 1, 0)
    End Function

    Public Function FirstDayOfMonth(ByVal sourceDate As DateTime) As DateTime
        Return New DateTime(sourceDate.Year, sourceDate.Month, 1)
    End Function
    ''' <summary>
    ''' Returns the two-digit month, a point and the year, for example month 7 gives "07." followed
    ''' by the year.
    ''' </summary>
    Public Function Month_Year(ByVal d As Date) As String
        Dim monthtext As String = Month(d).ToString
        Do While Len(monthtext) < 2
            monthtext = "0" & monthtext
        Loop
        Return monthtext & "." & Year(d).ToString
    End Function
    Public Function Month_Year_Name(ByVal d As Date) As String
        Dim monthtext As String = Month(d).ToString
        Do While Len(monthtext) < 2
            monthtext = "0" & monthtext
        Loop
        Dim Monthname As String
        Select Case monthtext
            Case "01"
                Monthname = "Januar"
            Case "02"
                Monthname = "Februar"
            Case "03"
                Monthname = "Mörz"
            Case "04"
                Monthname = "April"
            Case "05"
                Monthname = "Mai"
            Case "06"
                Monthname = "Juni"
            Case "07"
                Monthname = "Juli"
            Case "08"
                Monthname = "August"
            Case "09"
                Monthname = "September"
            Case "10"
                Monthname = "Oktober"
            Case "11"
                Monthname = "November"
            Case "12"
                Monthname = "Dezember"
        End Select

        Return Monthname & " " & Year(d).ToString
    End Function
    ''' <summary>
    ''' Runs the report with the values currently in the grid.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Show_Report()
    End Sub
    ''' <summary>
    ''' Runs a fixed report without the tree. It reads the shared Reports.txt, not the per-user
    ''' list, and takes the entry whose reportfile is exactly CamtJournaleinfach.frx. If no entry
    ''' matches, the earlier paths stay in place. The parameters are read but no grid is built,
    ''' because the value from the newest CAMT_Run row is passed to every parameter.
    ''' </summary>
    Public Sub Show_CAMT_Journal()
        'aus optionstabelle auslesen
        'öffnet die Datei Reports.txt und sucht den CAMT-Journal Report


        TreeReporting.Nodes.Clear()

        Dim reports As New Collection
        FileOpen(1, intdb.Get_Option(100, True) & "Reports.txt", OpenMode.Input)
        Dim Filedata As String
        Do Until EOF(1)
            Input(1, Filedata)
            reports.Add(New Report(Filedata))
        Loop
        FileClose(1)
        For i As Integer = 1 To reports.Count
            Dim Report As Report
            Report = reports(i)
            If Report.reportfile = "CamtJournaleinfach.frx" Then
                sqlfilename = intdb.Get_Option(101, True)
                If Strings.Right(sqlfilename, 1) <> "\" Then
                    sqlfilename = sqlfilename & "\"
                End If
                sqlfilename = sqlfilename & Report.sqlfile

                reportfilename = intdb.Get_Option(100, True)
                If Strings.Right(reportfilename, 1) <> "\" Then
                    reportfilename = reportfilename & "\"
                End If

                reportfilename = reportfilename & Report.reportfile
            End If

        Next


        ParameterColleation.Clear()

        'öffnet die sql datei, überprüft wenn die Zeile mit # beginnt ob sie ein Parameter ist und listet die Parameter in einer Collection auf

        Dim File As IO.StreamReader
        Dim Fileline As String
        File = New IO.StreamReader(sqlfilename)
        Do While File.Peek >= 0
            Fileline = File.ReadLine
            If Strings.Left(Fileline, 1) = "#" Then
                ParameterColleation.Add(New Reportparameter(Fileline))
            End If

        Loop
        File.Close()


        'set parametervalue
        'hole letzten Wert aus der camt_run Tabelle
        Dim intdb2 As New clsDB
        ' Takes the first column of the CAMT_Run row with the highest nreintrag; an empty table
        ' makes Rows(0) throw.
        intdb2.Get_Tabledata("CAMT_RUN", "", "Select top 1 * from CAMT_Run order by nreintrag desc", "", False, Nothing)
        Show_Report(intdb2.dsDaten.Tables(0).Rows(0).Item(0).ToString)



    End Sub

    ''' <summary>
    ''' \W+ splits on runs of characters other than letters, digits and underscore. Example: "a, b"
    ''' gives {"a","b"}.
    ''' </summary>
    Private Function SplitWords(ByVal s As String) As String()
        'function to split  words
        Return System.Text.RegularExpressions.Regex.Split(s, "\W+")
    End Function
    ''' <summary>
    ''' Steps, in order: load the template, set the report parameters and build the output name,
    ''' split the SQL into commands, substitute the values, load one table per command, then export,
    ''' design or preview.
    ''' </summary>
    Public Sub Show_Report(Optional ByVal Paramvalue As String = "")
        ' A non-empty Paramvalue hides GroupBox1 and replaces every grid value with this single
        ' value.
        If Not Paramvalue = "" Then

            GroupBox1.Visible = False


        End If

        Dim sqltext As String = ""
        Dim new_reportfilename As String
        Dim Report As New FastReport.Report
        ' A missing template is replaced by a copy of empty.frx saved under the expected name. The
        ' report then opens blank and can be designed. This copy is not recorded in tempfiles.
        If Not System.IO.File.Exists(reportfilename) Then
            Dim temp As String = reportfilename
            reportfilename = intdb.Get_Option("100", True)
            If Strings.Right(reportfilename, 1) <> "\" Then
                reportfilename = reportfilename & "\empty.frx"
            Else
                reportfilename = reportfilename & "empty.frx"
            End If
            FileCopy(reportfilename, temp)
            reportfilename = temp
        End If
        ' The output name starts as the template's file name; each parameter value is then put in
        ' front of it.
        new_reportfilename = System.IO.Path.GetFileName(reportfilename)
        Report.Load(reportfilename)

        If Not System.IO.File.Exists(sqlfilename) Then
            MsgBox(sqlfilename & " fehlt.", MsgBoxStyle.Exclamation)
            Exit Sub

        End If

        Dim File As IO.StreamReader
        Dim temstring As String = ""
        File = New IO.StreamReader(sqlfilename)
        Do While File.Peek >= 0
            temstring = File.ReadLine
            If Strings.Left(temstring, 1) = "#" Then
                temstring = ""
            End If
            sqltext = sqltext & " " & vbNewLine & temstring
        Loop
        File.Close()

        Dim Auftraggeber As String = intdb.Get_Option(103, True)
        Report.SetParameterValue("Absender", Auftraggeber)

        'replace parameters
        For i = 1 To ParameterColleation.Count

            Dim param As Reportparameter = ParameterColleation(i)
            Dim currentvalue As String = ""
            ' A missing grid item is swallowed here and leaves currentvalue as "".
            Try
                If Not Paramvalue = "" Then
                    currentvalue = Paramvalue
                Else
                    currentvalue = Properties.Item(i - 1).Value
                End If

            Catch

            End Try
            ' The comparison is case-sensitive. For a datetime parameter the report receives the
            ' date as dd.MM.yyyy, while the file name gets yyyy-MM-dd.
            If param.Parametertype = "datetime" Then
                Dim iDate As New Date
                iDate = CDate(currentvalue)
                currentvalue = iDate.ToString("yyyy-MM-dd")
                Report.SetParameterValue(param.Parameterbezeichnung, iDate.ToString("dd.MM.yyyy"))
                new_reportfilename = currentvalue & "_" & new_reportfilename

            Else
                Dim paramvalueint As String = ""
                If Not Paramvalue = "" Then
                    paramvalueint = Paramvalue
                Else
                    paramvalueint = Properties.Item(i - 1).Value.ToString
                End If

                ' Example: the value "3 -- Nord" becomes "3". The shortened value is written back
                ' to the grid and also passed to the report.
                Dim id As Integer = paramvalueint.IndexOf(" -- ")
                If id > -1 Then
                    paramvalueint = paramvalueint.Substring(0, currentvalue.IndexOf(" -- "))
                    Properties.Item(i - 1).Value = paramvalueint
                    Report.SetParameterValue(param.Parameterbezeichnung, paramvalueint)
                Else
                    If Not Paramvalue = "" Then
                        Report.SetParameterValue(param.Parameterbezeichnung, paramvalueint)
                    Else
                        Report.SetParameterValue(param.Parameterbezeichnung, Properties.Item(i - 1).Value.ToString)
                    End If
                End If
                ' Example: with values "2" and then "Nord" and the template x.frx, the name
                ' becomes "Nord_2_x.frx".
                new_reportfilename = currentvalue & "_" & new_reportfilename

            End If

            sqltext = sqltext.Replace(param.Parametername, currentvalue)

        Next i
        ' The option-102 value is prepended with no separator added. The extension is kept, so the
        ' example above ends as "Nord_2_x.frx.pdf".
        new_reportfilename = intdb.Get_Option("102", True) & new_reportfilename
        new_reportfilename = new_reportfilename & ".pdf"

        'split commands

        Dim File2 As IO.StreamReader

        File2 = New IO.StreamReader(sqlfilename)
        Dim Fileline As String = ""

        Dim commands As New Collection
        Dim sqls As New Collection
        Dim sqlstring As String

        'split command into single steps

        sqltext = ""
        ' A second pass re-reads the file. Blank lines are skipped. A line containing -SQL-
        ' anywhere ends the current command, and '#' lines are dropped. Example: "#p", "-SQL-",
        ' "select a", "-SQL-", "select b" yields two commands. A leading marker adds nothing
        ' because the buffer is still empty.
        Do While File2.Peek >= 0
            Fileline = File2.ReadLine
            ' es ist entweder Befehl oder SQL
            If Not Trim(Fileline) = "" Then
                If Fileline.IndexOf("-SQL-") > -1 Then
                    If Not sqltext = "" Then
                        commands.Add(sqltext)
                    End If
                    sqltext = ""
                Else
                    If Not Fileline.Substring(0, 1) = "#" Then
                        sqltext = sqltext & vbNewLine & Fileline
                    End If
                End If

            End If
        Loop

        If Not sqltext = "" Then
            commands.Add(sqltext)
        End If

        File2.Close()
        'replace parameters
        Dim sqlvalues As New Collection
        ' Each command gets its own list of bound values, in the order parameters are found in it.
        For i = 1 To commands.Count
            sqlstring = commands(i).ToString
            Dim values As New List(Of Object)
            For j = 1 To ParameterColleation.Count
                Dim param As Reportparameter = ParameterColleation(j)
                Dim currentvalue As String = ""
                If Not Paramvalue = "" Then
                    currentvalue = Paramvalue
                Else
                    currentvalue = Properties.Item(j - 1).Value
                End If

                If param.Parametertype = "datetime" Then
                    Dim iDate As New Date
                    iDate = CDate(currentvalue)
                    currentvalue = iDate.ToString("yyyy-MM-dd")
                Else
                    If Not Paramvalue = "" Then
                        currentvalue = Paramvalue
                    Else
                        currentvalue = Properties.Item(j - 1).Value

                    End If

                End If


                ' A value the SQL quotes ('@ort') goes as a parameter; one standing bare in it (order by
                ' @sortierung, in (@nummern)) only when it holds letters, digits, spaces, points and commas.
                If sqlstring.Contains("'" & param.Parametername & "'") Then
                    ' Every quoted occurrence is replaced by @pN, where N is the count of values
                    ' taken so far for this command. Example: "ort='@ort'" with the value Bern
                    ' becomes "ort=@p0" with values {"Bern"}.
                    sqlstring = sqlstring.Replace("'" & param.Parametername & "'", "@p" & values.Count)
                    values.Add(currentvalue)
                End If
                ' Any occurrence still left stands bare in the SQL. Its value may then contain
                ' only word characters, spaces, points and commas: "1,2,3" passes, while a value
                ' with an apostrophe or semicolon stops the whole run. An empty value passes.
                If sqlstring.Contains(param.Parametername) And Not System.Text.RegularExpressions.Regex.IsMatch(currentvalue, "^[\w .,]*$") Then
                    MsgBox(param.Parameterbezeichnung & ": ungültiger Wert " & currentvalue, MsgBoxStyle.Exclamation)
                    Exit Sub
                End If
                sqlstring = sqlstring.Replace(param.Parametername, currentvalue)
            Next j
            ' sqls and sqlvalues share one index, so command n runs with value array n.
            sqls.Add(sqlstring)
            sqlvalues.Add(values.ToArray)

        Next


        'load the reportedata
        Dim Daten As New DataSet
        Dim datatable_counter As Integer = 0
        If sqls.Count > 1 Then
            For sql As Integer = 1 To sqls.Count

                Dim clsdb1 As New clsDB
                clsdb1.Get_Tabledata("Reportdata", "", sqls(sql), "", False, sqlvalues(sql))
                Daten.Tables.Add(clsdb1.dsDaten.Tables(0).Copy)
                datatable_counter = datatable_counter + 1
                Daten.Tables(Daten.Tables.Count - 1).TableName = "Daten_" & datatable_counter.ToString
                clsdb1.Dispose()
            Next
        Else
            Dim reportdb As New clsDB
            ' A file without any command has no sqls(1), so it fails here.
            reportdb.Get_Tabledata("Reportdata", "", sqls(1), "", False, sqlvalues(1))
            Daten.Tables.Add(reportdb.dsDaten.Tables(0).Copy)
            Daten.Tables(Daten.Tables.Count - 1).TableName = "Daten"
            reportdb.Dispose()

        End If


        Report.RegisterData(Daten)

        If datatable_counter > 0 Then
            For i As Integer = 1 To datatable_counter
                Report.GetDataSource("Daten_" & i.ToString).Enabled = True
            Next

        Else
            Report.GetDataSource("Daten").Enabled = True
        End If

        ' The embedded control must be set as preview before Prepare so that ShowPrepared renders
        ' into it.
        Report.Preview = Me.previewControl1
        Report.Prepare()

        ' Export-only mode writes the PDF, opens it with the associated program, and skips the
        ' design, preview and grid steps.
        If CheckBox4.Checked Then
            'export only
            Dim pdfExport As New FastReport.Export.Pdf.PDFExport
            Report.Export(pdfExport, new_reportfilename)
            System.Diagnostics.Process.Start(new_reportfilename)

            Exit Sub
        End If
        If CheckBox1.Checked Then

            ' The write times are compared before and after the designer. A later time means the
            ' template was saved, and its text is then stored in the Reporting row of the selected
            ' node. Quotes are doubled for the SQL literal. This check relies on Design returning
            ' only after the designer closes.
            Dim datelastwrite As Date = System.IO.File.GetLastWriteTime(reportfilename)
            Report.Design()
            Dim dateafterwrite As Date = System.IO.File.GetLastWriteTime(reportfilename)
            If datelastwrite < dateafterwrite Then
                Dim tempdb As New clsDB
                Dim reporttext As String = System.IO.File.ReadAllText(reportfilename)
                tempdb.Exec_SQL("Update Reporting set reportfile='" & reporttext.Replace("'", "''") & "' where nrreport = " & TreeReporting.SelectedNode.Tag)
            End If

        Else
            Report.ShowPrepared()

        End If

        If CheckBox2.Checked Then

            ' Shows the report in a separate frmreport window and hides the embedded preview.
            Dim frmreportfront As New frmreport
            Report.Preview = frmreportfront.PreviewControl1
            Report.ShowPrepared()
            frmreportfront.Show()
            previewControl1.Visible = False


        Else
            previewControl1.Visible = True

        End If

        DataGridView1.DataSource = Nothing
        ' The grid shows only the first loaded table.
        DataGridView1.DataSource = Daten.Tables(0)

        ' This checkbox decides the final visibility and overrides what the CheckBox2 branch set
        ' for previewControl1.
        If CheckBox3.Checked Then


            DataGridView1.Visible = True
            previewControl1.Visible = False
        Else
            DataGridView1.Visible = False
            previewControl1.Visible = True
        End If
    End Sub

    Private Sub Properties_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Properties.DoubleClick

    End Sub

    Private Sub Properties_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Properties.Click

    End Sub

    Private Sub PatientenAuswahlToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PatientenAuswahlToolStripMenuItem.Click
        Dim frmsearchdialog As New FrmSearchDialog
        frmsearchdialog.ShowDialog()
        If frmsearchdialog.DialogResult = Windows.Forms.DialogResult.OK Then
            ' Always writes the search result into the second property item, index 1, whichever
            ' parameter sits there. With fewer than two items this line throws.
            Properties.Item(1).Value = frmsearchdialog.TextBox1.Text
            Properties.Refresh()
        End If
    End Sub

    Private Sub frmAuswertung_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        'die Dateien löschen, die das Fenster im user-temp Ordner geschrieben hat
        Dim tempdir As String = intdb.Get_Option(100, True)

        DeleteWrittenFiles(tempdir)

    End Sub
    ''' <summary>
    ''' Deletes only files whose names were recorded in tempfiles. PDFs and copies of empty.frx stay
    ''' in the folder.
    ''' </summary>
    Private Sub DeleteWrittenFiles(ByVal path As String)
        If System.IO.Directory.Exists(path) Then
            Dim files() As String = System.IO.Directory.GetFiles(path)
            For Each filename As String In files
                If tempfiles.Contains(System.IO.Path.GetFileName(filename)) Then System.IO.File.Delete(filename)
            Next
        End If

    End Sub

    'tree_view expand button
    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        TreeReporting.ExpandAll()
    End Sub

    'tree_view colapse button
    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        TreeReporting.CollapseAll()
    End Sub
End Class
