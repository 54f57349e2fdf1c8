' Stand-in for SHUKeyGen.clsKeyGen (the licence key check). The check stays in force: this
' stand-in knows no key and always refuses (demo mode, no DMS, no key, no licensee).
Namespace SHUKeyGen
    Public Class clsKeyGen
        Public Sub New(a As String, b As String, c As String, d As String, e As String, f As String, g As String)
        End Sub
        Public ReadOnly Property DemoMode As Boolean = True
        Public ReadOnly Property DMS As Boolean = False
        Public ReadOnly Property KeyCode As String = ""
        Public ReadOnly Property Lizenznahmer As String = ""
    End Class
End Namespace
