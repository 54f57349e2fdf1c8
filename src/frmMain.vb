''' <summary>The MDI main window: one menu that opens the program's windows as its children.</summary>
Public Class frmMain
    Inherits Form

    Public Sub New()
        Me.Text = Globals.Productname
        Me.IsMdiContainer = True
        Me.Size = New Size(1200, 850)
        Dim menu As New MenuStrip
        Dim fenster As New ToolStripMenuItem("Fenster")
        fenster.DropDownItems.Add("Patienten", Nothing, Sub() Open_Patient())
        fenster.DropDownItems.Add("Mahnungen", Nothing, Sub() Open_Child(New Mahnungen))
        fenster.DropDownItems.Add("Auswertungen", Nothing, Sub() Open_Child(New frmAuswertung))
        fenster.DropDownItems.Add("Programmeinstellungen", Nothing, Sub() Open_Child(New frmProgrammeinstellungen))
        fenster.DropDownItems.Add("Lizenz", Nothing, Sub() Open_Child(New frmDemoMode))
        menu.Items.Add(fenster)
        Me.MainMenuStrip = menu
        Me.Controls.Add(menu)
    End Sub

    Public Sub Open_Child(ByVal f As Form)
        ' Mono sizes an empty ToolStripTextBox by its text, so the search boxes (100 wide in the designers)
        ' would stay zero wide.
        For Each box As ToolStripTextBox In f.Controls.OfType(Of ToolStrip).SelectMany(Function(t) t.Items.OfType(Of ToolStripTextBox))
            box.TextBox.MinimumSize = New Size(100, 0)
        Next
        f.MdiParent = Me
        f.Show()
    End Sub

    ''' <summary>Opens the patient window on the first patient in name order; with none yet, on the template.</summary>
    Public Function Open_Patient() As Patient
        Dim f As New Patient
        Open_Child(f)
        Try
            f.tsbtnfirst_Click(Nothing, EventArgs.Empty)
        Catch ex As IndexOutOfRangeException
        End Try
        Return f
    End Function
End Class
