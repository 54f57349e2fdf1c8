''' <summary>
''' The program's shared event source (Globals.EVH): windows and controls tell each other about
''' patient changes through it.
''' </summary>
Public Class Generic_Event_Handler
    Public Event PatName_Changed(ByVal name As String, ByVal nr As Integer)
    Public Event PatSaved(ByVal Nr As Integer)
    Public Event Recall_Anzeigen(ByVal Datum As Date, ByVal patient As Integer, ByVal behandler As Integer)
    Public Event Finanzen_Anzeigen(ByVal patient As Integer)

    Public Sub Fire_PatName_Changed(ByVal name As String, ByVal nr As Integer)
        RaiseEvent PatName_Changed(name, nr)
    End Sub

    Public Sub Fire_PatSaved(ByVal Nr As Integer)
        RaiseEvent PatSaved(Nr)
    End Sub
End Class
