''' <summary>
''' Appends one line per entry to DALVIVIO.log in the system temp folder. A failing write is
''' ignored, so logging never stops the program.
''' </summary>
Public Class clsLog
    Public Enum Logtype
        Information
        ApplError
    End Enum

    Private Shared ReadOnly Logfile As String = Path.Combine(Path.GetTempPath(), "DALVIVIO.log")

    Public Sub Writelog(ByVal text As String, ByVal typ As Logtype)
        Try
            File.AppendAllText(Logfile, Now.ToString("yyyy-MM-dd HH:mm:ss") & vbTab & typ.ToString & vbTab & text & Environment.NewLine)
        Catch
        End Try
    End Sub
End Class
