''' <summary>The Recall tab: the patient's next check-ups.</summary>
Public Class Recall
    Inherits PatientTab

    Public Sub New()
        MyBase.New("recall")
    End Sub

    ''' <summary>Shows the patient and adds an unsaved recall on this date with this practitioner.</summary>
    Public Sub SetValues(ByVal Datum As Date, ByVal patient As Integer, ByVal behandler As Integer)
        If patient <> Patientnr Then Patientnr = patient
        Dim row As DataRow = Add_Row()
        row("datum") = Datum
        row("nrbehandler") = behandler
    End Sub
End Class
