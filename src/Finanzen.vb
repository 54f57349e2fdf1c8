''' <summary>The Finanzen tab: the patient's payments.</summary>
Public Class Finanzen
    Inherits PatientTab

    Public Sub New()
        MyBase.New("zahlung")
    End Sub
End Class
