Public Class Mahnungen
    ''' <summary>
    ''' Each grid has its own clsDB. Its dsDaten stays the grid's data source and is what the batch
    ''' runs and the stage-reset search read, so the four must not share one instance.
    ''' </summary>
    Dim db1 As New clsDB
    Dim db2 As New clsDB
    Dim db3 As New clsDB
    Dim db4 As New clsDB
    Dim spalten As New Tabellenspalte
    Private Sub Mahnungen_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        refresh_data()

    End Sub
    ''' <summary>
    ''' With type 0 all four grids are reloaded. Types 1 to 4 reload only the grid of that reminder
    ''' stage.
    ''' </summary>
    Sub refresh_data(Optional type As Integer = 0)
        Cursor = Cursors.WaitCursor
        Dim faelligAb As DateTime = Now
        Dim tage As Integer

        ' The option value is read as a number of days and subtracted from now. For example, a
        ' value of 10 puts the cutoff 10 days back. If the read fails, the cutoff stays at now.
        Try
            tage = db1.Get_Option(10002, True)
            faelligAb = faelligAb.AddDays(tage * -1)
        Catch
        End Try
        'Fälligkeit1
        If type = 0 Or type = 1 Then
            C1Mahnungen1.DataSource = Nothing
            ' Stage 1 lists invoices with no first reminder whose due date is before the cutoff.
            db1.Get_Tabledata("View_Offene_Mahnungen", " where mahndatum1 IS null and faelligam < '" & Convert_Date(faelligAb) & "'", "", "", False, Nothing)
            C1Mahnungen1.DataSource = db1.dsDaten.Tables(0)
            C1Mahnungen1.DataMember = db1.dsDaten.Tables(0).TableName
            spalten.Spaltentitel_aktualisieren(C1Mahnungen1, db1.dsDaten.Tables(0).TableName, db1.dsDaten)
        End If
        If type = 0 Or type = 2 Then
            'mahnung 2
            C1Mahnungen2.DataSource = Nothing
            ' Stage 2 lists invoices with no second reminder whose first-reminder deadline is
            ' before the cutoff.
            db2.Get_Tabledata("View_Offene_Mahnungen", " where mahndatum2 IS null and mahnfaelligkeit1 < '" & Convert_Date(faelligAb) & "'", "", "", False, Nothing)
            C1Mahnungen2.DataSource = db2.dsDaten.Tables(0)
            C1Mahnungen2.DataMember = db2.dsDaten.Tables(0).TableName
            spalten.Spaltentitel_aktualisieren(C1Mahnungen2, db1.dsDaten.Tables(0).TableName, db1.dsDaten)
        End If
        If type = 0 Or type = 3 Then
            'mahnung 3
            C1Mahnungen3.DataSource = Nothing
            ' Stage 3 works the same way, using the second-reminder deadline.
            db3.Get_Tabledata("View_Offene_Mahnungen", " where mahndatum3 IS null and mahnfaelligkeit2 <'" & Convert_Date(faelligAb) & "'", "", "", False, Nothing)
            C1Mahnungen3.DataSource = db3.dsDaten.Tables(0)
            C1Mahnungen3.DataMember = db3.dsDaten.Tables(0).TableName
            spalten.Spaltentitel_aktualisieren(C1Mahnungen3, db1.dsDaten.Tables(0).TableName, db1.dsDaten)
        End If

        'mahnung 4
        If type = 0 Or type = 4 Then
            C1Mahnungen4.DataSource = Nothing
            ' Stage 4 lists every invoice with a third reminder, regardless of date or cutoff.
            db4.Get_Tabledata("View_Offene_Mahnungen", " where mahndatum3 is not null", "", "", False, Nothing)
            C1Mahnungen4.DataSource = db4.dsDaten.Tables(0)
            C1Mahnungen4.DataMember = db4.dsDaten.Tables(0).TableName
            spalten.Spaltentitel_aktualisieren(C1Mahnungen4, db1.dsDaten.Tables(0).TableName, db1.dsDaten)
        End If
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Builds "year.month.day" with month and day padded to two digits. For example, month 3 and
    ''' day 7 become "03" and "07". The time of day is dropped, so the comparison is against the
    ''' start of the cutoff day.
    ''' </summary>
    Private Function Convert_Date(datum As DateTime) As String
        Dim jahr As String = datum.Year
        Dim monat As String = datum.Month
        Do While Len(monat) < 2
            monat = "0" & monat
        Loop
        Dim tag As String = datum.Day
        Do While Len(tag) < 2
            tag = "0" & tag
        Loop
        Return jahr & "." & monat & "." & tag
    End Function

    ''' <summary>
    ''' Returns the parsed Long as text, or the literal NULL for empty or non-numeric input. For
    ''' example, "42" gives "42" and "12a" gives "NULL". With NULL, "nrfaktura=NULL" matches no row,
    ''' so no invoice is updated.
    ''' </summary>
    Private Function SqlZahl(wert As String) As String
        Dim zahl As Long
        If Long.TryParse(wert, zahl) Then
            Return zahl.ToString
        End If
        Return "NULL"
    End Function

    Private Sub VorschauToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles VorschauToolStripMenuItem.Click, VorschauToolStrip2MenuItem.Click, VorschauToolStrip3MenuItem.Click
        Try
            ' Dispatch depends on the menu item's Name string. If an item is renamed in the
            ' designer, its branch silently does nothing.
            If sender.name = "VorschauToolStripMenuItem" Then
                Dim nrfaktura As String
                nrfaktura = C1Mahnungen1.Columns.Item("nrfaktura").Value
                Rg_Funktionen.Mahnung(nrfaktura, 1, True, False)
            ElseIf sender.name = "VorschauToolStrip2MenuItem" Then
                Dim nrfaktura As String
                nrfaktura = C1Mahnungen2.Columns.Item("nrfaktura").Value
                Rg_Funktionen.Mahnung(nrfaktura, 2, True, False)
            ElseIf sender.name = "VorschauToolStrip3MenuItem" Then
                Dim nrfaktura As String
                nrfaktura = C1Mahnungen3.Columns.Item("nrfaktura").Value
                Rg_Funktionen.Mahnung(nrfaktura, 3, True, False)
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub DruckenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DruckenToolStripMenuItem.Click, DruckenToolStrip2MenuItem.Click, DruckenToolStrip3MenuItem.Click
        Try
            If sender.name = "DruckenToolStripMenuItem" Then
                Dim nrfaktura As String
                nrfaktura = C1Mahnungen1.Columns.Item("nrfaktura").Value
                Rg_Funktionen.Mahnung(nrfaktura, 1, False, False)
                ' Only printing reloads its grid afterwards. Preview and design leave the grids as
                ' they are.
                refresh_data(1)
            ElseIf sender.name = "DruckenToolStrip2MenuItem" Then
                Dim nrfaktura As String
                nrfaktura = C1Mahnungen2.Columns.Item("nrfaktura").Value
                Rg_Funktionen.Mahnung(nrfaktura, 2, False, False)
                refresh_data(2)
            ElseIf sender.name = "DruckenToolStrip3MenuItem" Then
                Dim nrfaktura As String
                nrfaktura = C1Mahnungen3.Columns.Item("nrfaktura").Value
                Rg_Funktionen.Mahnung(nrfaktura, 3, False, False)
                refresh_data(3)
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    Private Sub MahnstopSetzenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MahnstopSetzenToolStripMenuItem.Click, MahnstopSetzenToolStrip2MenuItem.Click, MahnstopSetzenToolStrip3MenuItem.Click
        ' Every exception is shown and caught, so the Dispose call after the Try always runs.
        Dim db As New clsDB
        Try
            If sender.name = "MahnstopSetzenToolStripMenuItem" Then
                Dim nrfaktura As String
                nrfaktura = C1Mahnungen1.Columns.Item("nrfaktura").Value
                db.Exec_SQL("Update faktura set mutiert_am=getdate(), mutierer=" & ActUser.ToString & ", mahnstop=1 where nrfaktura=" & SqlZahl(nrfaktura))
                ' The grid cell is changed as well, so the red row style and the context menu
                ' reflect the stop without a reload.
                C1Mahnungen1.Columns.Item("Mahnstop").Value = True
                C1Mahnungen1.Update()
            ElseIf sender.name = "MahnstopSetzenToolStrip2MenuItem" Then
                Dim nrfaktura As String
                nrfaktura = C1Mahnungen2.Columns.Item("nrfaktura").Value
                db.Exec_SQL("Update faktura set mutiert_am=getdate(), mutierer=" & ActUser.ToString & ", mahnstop=1 where nrfaktura=" & SqlZahl(nrfaktura))
                C1Mahnungen2.Columns.Item("Mahnstop").Value = True
                C1Mahnungen2.Update()
            ElseIf sender.name = "MahnstopSetzenToolStrip3MenuItem" Then
                Dim nrfaktura As String
                nrfaktura = C1Mahnungen3.Columns.Item("nrfaktura").Value
                db.Exec_SQL("Update faktura set mutiert_am=getdate(), mutierer=" & ActUser.ToString & ", mahnstop=1 where nrfaktura=" & SqlZahl(nrfaktura))
                C1Mahnungen3.Columns.Item("Mahnstop").Value = True
                C1Mahnungen3.Update()
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
        db.Dispose()
    End Sub

    Private Sub MahnstopEntfernenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MahnstopEntfernenToolStripMenuItem.Click, MahnstopEntfernenToolStrip2MenuItem.Click, MahnstopEntfernenToolStrip3MenuItem.Click
        Dim db As New clsDB
        Try
            If sender.name = "MahnstopEntfernenToolStripMenuItem" Then
                Dim nrfaktura As String
                nrfaktura = C1Mahnungen1.Columns.Item("nrfaktura").Value
                db.Exec_SQL("Update faktura set mutiert_am=getdate(), mutierer=" & ActUser.ToString & ", mahnstop=0 where nrfaktura=" & SqlZahl(nrfaktura))
                C1Mahnungen1.Columns.Item("Mahnstop").Value = False
                C1Mahnungen1.Update()
            ElseIf sender.name = "MahnstopEntfernenToolStrip2MenuItem" Then
                Dim nrfaktura As String
                nrfaktura = C1Mahnungen2.Columns.Item("nrfaktura").Value
                db.Exec_SQL("Update faktura set mutiert_am=getdate(), mutierer=" & ActUser.ToString & ", mahnstop=0 where nrfaktura=" & SqlZahl(nrfaktura))
                C1Mahnungen2.Columns.Item("Mahnstop").Value = False
                C1Mahnungen2.Update()
            ElseIf sender.name = "MahnstopEntfernenToolStrip3MenuItem" Then
                Dim nrfaktura As String
                nrfaktura = C1Mahnungen3.Columns.Item("nrfaktura").Value
                db.Exec_SQL("Update faktura set mutiert_am=getdate(), mutierer=" & ActUser.ToString & ", mahnstop=0 where nrfaktura=" & SqlZahl(nrfaktura))
                C1Mahnungen3.Columns.Item("Mahnstop").Value = False
                C1Mahnungen3.Update()
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
        db.Dispose()
    End Sub

    ''' <summary>
    ''' Each menu shows only the action opposite to the current Mahnstop value. If the value cannot
    ''' be read or compared, for example on an empty grid or a null value, "set stop" is offered.
    ''' </summary>
    Private Sub c1ContextMenuMahnungen1_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles ContextMenuMahnungen1.Opening
        Try
            If C1Mahnungen1.Columns.Item("Mahnstop").Value = True Then
                Me.MahnstopEntfernenToolStripMenuItem.Visible = True
                Me.MahnstopSetzenToolStripMenuItem.Visible = False
            Else
                Me.MahnstopEntfernenToolStripMenuItem.Visible = False
                Me.MahnstopSetzenToolStripMenuItem.Visible = True
            End If
        Catch
            Me.MahnstopEntfernenToolStripMenuItem.Visible = False
            Me.MahnstopSetzenToolStripMenuItem.Visible = True
        End Try
    End Sub
    Private Sub ContextMenuMahnung2_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles ContextMenuMahnung2.Opening
        Try
            If C1Mahnungen2.Columns.Item("Mahnstop").Value = True Then
                Me.MahnstopEntfernenToolStrip2MenuItem.Visible = True
                Me.MahnstopSetzenToolStrip2MenuItem.Visible = False
            Else
                Me.MahnstopEntfernenToolStrip2MenuItem.Visible = False
                Me.MahnstopSetzenToolStrip2MenuItem.Visible = True
            End If
        Catch ex As Exception
            Me.MahnstopEntfernenToolStrip2MenuItem.Visible = False
            Me.MahnstopSetzenToolStrip2MenuItem.Visible = True

        End Try
    End Sub
    Private Sub ContextMenuMahnung3_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles ContextMenuMahnung3.Opening
        Try
            If C1Mahnungen3.Columns.Item("Mahnstop").Value = True Then
                Me.MahnstopEntfernenToolStrip3MenuItem.Visible = True
                Me.MahnstopSetzenToolStrip3MenuItem.Visible = False
            Else
                Me.MahnstopEntfernenToolStrip3MenuItem.Visible = False
                Me.MahnstopSetzenToolStrip3MenuItem.Visible = True
            End If
        Catch ex As Exception
            Me.MahnstopEntfernenToolStrip3MenuItem.Visible = False
            Me.MahnstopSetzenToolStrip3MenuItem.Visible = True
        End Try

    End Sub

    ''' <summary>
    ''' Rows with a reminder stop are drawn red, all others black. A value that cannot be read falls
    ''' back to black. Grid 4 is not handled here.
    ''' </summary>
    Private Sub C1Mahnungen1_FetchRowStyle(sender As Object, e As C1.Win.C1TrueDBGrid.FetchRowStyleEventArgs) Handles C1Mahnungen1.FetchRowStyle, C1Mahnungen2.FetchRowStyle, C1Mahnungen3.FetchRowStyle
        Try

            If sender.name = "C1Mahnungen1" Then
                If C1Mahnungen1.Columns.Item("Mahnstop").CellValue(e.Row) = True Then
                    e.CellStyle.ForeColor = Color.Red
                Else
                    e.CellStyle.ForeColor = Color.Black
                End If
            ElseIf sender.name = "C1Mahnungen2" Then
                If C1Mahnungen2.Columns.Item("Mahnstop").CellValue(e.Row) = True Then
                    e.CellStyle.ForeColor = Color.Red
                Else
                    e.CellStyle.ForeColor = Color.Black
                End If
            ElseIf sender.name = "C1Mahnungen3" Then
                If C1Mahnungen3.Columns.Item("Mahnstop").CellValue(e.Row) = True Then
                    e.CellStyle.ForeColor = Color.Red
                Else
                    e.CellStyle.ForeColor = Color.Black
                End If
            End If
        Catch
            e.CellStyle.ForeColor = Color.Black
        End Try
    End Sub
    Private Sub tsbtnMahnlauf1_Click(sender As Object, e As EventArgs) Handles tsbtnMahnlauf3.Click, tsbtnMahnlauf2.Click, tsbtnMahnlauf1.Click
        ' A batch run needs confirmation because it reminds every eligible row in the list.
        If MsgBox("Alle Mahnungen drucken und verbuchen?", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
        Else
            Exit Sub
        End If

        ' One Try covers the whole loop. If one invoice throws, the run stops there, says why and
        ' reloads the grids, which then list the invoices not yet reminded.
        Try
            If sender.name = "tsbtnMahnlauf1" Then
                ' The run goes over all rows loaded at the last refresh, not a new query. Rows
                ' hidden by the grid's filter bar are still reminded.
                For Each dr As DataRow In db1.dsDaten.Tables(0).Rows
                    ' A null Mahnstop counts as no stop. Only rows with Mahnstop True are skipped.
                    If dr("Mahnstop") Is DBNull.Value Then
                        Rg_Funktionen.Mahnung(dr("nrfaktura").ToString, 1, False, False)
                    Else
                        If dr("Mahnstop") <> True Then
                            Rg_Funktionen.Mahnung(dr("nrfaktura").ToString, 1, False, False)
                        End If
                    End If
                Next
            ElseIf sender.name = "tsbtnMahnlauf2" Then
                For Each dr As DataRow In db2.dsDaten.Tables(0).Rows
                    If dr("Mahnstop") Is DBNull.Value Then
                        Rg_Funktionen.Mahnung(dr("nrfaktura").ToString, 2, False, False)
                    Else
                        If dr("Mahnstop") <> True Then
                            Rg_Funktionen.Mahnung(dr("nrfaktura").ToString, 2, False, False)
                        End If
                    End If
                Next
            ElseIf sender.name = "tsbtnMahnlauf3" Then
                For Each dr As DataRow In db3.dsDaten.Tables(0).Rows
                    If dr("Mahnstop") Is DBNull.Value Then
                        Rg_Funktionen.Mahnung(dr("nrfaktura").ToString, 3, False, False)
                    Else
                        If dr("Mahnstop") <> True Then
                            Rg_Funktionen.Mahnung(dr("nrfaktura").ToString, 3, False, False)
                        End If
                    End If
                Next
            End If

            ' Reloads all four grids, so each grid shows the state after the run.
            refresh_data()
        Catch ex As Exception
            MsgBox("Mahnlauf abgebrochen: " & ex.Message, MsgBoxStyle.Exclamation)
            refresh_data()
        End Try

    End Sub

    Private Sub C1Mahnungen1_MouseDown(sender As Object, e As MouseEventArgs) Handles C1Mahnungen4.MouseDown, C1Mahnungen3.MouseDown, C1Mahnungen2.MouseDown, C1Mahnungen1.MouseDown
        ' Moves the grid's current row to the row under the pointer. The context-menu handlers
        ' read nrfaktura from the current row, so without this a right-click would act on the
        ' previously selected invoice.
        sender.bookmark = sender.rowcontaining(e.Y)
    End Sub

    ''' <summary>
    ''' Resetting from one stage's grid clears the previous stage's reminder date, deadline and fee.
    ''' The invoice therefore reappears in the grid one stage earlier. Only grids 2 to 4 are wired
    ''' to this handler.
    ''' </summary>
    Private Sub MahnstufeZurücksetzen2ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MahnstufeZurücksetzen4ToolStripMenuItem.Click, MahnstufeZurücksetzen3ToolStripMenuItem.Click, MahnstufeZurücksetzen2ToolStripMenuItem.Click
        If MsgBox("Mahnstufe zurücksetzen?", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
        Else
            Exit Sub
        End If
        If sender.name = "MahnstufeZurücksetzen2ToolStripMenuItem" Then
            Dim db As New clsDB
            Dim nrfaktura As String = C1Mahnungen2.Columns.Item("nrfaktura").Value
            db.Exec_SQL("Update faktura set  mutiert_am=getdate(), mutierer=" & ActUser.ToString & ",mahndatum1=null, mahnfaelligkeit1=null,mahngebuehr1=0 where nrfaktura=" & SqlZahl(nrfaktura))
            db.Dispose()
            ' The reload has to come before the search, because the search reads the rows of the
            ' earlier stage's grid after the reset.
            refresh_data()
            Dim index As Integer
            index = 0
            ' The index counts rows in the reloaded table and is used as the bookmark, so the
            ' earlier stage's grid lands on the reset invoice.
            For Each dr As DataRow In db1.dsDaten.Tables(0).Rows
                If dr("nrfaktura") = nrfaktura Then
                    C1Mahnungen1.Bookmark = index

                End If
                index += 1
            Next

        ElseIf sender.name = "MahnstufeZurücksetzen3ToolStripMenuItem" Then
            Dim db As New clsDB
            Dim nrfaktura As String = C1Mahnungen3.Columns.Item("nrfaktura").Value
            db.Exec_SQL("Update faktura set  mutiert_am=getdate(), mutierer=" & ActUser.ToString & ",mahndatum2=null, mahnfaelligkeit2=null,mahngebuehr2=0 where nrfaktura=" & SqlZahl(nrfaktura))
            db.Dispose()
            refresh_data()
            Dim index As Integer
            index = 0
            For Each dr As DataRow In db2.dsDaten.Tables(0).Rows
                If dr("nrfaktura") = nrfaktura Then
                    C1Mahnungen2.Bookmark = index

                End If
                index += 1
            Next
        ElseIf sender.name = "MahnstufeZurücksetzen4ToolStripMenuItem" Then
            Dim db As New clsDB
            Dim nrfaktura As String = C1Mahnungen4.Columns.Item("nrfaktura").Value
            db.Exec_SQL("Update faktura set mutiert_am=getdate(), mutierer=" & ActUser.ToString & ",mahndatum3=null, mahnfaelligkeit3=null,mahngebuehr3=0 where nrfaktura=" & SqlZahl(nrfaktura))
            db.Dispose()
            refresh_data()
            Dim index As Integer
            index = 0
            For Each dr As DataRow In db3.dsDaten.Tables(0).Rows
                If dr("nrfaktura") = nrfaktura Then
                    C1Mahnungen3.Bookmark = index
                End If
                index += 1
            Next

        End If
    End Sub


    Private Sub AusListeLöschenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AusListeLöschenToolStrip2MenuItem.Click, AusListeLöschenToolStrip3MenuItem.Click, AusListeLöschenToolStripMenuItem.Click

    End Sub

    Private Sub DesignToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DesignToolStripMenuItem.Click, DesignToolStrip3MenuItem.Click, DesignToolStrip2MenuItem.Click
        Try

            If sender.name = "DesignToolStripMenuItem" Then
                Dim nrfaktura As String
                nrfaktura = C1Mahnungen1.Columns.Item("nrfaktura").Value
                Rg_Funktionen.Mahnung(nrfaktura, 1, True, True)

            ElseIf sender.name = "DesignToolStrip2MenuItem" Then
                Dim nrfaktura As String
                nrfaktura = C1Mahnungen2.Columns.Item("nrfaktura").Value
                Rg_Funktionen.Mahnung(nrfaktura, 2, True, True)
            ElseIf sender.name = "DesignToolStrip3MenuItem" Then
                Dim nrfaktura As String
                nrfaktura = C1Mahnungen3.Columns.Item("nrfaktura").Value
                Rg_Funktionen.Mahnung(nrfaktura, 3, True, True)
            End If
        Catch ex As Exception

        End Try


    End Sub

    Private Sub DruckenToolStrip2MenuItem_Click(sender As Object, e As EventArgs) Handles DruckenToolStrip2MenuItem.Click
    End Sub

    Private Sub tsbtnquit_Click(sender As Object, e As EventArgs) Handles tsbtnquit.Click, BeendenToolStripMenuItem.Click
        Me.Close()
    End Sub
End Class
