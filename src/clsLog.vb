''' <summary>
''' Appends one line per entry to DALVIVIO.log in the system temp folder; past 5 MB the file moves
''' to DALVIVIO.log.1 and a new one starts. A failing write is ignored, so logging never stops the
''' program.
''' </summary>
Public Class clsLog
    Public Enum Logtype
        Information
        ApplError
    End Enum

    Private Shared ReadOnly Logfile As String = Path.Combine(Path.GetTempPath(), "DALVIVIO.log")

    Public Sub Writelog(ByVal text As String, ByVal typ As Logtype)
        Try
            SyncLock Logfile
                If File.Exists(Logfile) AndAlso New FileInfo(Logfile).Length > 5000000 Then File.Copy(Logfile, Logfile & ".1", True) : File.Delete(Logfile)
                File.AppendAllText(Logfile, Now.ToString("yyyy-MM-dd HH:mm:ss") & vbTab & typ.ToString & vbTab & text & Environment.NewLine)
            End SyncLock
        Catch
        End Try
    End Sub
End Class
