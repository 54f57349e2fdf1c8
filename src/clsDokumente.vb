''' <summary>The Dokumente tab: the patient's documents.</summary>
Public Class clsDokumente
    Inherits PatientTab

    Public Sub New()
        MyBase.New("dokument")
    End Sub

    Public Sub Refresh_Grid()
        Refresh_Data()
    End Sub

    Public Sub refreshdata()
        Refresh_Data()
    End Sub
End Class
