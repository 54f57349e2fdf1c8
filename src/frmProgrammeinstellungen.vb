' Sets up a program settings form: on load, two property grids get new MailSettings and
' DMS_Settings objects, and three ClsStammdaten_flat controls each get a table name (Tarif,
' MailTexte, Konto), have ToolStripButton5 hidden, and load with get_data. ToolStripButton1 closes
' the form.
Imports DALVIVIO.clsMailsettings
Imports PropertyGridEx

Public Class frmProgrammeinstellungen
    Private ParameterColleation As New Collection


    Private Sub frmProgrammeinstellungen_Load(sender As Object, e As EventArgs) Handles MyBase.Load


        Properties.SelectedObject = New MailSettings()
        Properties.Refresh()

        Properties_DMS.SelectedObject = New DMS_Settings()
        Properties_DMS.Refresh()
        ' Switching Dock away and back to Fill makes the grid lay itself out again.
        Properties_DMS.Dock = DockStyle.None
        Properties_DMS.Dock = DockStyle.Fill

        ClsStammdaten_flat1.Tablename = "Tarif"
        ClsStammdaten_flat1.get_data()
        ClsStammdaten_flat1.ToolStripButton5.Visible = False

        ClsStammdaten_flat2.Tablename = "MailTexte"
        ClsStammdaten_flat2.ToolStripButton5.Visible = False
        ClsStammdaten_flat2.get_data()

        ClsStammdaten_flat3.Tablename = "Konto"
        ClsStammdaten_flat3.ToolStripButton5.Visible = False
        ClsStammdaten_flat3.get_data()
        ' Shrinking the form by one pixel changes its size, so docked children lay out again.
        Width -= 1
    End Sub


    Private Sub ToolStripButton1_Click(sender As Object, e As EventArgs) Handles ToolStripButton1.Click
        Me.Close()
    End Sub
End Class
