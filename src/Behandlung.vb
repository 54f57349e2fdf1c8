''' <summary>The Behandlungen tab: the patient's treatments.</summary>
Public Class Behandlung
    Inherits PatientTab

    Public Sub New()
        MyBase.New("behandlung")
    End Sub
End Class
