''' <summary>
''' Column titles of the grids from table tabellenspalten (read once into Globals.Spaltendaten). Each column of
''' the data with a row for the table gets its titel as caption and is hidden where sichtbar is false; with
''' Unbekannte_ausblenden a column without a row is hidden as well.
''' </summary>
Public Class Tabellenspalte
    ''' <param name="Daten">The grid's data: a DataTable, or a DataSet whose first table it is.</param>
    Public Sub Spaltentitel_aktualisieren(ByVal Grid As C1.Win.C1TrueDBGrid.C1TrueDBGrid, ByVal Tabelle As String, ByVal Daten As Object, Optional ByVal Unbekannte_ausblenden As Boolean = False)
        Dim tbl As DataTable = If(TypeOf Daten Is DataSet, CType(Daten, DataSet).Tables(0), CType(Daten, DataTable))
        If Spaltendaten.Rows.Count = 0 Then
            Dim db As New clsDB
            db.Get_Tabledata("tabellenspalten", "", "select * from tabellenspalten order by tabelle, reihenfolge")
            Spaltendaten = db.dsDaten.Tables(0)
            db.Dispose()
        End If
        For Each dc As DataColumn In tbl.Columns
            Dim spalte As DataRow = Spaltendaten.Rows.Cast(Of DataRow).FirstOrDefault(Function(r) String.Equals(r("tabelle").ToString, Tabelle, StringComparison.OrdinalIgnoreCase) _
                AndAlso String.Equals(r("spalte").ToString, dc.ColumnName, StringComparison.OrdinalIgnoreCase))
            If spalte Is Nothing Then
                If Unbekannte_ausblenden Then Grid.Splits(0).DisplayColumns(dc.ColumnName).Visible = False
                Continue For
            End If
            If spalte("titel").ToString <> "" Then Grid.Columns(dc.ColumnName).Caption = spalte("titel").ToString
            Grid.Splits(0).DisplayColumns(dc.ColumnName).Visible = IsDBNull(spalte("sichtbar")) OrElse CBool(spalte("sichtbar"))
        Next
    End Sub
End Class
