''' <summary>
''' A "#" line of a report's SQL: #Parametername|Parameterbezeichnung|Parametertype|ParameterDefault|description.
''' Parametername is the text replaced in the SQL; a TABLE default lists its values separated by ";".
''' </summary>
Public Class Reportparameter
    Public Parametername As String
    Public Parameterbezeichnung As String
    Public Parametertype As String
    Public ParameterDefault As String
    Public description As String

    Public Sub New(ByVal line As String)
        Dim f() As String = (Mid(line, 2) & "||||").Split("|"c)
        Parametername = Trim(f(0))
        Parameterbezeichnung = Trim(f(1))
        Parametertype = Trim(f(2))
        ParameterDefault = Trim(f(3))
        description = Trim(f(4))
    End Sub
End Class
