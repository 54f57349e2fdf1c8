''' <summary>
''' Displays product and license details: the constructor sets the caption, and the Load handler
''' fills the labels from Globals, showing "Demo-Version" as licensee in demo mode; Button1 closes
''' the form.
''' </summary>
Public Class frmDemoMode

    Private Sub PictureBox1_Click(sender As Object, e As EventArgs) Handles PictureBox1.Click

    End Sub

    Sub New(Optional ByVal Formulartitel As String = "")

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Me.Text = Formulartitel

        ' An empty title is replaced with the SoftwareType setting, so the caption is never left
        ' blank.
        If Formulartitel = "" Then
            Me.Text = My.Settings.SoftwareType
        End If
    End Sub

    Private Sub frmDemoMode_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        lblprodukt.Text = Globals.Productname

        lblVersion.Text = Globals.Version
        lblDatum.Text = Globals.Versionastaum
        lblSN.Text = Globals.Seriennummer

        If Globals.License.DemoMode Then
            lblLizenznehmer.Text = "Demo-Version"
            lblkey.Text = Globals.License.KeyCode
        Else
            lblLizenznehmer.Text = Globals.License.Lizenznahmer
            lblkey.Text = Globals.License.KeyCode
        End If

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Me.Close()
    End Sub
End Class
