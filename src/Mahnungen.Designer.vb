<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Mahnungen
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Mahnungen))
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.tsbtnquit = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnSave = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton5 = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnnew = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton4 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton2 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton3 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
        Me.tstxtsuche = New System.Windows.Forms.ToolStripTextBox()
        Me.tsbtnfirst = New System.Windows.Forms.ToolStripButton()
        Me.tsbtprev = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnnext = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnlast = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton6 = New System.Windows.Forms.ToolStripButton()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.DateiToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BeendenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GrpAusgeschlosseneRechnungen = New System.Windows.Forms.GroupBox()
        Me.C1Mahnungen2 = New C1.Win.C1TrueDBGrid.C1TrueDBGrid()
        Me.ContextMenuMahnung2 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.DruckenToolStrip2MenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VorschauToolStrip2MenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DesignToolStrip2MenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.AusListeLöschenToolStrip2MenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.MahnstopSetzenToolStrip2MenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MahnstopEntfernenToolStrip2MenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripSeparator()
        Me.MahnstufeZurücksetzen2ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip3 = New System.Windows.Forms.ToolStrip()
        Me.tsbtnMahnlauf2 = New System.Windows.Forms.ToolStripButton()
        Me.grpOffeneRechnungen = New System.Windows.Forms.GroupBox()
        Me.C1Mahnungen1 = New C1.Win.C1TrueDBGrid.C1TrueDBGrid()
        Me.ContextMenuMahnungen1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.DruckenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VorschauToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DesignToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.AusListeLöschenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.MahnstopSetzenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MahnstopEntfernenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator()
        Me.MahnstufeZurücksetzenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip2 = New System.Windows.Forms.ToolStrip()
        Me.tsbtnMahnlauf1 = New System.Windows.Forms.ToolStripButton()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.C1Mahnungen3 = New C1.Win.C1TrueDBGrid.C1TrueDBGrid()
        Me.ContextMenuMahnung3 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.DruckenToolStrip3MenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VorschauToolStrip3MenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DesignToolStrip3MenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.AusListeLöschenToolStrip3MenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.MahnstopSetzenToolStrip3MenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MahnstopEntfernenToolStrip3MenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripSeparator()
        Me.MahnstufeZurücksetzen3ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip4 = New System.Windows.Forms.ToolStrip()
        Me.tsbtnMahnlauf3 = New System.Windows.Forms.ToolStripButton()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.C1Mahnungen4 = New C1.Win.C1TrueDBGrid.C1TrueDBGrid()
        Me.ContextMenuMahnungen4 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.MahnstufeZurücksetzen4ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip1.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.GrpAusgeschlosseneRechnungen.SuspendLayout()
        CType(Me.C1Mahnungen2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuMahnung2.SuspendLayout()
        Me.ToolStrip3.SuspendLayout()
        Me.grpOffeneRechnungen.SuspendLayout()
        CType(Me.C1Mahnungen1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuMahnungen1.SuspendLayout()
        Me.ToolStrip2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.C1Mahnungen3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuMahnung3.SuspendLayout()
        Me.ToolStrip4.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.C1Mahnungen4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuMahnungen4.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.AllowDrop = True
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbtnquit, Me.tsbtnSave, Me.ToolStripButton5, Me.tsbtnnew, Me.ToolStripButton4, Me.ToolStripButton2, Me.ToolStripButton3, Me.ToolStripLabel1, Me.tstxtsuche, Me.tsbtnfirst, Me.tsbtprev, Me.tsbtnnext, Me.tsbtnlast, Me.ToolStripButton1, Me.ToolStripButton6})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 24)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(800, 25)
        Me.ToolStrip1.TabIndex = 23
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'tsbtnquit
        '
        Me.tsbtnquit.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnquit.Image = CType(resources.GetObject("tsbtnquit.Image"), System.Drawing.Image)
        Me.tsbtnquit.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnquit.Name = "tsbtnquit"
        Me.tsbtnquit.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnquit.Text = "Schliessen"
        '
        'tsbtnSave
        '
        Me.tsbtnSave.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnSave.Image = CType(resources.GetObject("tsbtnSave.Image"), System.Drawing.Image)
        Me.tsbtnSave.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnSave.Name = "tsbtnSave"
        Me.tsbtnSave.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnSave.Text = "Speichern"
        Me.tsbtnSave.Visible = False
        '
        'ToolStripButton5
        '
        Me.ToolStripButton5.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton5.Image = CType(resources.GetObject("ToolStripButton5.Image"), System.Drawing.Image)
        Me.ToolStripButton5.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton5.Name = "ToolStripButton5"
        Me.ToolStripButton5.Size = New System.Drawing.Size(118, 22)
        Me.ToolStripButton5.Text = "Mahnlauf ausführen"
        Me.ToolStripButton5.Visible = False
        '
        'tsbtnnew
        '
        Me.tsbtnnew.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnnew.Image = CType(resources.GetObject("tsbtnnew.Image"), System.Drawing.Image)
        Me.tsbtnnew.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnnew.Name = "tsbtnnew"
        Me.tsbtnnew.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnnew.Text = "Neuer Datensatz"
        Me.tsbtnnew.Visible = False
        '
        'ToolStripButton4
        '
        Me.ToolStripButton4.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton4.Image = CType(resources.GetObject("ToolStripButton4.Image"), System.Drawing.Image)
        Me.ToolStripButton4.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton4.Name = "ToolStripButton4"
        Me.ToolStripButton4.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton4.Text = "Dokumentinformationen bearbeiten"
        Me.ToolStripButton4.Visible = False
        '
        'ToolStripButton2
        '
        Me.ToolStripButton2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton2.Image = CType(resources.GetObject("ToolStripButton2.Image"), System.Drawing.Image)
        Me.ToolStripButton2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton2.Name = "ToolStripButton2"
        Me.ToolStripButton2.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton2.Text = "Dokument löschen"
        Me.ToolStripButton2.Visible = False
        '
        'ToolStripButton3
        '
        Me.ToolStripButton3.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton3.Image = CType(resources.GetObject("ToolStripButton3.Image"), System.Drawing.Image)
        Me.ToolStripButton3.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton3.Name = "ToolStripButton3"
        Me.ToolStripButton3.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton3.Text = "Dokument anzeigen"
        Me.ToolStripButton3.Visible = False
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Size = New System.Drawing.Size(39, 22)
        Me.ToolStripLabel1.Text = "Suche"
        Me.ToolStripLabel1.Visible = False
        '
        'tstxtsuche
        '
        Me.tstxtsuche.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.tstxtsuche.Name = "tstxtsuche"
        Me.tstxtsuche.Size = New System.Drawing.Size(100, 25)
        Me.tstxtsuche.Visible = False
        '
        'tsbtnfirst
        '
        Me.tsbtnfirst.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnfirst.Image = CType(resources.GetObject("tsbtnfirst.Image"), System.Drawing.Image)
        Me.tsbtnfirst.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnfirst.Name = "tsbtnfirst"
        Me.tsbtnfirst.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnfirst.Text = "Erster Datensatz"
        Me.tsbtnfirst.Visible = False
        '
        'tsbtprev
        '
        Me.tsbtprev.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtprev.Image = CType(resources.GetObject("tsbtprev.Image"), System.Drawing.Image)
        Me.tsbtprev.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtprev.Name = "tsbtprev"
        Me.tsbtprev.Size = New System.Drawing.Size(23, 22)
        Me.tsbtprev.Text = "Vorheriger Datensatz"
        Me.tsbtprev.Visible = False
        '
        'tsbtnnext
        '
        Me.tsbtnnext.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnnext.Image = CType(resources.GetObject("tsbtnnext.Image"), System.Drawing.Image)
        Me.tsbtnnext.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnnext.Name = "tsbtnnext"
        Me.tsbtnnext.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnnext.Text = "nächster Datensatz"
        Me.tsbtnnext.Visible = False
        '
        'tsbtnlast
        '
        Me.tsbtnlast.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnlast.Image = CType(resources.GetObject("tsbtnlast.Image"), System.Drawing.Image)
        Me.tsbtnlast.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnlast.Name = "tsbtnlast"
        Me.tsbtnlast.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnlast.Text = "Letzter Datensatz"
        Me.tsbtnlast.Visible = False
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton1.Text = "ToolStripButton1"
        '
        'ToolStripButton6
        '
        Me.ToolStripButton6.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton6.Image = CType(resources.GetObject("ToolStripButton6.Image"), System.Drawing.Image)
        Me.ToolStripButton6.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton6.Name = "ToolStripButton6"
        Me.ToolStripButton6.Size = New System.Drawing.Size(52, 22)
        Me.ToolStripButton6.Text = "Drucker"
        '
        'MenuStrip1
        '
        Me.MenuStrip1.AllowMerge = False
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DateiToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(800, 24)
        Me.MenuStrip1.TabIndex = 22
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'DateiToolStripMenuItem
        '
        Me.DateiToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BeendenToolStripMenuItem})
        Me.DateiToolStripMenuItem.Name = "DateiToolStripMenuItem"
        Me.DateiToolStripMenuItem.Size = New System.Drawing.Size(46, 20)
        Me.DateiToolStripMenuItem.Text = "&Datei"
        '
        'BeendenToolStripMenuItem
        '
        Me.BeendenToolStripMenuItem.Name = "BeendenToolStripMenuItem"
        Me.BeendenToolStripMenuItem.Size = New System.Drawing.Size(120, 22)
        Me.BeendenToolStripMenuItem.Text = "&Beenden"
        '
        'GrpAusgeschlosseneRechnungen
        '
        Me.GrpAusgeschlosseneRechnungen.Controls.Add(Me.C1Mahnungen2)
        Me.GrpAusgeschlosseneRechnungen.Controls.Add(Me.ToolStrip3)
        Me.GrpAusgeschlosseneRechnungen.Dock = System.Windows.Forms.DockStyle.Top
        Me.GrpAusgeschlosseneRechnungen.Location = New System.Drawing.Point(0, 263)
        Me.GrpAusgeschlosseneRechnungen.Name = "GrpAusgeschlosseneRechnungen"
        Me.GrpAusgeschlosseneRechnungen.Size = New System.Drawing.Size(800, 169)
        Me.GrpAusgeschlosseneRechnungen.TabIndex = 25
        Me.GrpAusgeschlosseneRechnungen.TabStop = False
        Me.GrpAusgeschlosseneRechnungen.Text = "Zweite Mahnung fällig"
        '
        'C1Mahnungen2
        '
        Me.C1Mahnungen2.AllowUpdate = False
        Me.C1Mahnungen2.AlternatingRows = True
        Me.C1Mahnungen2.ContextMenuStrip = Me.ContextMenuMahnung2
        Me.C1Mahnungen2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.C1Mahnungen2.FetchRowStyles = True
        Me.C1Mahnungen2.FilterBar = True
        Me.C1Mahnungen2.GroupByCaption = "Drag a column header here to group by that column"
        Me.C1Mahnungen2.Images.Add(CType(resources.GetObject("C1Mahnungen2.Images"), System.Drawing.Image))
        Me.C1Mahnungen2.Location = New System.Drawing.Point(3, 41)
        Me.C1Mahnungen2.Name = "C1Mahnungen2"
        '
        '
        '
        Me.C1Mahnungen2.PreviewInfo.Location = New System.Drawing.Point(0, 0)
        Me.C1Mahnungen2.PreviewInfo.Size = New System.Drawing.Size(0, 0)
        Me.C1Mahnungen2.PreviewInfo.ZoomFactor = 75.0R
        Me.C1Mahnungen2.PrintInfo.PageSettings = CType(resources.GetObject("C1Mahnungen2.PrintInfo.PageSettings"), System.Drawing.Printing.PageSettings)
        Me.C1Mahnungen2.Size = New System.Drawing.Size(794, 125)
        Me.C1Mahnungen2.TabIndex = 3
        Me.C1Mahnungen2.Text = "C1TrueDBGrid1"
        Me.C1Mahnungen2.PropBag = resources.GetString("C1Mahnungen2.PropBag")
        '
        'ContextMenuMahnung2
        '
        Me.ContextMenuMahnung2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DruckenToolStrip2MenuItem, Me.VorschauToolStrip2MenuItem, Me.DesignToolStrip2MenuItem, Me.ToolStripSeparator1, Me.AusListeLöschenToolStrip2MenuItem, Me.ToolStripSeparator2, Me.MahnstopSetzenToolStrip2MenuItem, Me.MahnstopEntfernenToolStrip2MenuItem, Me.ToolStripMenuItem4, Me.MahnstufeZurücksetzen2ToolStripMenuItem})
        Me.ContextMenuMahnung2.Name = "ContextMenuStrip1"
        Me.ContextMenuMahnung2.Size = New System.Drawing.Size(203, 176)
        '
        'DruckenToolStrip2MenuItem
        '
        Me.DruckenToolStrip2MenuItem.Name = "DruckenToolStrip2MenuItem"
        Me.DruckenToolStrip2MenuItem.Size = New System.Drawing.Size(202, 22)
        Me.DruckenToolStrip2MenuItem.Text = "&Drucken"
        '
        'VorschauToolStrip2MenuItem
        '
        Me.VorschauToolStrip2MenuItem.Name = "VorschauToolStrip2MenuItem"
        Me.VorschauToolStrip2MenuItem.Size = New System.Drawing.Size(202, 22)
        Me.VorschauToolStrip2MenuItem.Text = "&Vorschau"
        '
        'DesignToolStrip2MenuItem
        '
        Me.DesignToolStrip2MenuItem.Name = "DesignToolStrip2MenuItem"
        Me.DesignToolStrip2MenuItem.Size = New System.Drawing.Size(202, 22)
        Me.DesignToolStrip2MenuItem.Text = "Design"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(199, 6)
        '
        'AusListeLöschenToolStrip2MenuItem
        '
        Me.AusListeLöschenToolStrip2MenuItem.Name = "AusListeLöschenToolStrip2MenuItem"
        Me.AusListeLöschenToolStrip2MenuItem.Size = New System.Drawing.Size(202, 22)
        Me.AusListeLöschenToolStrip2MenuItem.Text = "Aus Liste löschen"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(199, 6)
        '
        'MahnstopSetzenToolStrip2MenuItem
        '
        Me.MahnstopSetzenToolStrip2MenuItem.Name = "MahnstopSetzenToolStrip2MenuItem"
        Me.MahnstopSetzenToolStrip2MenuItem.Size = New System.Drawing.Size(202, 22)
        Me.MahnstopSetzenToolStrip2MenuItem.Text = "Mahnstop setzen"
        '
        'MahnstopEntfernenToolStrip2MenuItem
        '
        Me.MahnstopEntfernenToolStrip2MenuItem.Name = "MahnstopEntfernenToolStrip2MenuItem"
        Me.MahnstopEntfernenToolStrip2MenuItem.Size = New System.Drawing.Size(202, 22)
        Me.MahnstopEntfernenToolStrip2MenuItem.Text = "Mahnstop entfernen"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(199, 6)
        '
        'MahnstufeZurücksetzen2ToolStripMenuItem
        '
        Me.MahnstufeZurücksetzen2ToolStripMenuItem.Name = "MahnstufeZurücksetzen2ToolStripMenuItem"
        Me.MahnstufeZurücksetzen2ToolStripMenuItem.Size = New System.Drawing.Size(202, 22)
        Me.MahnstufeZurücksetzen2ToolStripMenuItem.Text = "Mahnstufe zurücksetzen"
        '
        'ToolStrip3
        '
        Me.ToolStrip3.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbtnMahnlauf2})
        Me.ToolStrip3.Location = New System.Drawing.Point(3, 16)
        Me.ToolStrip3.Name = "ToolStrip3"
        Me.ToolStrip3.Size = New System.Drawing.Size(794, 25)
        Me.ToolStrip3.TabIndex = 5
        Me.ToolStrip3.Text = "ToolStrip3"
        '
        'tsbtnMahnlauf2
        '
        Me.tsbtnMahnlauf2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbtnMahnlauf2.Image = CType(resources.GetObject("tsbtnMahnlauf2.Image"), System.Drawing.Image)
        Me.tsbtnMahnlauf2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnMahnlauf2.Name = "tsbtnMahnlauf2"
        Me.tsbtnMahnlauf2.Size = New System.Drawing.Size(118, 22)
        Me.tsbtnMahnlauf2.Text = "Mahnlauf ausführen"
        '
        'grpOffeneRechnungen
        '
        Me.grpOffeneRechnungen.Controls.Add(Me.C1Mahnungen1)
        Me.grpOffeneRechnungen.Controls.Add(Me.ToolStrip2)
        Me.grpOffeneRechnungen.Dock = System.Windows.Forms.DockStyle.Top
        Me.grpOffeneRechnungen.Location = New System.Drawing.Point(0, 49)
        Me.grpOffeneRechnungen.Name = "grpOffeneRechnungen"
        Me.grpOffeneRechnungen.Size = New System.Drawing.Size(800, 214)
        Me.grpOffeneRechnungen.TabIndex = 24
        Me.grpOffeneRechnungen.TabStop = False
        Me.grpOffeneRechnungen.Text = "Erste Mahnung fällig"
        '
        'C1Mahnungen1
        '
        Me.C1Mahnungen1.AllowUpdate = False
        Me.C1Mahnungen1.AlternatingRows = True
        Me.C1Mahnungen1.ContextMenuStrip = Me.ContextMenuMahnungen1
        Me.C1Mahnungen1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.C1Mahnungen1.FetchRowStyles = True
        Me.C1Mahnungen1.FilterBar = True
        Me.C1Mahnungen1.GroupByCaption = "Drag a column header here to group by that column"
        Me.C1Mahnungen1.Images.Add(CType(resources.GetObject("C1Mahnungen1.Images"), System.Drawing.Image))
        Me.C1Mahnungen1.Location = New System.Drawing.Point(3, 41)
        Me.C1Mahnungen1.Name = "C1Mahnungen1"
        '
        '
        '
        Me.C1Mahnungen1.PreviewInfo.Location = New System.Drawing.Point(0, 0)
        Me.C1Mahnungen1.PreviewInfo.Size = New System.Drawing.Size(0, 0)
        Me.C1Mahnungen1.PreviewInfo.ZoomFactor = 75.0R
        Me.C1Mahnungen1.PrintInfo.PageSettings = CType(resources.GetObject("C1Mahnungen1.PrintInfo.PageSettings"), System.Drawing.Printing.PageSettings)
        Me.C1Mahnungen1.Size = New System.Drawing.Size(794, 170)
        Me.C1Mahnungen1.TabIndex = 3
        Me.C1Mahnungen1.Text = "C1TrueDBGrid1"
        Me.C1Mahnungen1.PropBag = resources.GetString("C1Mahnungen1.PropBag")
        '
        'ContextMenuMahnungen1
        '
        Me.ContextMenuMahnungen1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DruckenToolStripMenuItem, Me.VorschauToolStripMenuItem, Me.DesignToolStripMenuItem, Me.ToolStripMenuItem2, Me.AusListeLöschenToolStripMenuItem, Me.ToolStripMenuItem1, Me.MahnstopSetzenToolStripMenuItem, Me.MahnstopEntfernenToolStripMenuItem, Me.ToolStripMenuItem3, Me.MahnstufeZurücksetzenToolStripMenuItem})
        Me.ContextMenuMahnungen1.Name = "ContextMenuStrip1"
        Me.ContextMenuMahnungen1.Size = New System.Drawing.Size(203, 176)
        '
        'DruckenToolStripMenuItem
        '
        Me.DruckenToolStripMenuItem.Name = "DruckenToolStripMenuItem"
        Me.DruckenToolStripMenuItem.Size = New System.Drawing.Size(202, 22)
        Me.DruckenToolStripMenuItem.Text = "&Drucken"
        '
        'VorschauToolStripMenuItem
        '
        Me.VorschauToolStripMenuItem.Name = "VorschauToolStripMenuItem"
        Me.VorschauToolStripMenuItem.Size = New System.Drawing.Size(202, 22)
        Me.VorschauToolStripMenuItem.Text = "&Vorschau"
        '
        'DesignToolStripMenuItem
        '
        Me.DesignToolStripMenuItem.Name = "DesignToolStripMenuItem"
        Me.DesignToolStripMenuItem.Size = New System.Drawing.Size(202, 22)
        Me.DesignToolStripMenuItem.Text = "Design"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(199, 6)
        '
        'AusListeLöschenToolStripMenuItem
        '
        Me.AusListeLöschenToolStripMenuItem.Name = "AusListeLöschenToolStripMenuItem"
        Me.AusListeLöschenToolStripMenuItem.Size = New System.Drawing.Size(202, 22)
        Me.AusListeLöschenToolStripMenuItem.Text = "Aus Liste löschen"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(199, 6)
        '
        'MahnstopSetzenToolStripMenuItem
        '
        Me.MahnstopSetzenToolStripMenuItem.Name = "MahnstopSetzenToolStripMenuItem"
        Me.MahnstopSetzenToolStripMenuItem.Size = New System.Drawing.Size(202, 22)
        Me.MahnstopSetzenToolStripMenuItem.Text = "Mahnstop setzen"
        '
        'MahnstopEntfernenToolStripMenuItem
        '
        Me.MahnstopEntfernenToolStripMenuItem.Name = "MahnstopEntfernenToolStripMenuItem"
        Me.MahnstopEntfernenToolStripMenuItem.Size = New System.Drawing.Size(202, 22)
        Me.MahnstopEntfernenToolStripMenuItem.Text = "Mahnstop entfernen"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(199, 6)
        Me.ToolStripMenuItem3.Visible = False
        '
        'MahnstufeZurücksetzenToolStripMenuItem
        '
        Me.MahnstufeZurücksetzenToolStripMenuItem.Name = "MahnstufeZurücksetzenToolStripMenuItem"
        Me.MahnstufeZurücksetzenToolStripMenuItem.Size = New System.Drawing.Size(202, 22)
        Me.MahnstufeZurücksetzenToolStripMenuItem.Text = "Mahnstufe zurücksetzen"
        Me.MahnstufeZurücksetzenToolStripMenuItem.Visible = False
        '
        'ToolStrip2
        '
        Me.ToolStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbtnMahnlauf1})
        Me.ToolStrip2.Location = New System.Drawing.Point(3, 16)
        Me.ToolStrip2.Name = "ToolStrip2"
        Me.ToolStrip2.Size = New System.Drawing.Size(794, 25)
        Me.ToolStrip2.TabIndex = 4
        Me.ToolStrip2.Text = "ToolStrip2"
        '
        'tsbtnMahnlauf1
        '
        Me.tsbtnMahnlauf1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbtnMahnlauf1.Image = CType(resources.GetObject("tsbtnMahnlauf1.Image"), System.Drawing.Image)
        Me.tsbtnMahnlauf1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnMahnlauf1.Name = "tsbtnMahnlauf1"
        Me.tsbtnMahnlauf1.Size = New System.Drawing.Size(118, 22)
        Me.tsbtnMahnlauf1.Text = "Mahnlauf ausführen"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.C1Mahnungen3)
        Me.GroupBox1.Controls.Add(Me.ToolStrip4)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox1.Location = New System.Drawing.Point(0, 432)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(800, 169)
        Me.GroupBox1.TabIndex = 26
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Dritte Mahnung fällig"
        '
        'C1Mahnungen3
        '
        Me.C1Mahnungen3.AllowUpdate = False
        Me.C1Mahnungen3.AlternatingRows = True
        Me.C1Mahnungen3.ContextMenuStrip = Me.ContextMenuMahnung3
        Me.C1Mahnungen3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.C1Mahnungen3.FetchRowStyles = True
        Me.C1Mahnungen3.FilterBar = True
        Me.C1Mahnungen3.GroupByCaption = "Drag a column header here to group by that column"
        Me.C1Mahnungen3.Images.Add(CType(resources.GetObject("C1Mahnungen3.Images"), System.Drawing.Image))
        Me.C1Mahnungen3.Location = New System.Drawing.Point(3, 41)
        Me.C1Mahnungen3.Name = "C1Mahnungen3"
        '
        '
        '
        Me.C1Mahnungen3.PreviewInfo.Location = New System.Drawing.Point(0, 0)
        Me.C1Mahnungen3.PreviewInfo.Size = New System.Drawing.Size(0, 0)
        Me.C1Mahnungen3.PreviewInfo.ZoomFactor = 75.0R
        Me.C1Mahnungen3.PrintInfo.PageSettings = CType(resources.GetObject("C1Mahnungen3.PrintInfo.PageSettings"), System.Drawing.Printing.PageSettings)
        Me.C1Mahnungen3.Size = New System.Drawing.Size(794, 125)
        Me.C1Mahnungen3.TabIndex = 3
        Me.C1Mahnungen3.Text = "C1TrueDBGrid1"
        Me.C1Mahnungen3.PropBag = resources.GetString("C1Mahnungen3.PropBag")
        '
        'ContextMenuMahnung3
        '
        Me.ContextMenuMahnung3.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DruckenToolStrip3MenuItem, Me.VorschauToolStrip3MenuItem, Me.DesignToolStrip3MenuItem, Me.ToolStripSeparator3, Me.AusListeLöschenToolStrip3MenuItem, Me.ToolStripSeparator4, Me.MahnstopSetzenToolStrip3MenuItem, Me.MahnstopEntfernenToolStrip3MenuItem, Me.ToolStripMenuItem5, Me.MahnstufeZurücksetzen3ToolStripMenuItem})
        Me.ContextMenuMahnung3.Name = "ContextMenuStrip1"
        Me.ContextMenuMahnung3.Size = New System.Drawing.Size(203, 176)
        '
        'DruckenToolStrip3MenuItem
        '
        Me.DruckenToolStrip3MenuItem.Name = "DruckenToolStrip3MenuItem"
        Me.DruckenToolStrip3MenuItem.Size = New System.Drawing.Size(202, 22)
        Me.DruckenToolStrip3MenuItem.Text = "&Drucken"
        '
        'VorschauToolStrip3MenuItem
        '
        Me.VorschauToolStrip3MenuItem.Name = "VorschauToolStrip3MenuItem"
        Me.VorschauToolStrip3MenuItem.Size = New System.Drawing.Size(202, 22)
        Me.VorschauToolStrip3MenuItem.Text = "&Vorschau"
        '
        'DesignToolStrip3MenuItem
        '
        Me.DesignToolStrip3MenuItem.Name = "DesignToolStrip3MenuItem"
        Me.DesignToolStrip3MenuItem.Size = New System.Drawing.Size(202, 22)
        Me.DesignToolStrip3MenuItem.Text = "Design"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(199, 6)
        '
        'AusListeLöschenToolStrip3MenuItem
        '
        Me.AusListeLöschenToolStrip3MenuItem.Name = "AusListeLöschenToolStrip3MenuItem"
        Me.AusListeLöschenToolStrip3MenuItem.Size = New System.Drawing.Size(202, 22)
        Me.AusListeLöschenToolStrip3MenuItem.Text = "Aus Liste löschen"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(199, 6)
        '
        'MahnstopSetzenToolStrip3MenuItem
        '
        Me.MahnstopSetzenToolStrip3MenuItem.Name = "MahnstopSetzenToolStrip3MenuItem"
        Me.MahnstopSetzenToolStrip3MenuItem.Size = New System.Drawing.Size(202, 22)
        Me.MahnstopSetzenToolStrip3MenuItem.Text = "Mahnstop setzen"
        '
        'MahnstopEntfernenToolStrip3MenuItem
        '
        Me.MahnstopEntfernenToolStrip3MenuItem.Name = "MahnstopEntfernenToolStrip3MenuItem"
        Me.MahnstopEntfernenToolStrip3MenuItem.Size = New System.Drawing.Size(202, 22)
        Me.MahnstopEntfernenToolStrip3MenuItem.Text = "Mahnstop entfernen"
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(199, 6)
        '
        'MahnstufeZurücksetzen3ToolStripMenuItem
        '
        Me.MahnstufeZurücksetzen3ToolStripMenuItem.Name = "MahnstufeZurücksetzen3ToolStripMenuItem"
        Me.MahnstufeZurücksetzen3ToolStripMenuItem.Size = New System.Drawing.Size(202, 22)
        Me.MahnstufeZurücksetzen3ToolStripMenuItem.Text = "Mahnstufe zurücksetzen"
        '
        'ToolStrip4
        '
        Me.ToolStrip4.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbtnMahnlauf3})
        Me.ToolStrip4.Location = New System.Drawing.Point(3, 16)
        Me.ToolStrip4.Name = "ToolStrip4"
        Me.ToolStrip4.Size = New System.Drawing.Size(794, 25)
        Me.ToolStrip4.TabIndex = 5
        Me.ToolStrip4.Text = "ToolStrip4"
        '
        'tsbtnMahnlauf3
        '
        Me.tsbtnMahnlauf3.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbtnMahnlauf3.Image = CType(resources.GetObject("tsbtnMahnlauf3.Image"), System.Drawing.Image)
        Me.tsbtnMahnlauf3.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnMahnlauf3.Name = "tsbtnMahnlauf3"
        Me.tsbtnMahnlauf3.Size = New System.Drawing.Size(118, 22)
        Me.tsbtnMahnlauf3.Text = "Mahnlauf ausführen"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.C1Mahnungen4)
        Me.GroupBox2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox2.Location = New System.Drawing.Point(0, 601)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(800, 159)
        Me.GroupBox2.TabIndex = 27
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Dritte Mahnung vorhanden"
        '
        'C1Mahnungen4
        '
        Me.C1Mahnungen4.AllowUpdate = False
        Me.C1Mahnungen4.AlternatingRows = True
        Me.C1Mahnungen4.ContextMenuStrip = Me.ContextMenuMahnungen4
        Me.C1Mahnungen4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.C1Mahnungen4.FetchRowStyles = True
        Me.C1Mahnungen4.FilterBar = True
        Me.C1Mahnungen4.GroupByCaption = "Drag a column header here to group by that column"
        Me.C1Mahnungen4.Images.Add(CType(resources.GetObject("C1Mahnungen4.Images"), System.Drawing.Image))
        Me.C1Mahnungen4.Location = New System.Drawing.Point(3, 16)
        Me.C1Mahnungen4.Name = "C1Mahnungen4"
        '
        '
        '
        Me.C1Mahnungen4.PreviewInfo.Location = New System.Drawing.Point(0, 0)
        Me.C1Mahnungen4.PreviewInfo.Size = New System.Drawing.Size(0, 0)
        Me.C1Mahnungen4.PreviewInfo.ZoomFactor = 75.0R
        Me.C1Mahnungen4.PrintInfo.PageSettings = CType(resources.GetObject("C1Mahnungen4.PrintInfo.PageSettings"), System.Drawing.Printing.PageSettings)
        Me.C1Mahnungen4.Size = New System.Drawing.Size(794, 140)
        Me.C1Mahnungen4.TabIndex = 3
        Me.C1Mahnungen4.Text = "C1TrueDBGrid1"
        Me.C1Mahnungen4.PropBag = resources.GetString("C1Mahnungen4.PropBag")
        '
        'ContextMenuMahnungen4
        '
        Me.ContextMenuMahnungen4.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MahnstufeZurücksetzen4ToolStripMenuItem})
        Me.ContextMenuMahnungen4.Name = "ContextMenuMahnungen4"
        Me.ContextMenuMahnungen4.Size = New System.Drawing.Size(203, 26)
        '
        'MahnstufeZurücksetzen4ToolStripMenuItem
        '
        Me.MahnstufeZurücksetzen4ToolStripMenuItem.Name = "MahnstufeZurücksetzen4ToolStripMenuItem"
        Me.MahnstufeZurücksetzen4ToolStripMenuItem.Size = New System.Drawing.Size(202, 22)
        Me.MahnstufeZurücksetzen4ToolStripMenuItem.Text = "Mahnstufe zurücksetzen"
        '
        'Mahnungen
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(800, 760)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GrpAusgeschlosseneRechnungen)
        Me.Controls.Add(Me.grpOffeneRechnungen)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Name = "Mahnungen"
        Me.Text = "Mahnungen"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.GrpAusgeschlosseneRechnungen.ResumeLayout(False)
        Me.GrpAusgeschlosseneRechnungen.PerformLayout()
        CType(Me.C1Mahnungen2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuMahnung2.ResumeLayout(False)
        Me.ToolStrip3.ResumeLayout(False)
        Me.ToolStrip3.PerformLayout()
        Me.grpOffeneRechnungen.ResumeLayout(False)
        Me.grpOffeneRechnungen.PerformLayout()
        CType(Me.C1Mahnungen1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuMahnungen1.ResumeLayout(False)
        Me.ToolStrip2.ResumeLayout(False)
        Me.ToolStrip2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.C1Mahnungen3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuMahnung3.ResumeLayout(False)
        Me.ToolStrip4.ResumeLayout(False)
        Me.ToolStrip4.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.C1Mahnungen4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuMahnungen4.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip1 As ToolStrip
    Friend WithEvents tsbtnquit As ToolStripButton
    Friend WithEvents tsbtnSave As ToolStripButton
    Friend WithEvents ToolStripButton5 As ToolStripButton
    Friend WithEvents tsbtnnew As ToolStripButton
    Friend WithEvents ToolStripButton4 As ToolStripButton
    Friend WithEvents ToolStripButton2 As ToolStripButton
    Friend WithEvents ToolStripButton3 As ToolStripButton
    Friend WithEvents ToolStripLabel1 As ToolStripLabel
    Friend WithEvents tstxtsuche As ToolStripTextBox
    Friend WithEvents tsbtnfirst As ToolStripButton
    Friend WithEvents tsbtprev As ToolStripButton
    Friend WithEvents tsbtnnext As ToolStripButton
    Friend WithEvents tsbtnlast As ToolStripButton
    Friend WithEvents ToolStripButton1 As ToolStripButton
    Friend WithEvents ToolStripButton6 As ToolStripButton
    Friend WithEvents MenuStrip1 As MenuStrip
    Friend WithEvents DateiToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents BeendenToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents GrpAusgeschlosseneRechnungen As GroupBox
    Friend WithEvents C1Mahnungen2 As C1.Win.C1TrueDBGrid.C1TrueDBGrid
    Friend WithEvents grpOffeneRechnungen As GroupBox
    Friend WithEvents C1Mahnungen1 As C1.Win.C1TrueDBGrid.C1TrueDBGrid
    Friend WithEvents ToolStrip2 As ToolStrip
    Friend WithEvents ToolStrip3 As ToolStrip
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents C1Mahnungen3 As C1.Win.C1TrueDBGrid.C1TrueDBGrid
    Friend WithEvents ToolStrip4 As ToolStrip
    Friend WithEvents ContextMenuMahnungen1 As ContextMenuStrip
    Friend WithEvents DruckenToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents VorschauToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents AusListeLöschenToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents MahnstopSetzenToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As ToolStripSeparator
    Friend WithEvents ToolStripMenuItem1 As ToolStripSeparator
    Friend WithEvents MahnstopEntfernenToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents tsbtnMahnlauf2 As ToolStripButton
    Friend WithEvents tsbtnMahnlauf1 As ToolStripButton
    Friend WithEvents tsbtnMahnlauf3 As ToolStripButton
    Friend WithEvents ContextMenuMahnung2 As ContextMenuStrip
    Friend WithEvents DruckenToolStrip2MenuItem As ToolStripMenuItem
    Friend WithEvents VorschauToolStrip2MenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents AusListeLöschenToolStrip2MenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents MahnstopSetzenToolStrip2MenuItem As ToolStripMenuItem
    Friend WithEvents MahnstopEntfernenToolStrip2MenuItem As ToolStripMenuItem
    Friend WithEvents ContextMenuMahnung3 As ContextMenuStrip
    Friend WithEvents DruckenToolStrip3MenuItem As ToolStripMenuItem
    Friend WithEvents VorschauToolStrip3MenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As ToolStripSeparator
    Friend WithEvents AusListeLöschenToolStrip3MenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As ToolStripSeparator
    Friend WithEvents MahnstopSetzenToolStrip3MenuItem As ToolStripMenuItem
    Friend WithEvents MahnstopEntfernenToolStrip3MenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As ToolStripSeparator
    Friend WithEvents MahnstufeZurücksetzen2ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As ToolStripSeparator
    Friend WithEvents MahnstufeZurücksetzenToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem5 As ToolStripSeparator
    Friend WithEvents MahnstufeZurücksetzen3ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents C1Mahnungen4 As C1.Win.C1TrueDBGrid.C1TrueDBGrid
    Friend WithEvents ContextMenuMahnungen4 As ContextMenuStrip
    Friend WithEvents MahnstufeZurücksetzen4ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents DesignToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents DesignToolStrip2MenuItem As ToolStripMenuItem
    Friend WithEvents DesignToolStrip3MenuItem As ToolStripMenuItem
End Class
