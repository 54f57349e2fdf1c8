''' <summary>
''' Folders of the document management, shown in the DMS property grid of frmProgrammeinstellungen.
''' Each change goes to Globals and is saved in My.Settings at once.
''' </summary>
Public Class DMS_Settings
    <ComponentModel.Category("DMS"), ComponentModel.Description("Ablage der Patientendokumente.")>
    Public Property DokumentDir As String
        Get
            Return My.Settings.DokumentDir
        End Get
        Set(value As String)
            Globals.DokumentDir = value
            My.Settings.DokumentDir = value
            My.Settings.Save()
        End Set
    End Property

    <ComponentModel.Category("DMS"), ComponentModel.Description("Verzeichnis für Vorschauen.")>
    Public Property PreViewDir As String
        Get
            Return My.Settings.PreViewDir
        End Get
        Set(value As String)
            Globals.PreViewDir = value
            My.Settings.PreViewDir = value
            My.Settings.Save()
        End Set
    End Property

    <ComponentModel.Category("DMS"), ComponentModel.Description("Verzeichnis zum Speichern.")>
    Public Property SaveDir As String
        Get
            Return My.Settings.SaveDir
        End Get
        Set(value As String)
            Globals.SaveDir = value
            My.Settings.SaveDir = value
            My.Settings.Save()
        End Set
    End Property
End Class
