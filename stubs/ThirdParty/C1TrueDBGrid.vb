' Stand-in for ComponentOne True DBGrid (C1.Win.C1TrueDBGrid): a DataGridView bound to DataSource with the
' members that Krankengeschichte, Mahnungen and MySecurity call and that their designers set.
Imports System.Drawing.Printing

Namespace C1.Win.C1TrueDBGrid

    ''' <summary>
    ''' Carries no data, whereas the real grid's event arguments give the previous row and column
    ''' (LastRow, LastCol).
    ''' </summary>
    Public Class RowColChangeEventArgs
        Inherits EventArgs
    End Class

    Public Class FetchRowStyleEventArgs
        Inherits EventArgs
        Public ReadOnly Row As Integer
        Public ReadOnly CellStyle As DataGridViewCellStyle
        Public Sub New(row As Integer, style As DataGridViewCellStyle)
            Me.Row = row
            CellStyle = style
        End Sub
    End Class

    Public Class GridPreviewInfo
        Public Location As Point, Size As Size, ZoomFactor As Double
    End Class

    Public Class GridPrintInfo
        Public PageSettings As PageSettings
    End Class

    Public Class C1TrueDBGrid
        Inherits DataGridView

        Public Event RowColChange(sender As Object, e As RowColChangeEventArgs)
        Public Event FetchRowStyle(sender As Object, e As FetchRowStyleEventArgs)

        Public Property FetchRowStyles As Boolean
        ''' <summary>
        ''' FilterBar, GroupByCaption and PropBag are only stored here: no filter row or grouping
        ''' area appears, unlike in the real grid.
        ''' </summary>
        Public Property FilterBar As Boolean
        Public Property GroupByCaption As String
        Public Property PropBag As String
        Public ReadOnly Property Images As New List(Of Image)
        ''' <summary>
        ''' PreviewInfo and PrintInfo only hold values; nothing in this stub prints or previews with
        ''' them, unlike the real grid.
        ''' </summary>
        Public ReadOnly Property PreviewInfo As New GridPreviewInfo
        Public ReadOnly Property PrintInfo As New GridPrintInfo
        Private ReadOnly m_columns As New C1DataColumnCollection(Me)

        Public Sub New()
            AllowUserToAddRows = False
            AllowUserToDeleteRows = False
            BindingContext = New BindingContext()
        End Sub

        Public Property AllowUpdate As Boolean
            Get
                Return Not [ReadOnly]
            End Get
            Set(value As Boolean)
                [ReadOnly] = Not value
            End Set
        End Property

        Public Property AlternatingRows As Boolean
            Get
                Return AlternatingRowsDefaultCellStyle.BackColor = Color.AliceBlue
            End Get
            Set(value As Boolean)
                AlternatingRowsDefaultCellStyle.BackColor = If(value, Color.AliceBlue, Color.Empty)
            End Set
        End Property

        ' The callers bind a DataTable and name it as DataMember: kept out of the binding (DataGridView would look for a child list).
        Public Shadows Property DataMember As String

        Public Shadows ReadOnly Property Columns As C1DataColumnCollection
            Get
                Return m_columns
            End Get
        End Property

        ''' <summary>
        ''' The index is ignored: every call returns a new wrapper over the whole grid, while the
        ''' real grid keeps separate splits.
        ''' </summary>
        Public ReadOnly Property Splits(index As Integer) As Split
            Get
                Return New Split(Me)
            End Get
        End Property

        ''' <summary>Index of the current row, -1 without one; setting an index out of range is ignored.</summary>
        Public Property Bookmark As Integer
            Get
                Return If(CurrentCell Is Nothing, -1, CurrentCell.RowIndex)
            End Get
            Set(value As Integer)
                If value < 0 OrElse value >= Rows.Count Then Return
                Dim col As DataGridViewColumn = MyBase.Columns.Cast(Of DataGridViewColumn).FirstOrDefault(Function(c) c.Visible)
                If col IsNot Nothing Then CurrentCell = Rows(value).Cells(col.Index)
            End Set
        End Property

        Public Function RowContaining(y As Integer) As Integer
            For i As Integer = 0 To Rows.Count - 1
                Dim r As Rectangle = GetRowDisplayRectangle(i, False)
                If r.Height > 0 AndAlso y >= r.Top AndAlso y < r.Bottom Then Return i
            Next
            Return -1
        End Function

        ''' <summary>Commits pending edits to the data source and repaints.</summary>
        Public Shadows Sub Update()
            EndEdit()
            If DataSource IsNot Nothing Then BindingContext(DataSource).EndCurrentEdit()
            Invalidate()
        End Sub

        ' Mono rebinds (new columns) when the handle is created: keep the column settings and the current row.
        Protected Overrides Sub OnHandleCreated(e As EventArgs)
            Dim kept = MyBase.Columns.Cast(Of DataGridViewColumn).ToList()
            Dim row As Integer = Bookmark
            MyBase.OnHandleCreated(e)
            For Each k As DataGridViewColumn In kept
                Dim c As DataGridViewColumn = MyBase.Columns.Cast(Of DataGridViewColumn).FirstOrDefault(Function(x) x IsNot k AndAlso x.DataPropertyName = k.DataPropertyName)
                If c Is Nothing Then Continue For
                c.HeaderText = k.HeaderText
                c.Visible = k.Visible
                c.ReadOnly = k.ReadOnly
                c.Width = k.Width
            Next
            If row > 0 Then Bookmark = row
        End Sub

        Protected Overrides Sub OnCurrentCellChanged(e As EventArgs)
            MyBase.OnCurrentCellChanged(e)
            RaiseEvent RowColChange(Me, New RowColChangeEventArgs())
        End Sub

        Protected Overrides Sub OnCellFormatting(e As DataGridViewCellFormattingEventArgs)
            MyBase.OnCellFormatting(e)
            ' Raised from cell formatting, so once for each painted cell of a row, where the real
            ' grid raises FetchRowStyle once per row.
            If FetchRowStyles AndAlso e.RowIndex >= 0 Then RaiseEvent FetchRowStyle(Me, New FetchRowStyleEventArgs(e.RowIndex, e.CellStyle))
        End Sub

        Friend Function FindColumn(key As Object) As DataGridViewColumn
            If TypeOf key Is String Then
                For Each c As DataGridViewColumn In MyBase.Columns
                    If String.Equals(c.DataPropertyName, key, StringComparison.OrdinalIgnoreCase) Then Return c
                Next
                For Each c As DataGridViewColumn In MyBase.Columns
                    If String.Equals(c.HeaderText, key, StringComparison.OrdinalIgnoreCase) Then Return c
                Next
                Throw New ArgumentException("No column " & CStr(key))
            End If
            Return MyBase.Columns(CInt(key))
        End Function
    End Class

    Public Class C1DataColumnCollection
        Private ReadOnly grid As C1TrueDBGrid
        Friend Sub New(g As C1TrueDBGrid)
            grid = g
        End Sub
        Default Public ReadOnly Property Item(key As Object) As C1DataColumn
            Get
                Return New C1DataColumn(grid, grid.FindColumn(key))
            End Get
        End Property
        Public ReadOnly Property Count As Integer
            Get
                Return CType(grid, DataGridView).Columns.Count
            End Get
        End Property
    End Class

    Public Class C1DataColumn
        Private ReadOnly grid As C1TrueDBGrid, col As DataGridViewColumn
        Friend Sub New(g As C1TrueDBGrid, c As DataGridViewColumn)
            grid = g
            col = c
        End Sub
        Public Property Caption As String
            Get
                Return col.HeaderText
            End Get
            Set(value As String)
                col.HeaderText = value
                grid.Invalidate()
            End Set
        End Property
        ''' <summary>The column's value in the current row; Nothing without a current row. Setting writes to the row.</summary>
        Public Property Value As Object
            Get
                If grid.Bookmark < 0 Then Return Nothing
                Return CellValue(grid.Bookmark)
            End Get
            Set(v As Object)
                If grid.Bookmark < 0 Then Return
                CType(grid.Rows(grid.Bookmark).DataBoundItem, DataRowView).Row(col.DataPropertyName) = If(v, DBNull.Value)
            End Set
        End Property
        Public Function CellValue(row As Integer) As Object
            Return grid.Rows(row).Cells(col.Index).Value
        End Function
    End Class

    Public Class Split
        Private ReadOnly grid As C1TrueDBGrid
        Friend Sub New(g As C1TrueDBGrid)
            grid = g
        End Sub
        Public ReadOnly Property Rows As DataGridViewRowCollection
            Get
                Return grid.Rows
            End Get
        End Property
        Public ReadOnly Property DisplayColumns(key As Object) As C1DisplayColumn
            Get
                Return New C1DisplayColumn(grid, grid.FindColumn(key))
            End Get
        End Property
    End Class

    Public Class C1DisplayColumn
        Private ReadOnly grid As C1TrueDBGrid, col As DataGridViewColumn
        Friend Sub New(g As C1TrueDBGrid, c As DataGridViewColumn)
            grid = g
            col = c
        End Sub
        Public Property Locked As Boolean
            Get
                Return col.ReadOnly
            End Get
            Set(value As Boolean)
                col.ReadOnly = value
            End Set
        End Property
        Public Property Visible As Boolean
            Get
                Return col.Visible
            End Get
            Set(value As Boolean)
                col.Visible = value
            End Set
        End Property
        Public Sub AutoSize()
            grid.AutoResizeColumn(col.Index, DataGridViewAutoSizeColumnMode.AllCells)
        End Sub
    End Class

End Namespace
