''' <summary>
''' The report in a window of its own (Eigenes Fenster in frmAuswertung): the caller prepares the report
''' into PreviewControl1 and shows the window.
''' </summary>
Public Class frmreport

End Class
