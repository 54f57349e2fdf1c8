''' <summary>The start: sets up the globals the windows read and opens the main window.</summary>
Module Program
    Public Sub Main()
        Application.EnableVisualStyles()
        Application.SetCompatibleTextRenderingDefault(False)
        ' The windows read and write dates and amounts as a Swiss practice does.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-CH")
        Globals.sec = New MySecurity
        Globals.sec.Connectionstring = My.Settings.ConnectionString
        Globals.Mainweindow = New frmMain
        Application.Run(Globals.Mainweindow)
    End Sub
End Module
