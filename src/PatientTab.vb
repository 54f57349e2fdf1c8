''' <summary>
''' A tab of the patient window: the active rows of one table that belong to the patient
''' (nrprivat), in a clsStammdaten_flat. The patient window's Save (PatSaved) stores them too.
''' </summary>
Public MustInherit Class PatientTab
    Inherits clsStammdaten_flat

    Private m_patientnr As Integer
    Private WithEvents evh As Generic_Event_Handler = Globals.EVH

    Protected Sub New(ByVal tabelle As String)
        Tablename = tabelle
    End Sub

    Public Property Patientnr() As Integer
        Get
            Return m_patientnr
        End Get
        Set(ByVal value As Integer)
            m_patientnr = value
            Refresh_Data()
        End Set
    End Property

    Public Sub Refresh_Data()
        SQL = "select * from " & Tablename & " where aktiv=1 and nrprivat=@p0 order by 1"
        Parameter = m_patientnr
        get_data()
    End Sub

    Private Sub evh_PatSaved(ByVal Nr As Integer) Handles evh.PatSaved
        If Nr = m_patientnr AndAlso Not IsDisposed AndAlso HasChanges Then Save_Data()
    End Sub
End Class
