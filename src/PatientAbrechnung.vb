''' <summary>The Abrechnung tab: the patient's invoices.</summary>
Public Class PatientAbrechnung
    Inherits PatientTab

    Public Sub New()
        MyBase.New("faktura")
    End Sub
End Class
