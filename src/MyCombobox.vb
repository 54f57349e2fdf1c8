''' <summary>
''' A combo box that fills itself from a lookup table: from Dataselection (SQL) when it is set,
''' otherwise all rows of Table. It fills once Table, Displaymember and Valuemember are set, and
''' again only when one of them or Dataselection changes.
''' </summary>
Public Class MyCombobox
    Inherits ComboBox

    Private m_table As String
    Private m_dataselection As String
    Private m_displaymember As String
    Private m_valuemember As String

    Public Property TableAlias As String = ""

    Public Property Table() As String
        Get
            Return m_table
        End Get
        Set(ByVal value As String)
            If value = m_table Then Exit Property
            m_table = value
            Fill()
        End Set
    End Property

    Public Property Dataselection() As String
        Get
            Return m_dataselection
        End Get
        Set(ByVal value As String)
            If value = m_dataselection Then Exit Property
            m_dataselection = value
            Fill()
        End Set
    End Property

    Public Shadows Property Displaymember() As String
        Get
            Return m_displaymember
        End Get
        Set(ByVal value As String)
            If value = m_displaymember Then Exit Property
            m_displaymember = value
            Fill()
        End Set
    End Property

    Public Shadows Property Valuemember() As String
        Get
            Return m_valuemember
        End Get
        Set(ByVal value As String)
            If value = m_valuemember Then Exit Property
            m_valuemember = value
            Fill()
        End Set
    End Property

    Private Sub Fill()
        If m_table = "" Or m_displaymember = "" Or m_valuemember = "" Then Exit Sub
        Using db As New clsDB
            db.Get_Tabledata(m_table, "", m_dataselection, "", False, Nothing)
            Dim tbl As DataTable = db.dsDaten.Tables(0).Copy()
            DataSource = Nothing
            MyBase.DisplayMember = tbl.Columns(m_displaymember).ColumnName
            MyBase.ValueMember = tbl.Columns(m_valuemember).ColumnName
            DataSource = tbl
        End Using
    End Sub
End Class
