''' <summary>
''' One line of Reports.txt: Keyvalue;Parentid;Reportname;sqlfile;reportfile (Parentid 0 is a top level node).
''' </summary>
Public Class Report
    Public Keyvalue As Integer
    Public Parentid As Integer
    Public Reportname As String
    Public sqlfile As String
    Public reportfile As String

    Public Sub New(ByVal line As String)
        Dim f() As String = (line & ";;;;").Split(";"c)
        Keyvalue = Val(f(0))
        Parentid = Val(f(1))
        Reportname = Trim(f(2))
        sqlfile = Trim(f(3))
        reportfile = Trim(f(4))
    End Sub
End Class
