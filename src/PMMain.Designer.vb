<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PMMain
    Inherits TORTERIO.PlugInLib.AbstractPlugInUC

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
    Me.components = New System.ComponentModel.Container()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PMMain))
    Me.panTop = New System.Windows.Forms.Panel()
    Me.cmdDummy = New System.Windows.Forms.Button()
    Me.cmdPoolUC = New System.Windows.Forms.Button()
    Me.panMain = New System.Windows.Forms.Panel()
    Me.panProjekt = New System.Windows.Forms.Panel()
    Me.splMain = New System.Windows.Forms.SplitContainer()
    Me.SplitContainerTrees = New System.Windows.Forms.SplitContainer()
    Me.trv1 = New System.Windows.Forms.TreeView()
    Me.imgDataTree = New System.Windows.Forms.ImageList(Me.components)
    Me.TreeNichtzugewieseneProjekte = New System.Windows.Forms.TreeView()
    Me.panHTrim_Filter = New System.Windows.Forms.Panel()
    Me.cmnuSelect = New System.Windows.Forms.ContextMenuStrip(Me.components)
    Me.mnuSelectAll = New System.Windows.Forms.ToolStripMenuItem()
    Me.mnuDeselectAll = New System.Windows.Forms.ToolStripMenuItem()
    Me.cmnuBrs = New System.Windows.Forms.ContextMenuStrip(Me.components)
    Me.add_brandschutz = New System.Windows.Forms.ToolStripMenuItem()
    Me.cmdImport = New System.Windows.Forms.Button()
    Me.cmbKategorie = New System.Windows.Forms.ComboBox()
    Me.Label1 = New System.Windows.Forms.Label()
    Me.cmbUnterKat = New System.Windows.Forms.ComboBox()
    Me.cmdOffeneProjekte = New System.Windows.Forms.Button()
    Me.cmdProjektStammdaten = New System.Windows.Forms.Button()
    Me.bMilestones = New System.Windows.Forms.Button()
    Me.panTop.SuspendLayout()
    Me.panMain.SuspendLayout()
    Me.panProjekt.SuspendLayout()
    CType(Me.splMain, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.splMain.Panel1.SuspendLayout()
    Me.splMain.SuspendLayout()
    CType(Me.SplitContainerTrees, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SplitContainerTrees.Panel1.SuspendLayout()
    Me.SplitContainerTrees.Panel2.SuspendLayout()
    Me.SplitContainerTrees.SuspendLayout()
    Me.cmnuSelect.SuspendLayout()
    Me.cmnuBrs.SuspendLayout()
    Me.SuspendLayout()
    '
    'panTop
    '
    Me.panTop.BackColor = System.Drawing.SystemColors.Window
    Me.panTop.Controls.Add(Me.cmdDummy)
    Me.panTop.Dock = System.Windows.Forms.DockStyle.Top
    Me.panTop.Location = New System.Drawing.Point(0, 0)
    Me.panTop.Name = "panTop"
    Me.panTop.Size = New System.Drawing.Size(1293, 100)
    Me.panTop.TabIndex = 0
    '
    'cmdDummy
    '
    Me.cmdDummy.Location = New System.Drawing.Point(2000, 2000)
    Me.cmdDummy.Name = "cmdDummy"
    Me.cmdDummy.Size = New System.Drawing.Size(61, 20)
    Me.cmdDummy.TabIndex = 51
    Me.cmdDummy.Text = "Button1"
    Me.cmdDummy.UseVisualStyleBackColor = True
    '
    'cmdPoolUC
    '
    Me.cmdPoolUC.Location = New System.Drawing.Point(6, 106)
    Me.cmdPoolUC.Name = "cmdPoolUC"
    Me.cmdPoolUC.Size = New System.Drawing.Size(138, 23)
    Me.cmdPoolUC.TabIndex = 50
    Me.cmdPoolUC.Text = "Projekt-Gebäudepool "
    Me.cmdPoolUC.UseVisualStyleBackColor = True
    '
    'panMain
    '
    Me.panMain.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.panMain.Controls.Add(Me.panProjekt)
    Me.panMain.Location = New System.Drawing.Point(3, 135)
    Me.panMain.Name = "panMain"
    Me.panMain.Size = New System.Drawing.Size(1287, 301)
    Me.panMain.TabIndex = 7
    '
    'panProjekt
    '
    Me.panProjekt.Controls.Add(Me.splMain)
    Me.panProjekt.Controls.Add(Me.panHTrim_Filter)
    Me.panProjekt.Dock = System.Windows.Forms.DockStyle.Fill
    Me.panProjekt.Location = New System.Drawing.Point(0, 0)
    Me.panProjekt.Name = "panProjekt"
    Me.panProjekt.Size = New System.Drawing.Size(1287, 301)
    Me.panProjekt.TabIndex = 49
    '
    'splMain
    '
    Me.splMain.Dock = System.Windows.Forms.DockStyle.Fill
    Me.splMain.Location = New System.Drawing.Point(0, 0)
    Me.splMain.Name = "splMain"
    '
    'splMain.Panel1
    '
    Me.splMain.Panel1.Controls.Add(Me.SplitContainerTrees)
    Me.splMain.Size = New System.Drawing.Size(1287, 301)
    Me.splMain.SplitterDistance = 331
    Me.splMain.TabIndex = 49
    '
    'SplitContainerTrees
    '
    Me.SplitContainerTrees.Dock = System.Windows.Forms.DockStyle.Fill
    Me.SplitContainerTrees.Location = New System.Drawing.Point(0, 0)
    Me.SplitContainerTrees.Name = "SplitContainerTrees"
    Me.SplitContainerTrees.Orientation = System.Windows.Forms.Orientation.Horizontal
    '
    'SplitContainerTrees.Panel1
    '
    Me.SplitContainerTrees.Panel1.Controls.Add(Me.trv1)
    '
    'SplitContainerTrees.Panel2
    '
    Me.SplitContainerTrees.Panel2.Controls.Add(Me.TreeNichtzugewieseneProjekte)
    Me.SplitContainerTrees.Size = New System.Drawing.Size(331, 301)
    Me.SplitContainerTrees.SplitterDistance = 239
    Me.SplitContainerTrees.TabIndex = 1
    '
    'trv1
    '
    Me.trv1.AllowDrop = True
    Me.trv1.Dock = System.Windows.Forms.DockStyle.Fill
    Me.trv1.HideSelection = False
    Me.trv1.ImageIndex = 0
    Me.trv1.ImageList = Me.imgDataTree
    Me.trv1.Location = New System.Drawing.Point(0, 0)
    Me.trv1.Name = "trv1"
    Me.trv1.SelectedImageIndex = 0
    Me.trv1.Size = New System.Drawing.Size(331, 239)
    Me.trv1.TabIndex = 0
    '
    'imgDataTree
    '
    Me.imgDataTree.ImageStream = CType(resources.GetObject("imgDataTree.ImageStream"), System.Windows.Forms.ImageListStreamer)
    Me.imgDataTree.TransparentColor = System.Drawing.Color.White
    Me.imgDataTree.Images.SetKeyName(0, "ansicht")
    Me.imgDataTree.Images.SetKeyName(1, "aussenpl")
    Me.imgDataTree.Images.SetKeyName(2, "gesch")
    Me.imgDataTree.Images.SetKeyName(3, "objekt")
    Me.imgDataTree.Images.SetKeyName(4, "schnitt")
    Me.imgDataTree.Images.SetKeyName(5, "hollaus")
    Me.imgDataTree.Images.SetKeyName(6, "boxout")
    Me.imgDataTree.Images.SetKeyName(7, "box")
    Me.imgDataTree.Images.SetKeyName(8, "dwf_NotFound")
    Me.imgDataTree.Images.SetKeyName(9, "dir")
    Me.imgDataTree.Images.SetKeyName(10, "filedefault")
    Me.imgDataTree.Images.SetKeyName(11, "dwf")
    Me.imgDataTree.Images.SetKeyName(12, "mdb")
    Me.imgDataTree.Images.SetKeyName(13, "zip")
    Me.imgDataTree.Images.SetKeyName(14, "pic")
    Me.imgDataTree.Images.SetKeyName(15, "doc")
    Me.imgDataTree.Images.SetKeyName(16, "dwg")
    Me.imgDataTree.Images.SetKeyName(17, "pdf")
    Me.imgDataTree.Images.SetKeyName(18, "txt")
    Me.imgDataTree.Images.SetKeyName(19, "xls")
    Me.imgDataTree.Images.SetKeyName(20, "GBMP")
    Me.imgDataTree.Images.SetKeyName(21, "lieg")
    Me.imgDataTree.Images.SetKeyName(22, "land")
    Me.imgDataTree.Images.SetKeyName(23, "lieg_ix")
    Me.imgDataTree.Images.SetKeyName(24, "abort")
    Me.imgDataTree.Images.SetKeyName(25, "Refresh.bmp")
    Me.imgDataTree.Images.SetKeyName(26, "16_1.gif")
    Me.imgDataTree.Images.SetKeyName(27, "16_2.gif")
    Me.imgDataTree.Images.SetKeyName(28, "16_3.gif")
    Me.imgDataTree.Images.SetKeyName(29, "16_10.gif")
    Me.imgDataTree.Images.SetKeyName(30, "16_20.gif")
    Me.imgDataTree.Images.SetKeyName(31, "16_30.gif")
    '
    'TreeNichtzugewieseneProjekte
    '
    Me.TreeNichtzugewieseneProjekte.AllowDrop = True
    Me.TreeNichtzugewieseneProjekte.Dock = System.Windows.Forms.DockStyle.Fill
    Me.TreeNichtzugewieseneProjekte.Location = New System.Drawing.Point(0, 0)
    Me.TreeNichtzugewieseneProjekte.Name = "TreeNichtzugewieseneProjekte"
    Me.TreeNichtzugewieseneProjekte.ShowLines = False
    Me.TreeNichtzugewieseneProjekte.ShowPlusMinus = False
    Me.TreeNichtzugewieseneProjekte.ShowRootLines = False
    Me.TreeNichtzugewieseneProjekte.Size = New System.Drawing.Size(331, 58)
    Me.TreeNichtzugewieseneProjekte.TabIndex = 0
    '
    'panHTrim_Filter
    '
    Me.panHTrim_Filter.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.panHTrim_Filter.BackColor = System.Drawing.Color.Tomato
    Me.panHTrim_Filter.Location = New System.Drawing.Point(3, 3)
    Me.panHTrim_Filter.Name = "panHTrim_Filter"
    Me.panHTrim_Filter.Size = New System.Drawing.Size(1281, 3)
    Me.panHTrim_Filter.TabIndex = 48
    '
    'cmnuSelect
    '
    Me.cmnuSelect.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuSelectAll, Me.mnuDeselectAll})
    Me.cmnuSelect.Name = "cmnuAreaSel"
    Me.cmnuSelect.Size = New System.Drawing.Size(163, 48)
    '
    'mnuSelectAll
    '
    Me.mnuSelectAll.Name = "mnuSelectAll"
    Me.mnuSelectAll.Size = New System.Drawing.Size(162, 22)
    Me.mnuSelectAll.Text = "Alle auswählen"
    '
    'mnuDeselectAll
    '
    Me.mnuDeselectAll.Name = "mnuDeselectAll"
    Me.mnuDeselectAll.Size = New System.Drawing.Size(162, 22)
    Me.mnuDeselectAll.Text = "Keine auswählen"
    '
    'cmnuBrs
    '
    Me.cmnuBrs.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.add_brandschutz})
    Me.cmnuBrs.Name = "ContextMenuStrip1"
    Me.cmnuBrs.Size = New System.Drawing.Size(137, 26)
    '
    'add_brandschutz
    '
    Me.add_brandschutz.Name = "add_brandschutz"
    Me.add_brandschutz.Size = New System.Drawing.Size(136, 22)
    Me.add_brandschutz.Text = "Hinzufügen"
    '
    'cmdImport
    '
    Me.cmdImport.Location = New System.Drawing.Point(150, 106)
    Me.cmdImport.Name = "cmdImport"
    Me.cmdImport.Size = New System.Drawing.Size(75, 23)
    Me.cmdImport.TabIndex = 51
    Me.cmdImport.Text = "Import"
    Me.cmdImport.UseVisualStyleBackColor = True
    '
    'cmbKategorie
    '
    Me.cmbKategorie.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.cmbKategorie.FormattingEnabled = True
    Me.cmbKategorie.Location = New System.Drawing.Point(314, 108)
    Me.cmbKategorie.Name = "cmbKategorie"
    Me.cmbKategorie.Size = New System.Drawing.Size(235, 21)
    Me.cmbKategorie.TabIndex = 52
    '
    'Label1
    '
    Me.Label1.AutoSize = True
    Me.Label1.Location = New System.Drawing.Point(231, 111)
    Me.Label1.Name = "Label1"
    Me.Label1.Size = New System.Drawing.Size(77, 13)
    Me.Label1.TabIndex = 53
    Me.Label1.Text = "Filter Kategorie"
    '
    'cmbUnterKat
    '
    Me.cmbUnterKat.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.cmbUnterKat.FormattingEnabled = True
    Me.cmbUnterKat.Location = New System.Drawing.Point(555, 108)
    Me.cmbUnterKat.Name = "cmbUnterKat"
    Me.cmbUnterKat.Size = New System.Drawing.Size(182, 21)
    Me.cmbUnterKat.TabIndex = 54
    '
    'cmdOffeneProjekte
    '
    Me.cmdOffeneProjekte.Location = New System.Drawing.Point(743, 106)
    Me.cmdOffeneProjekte.Name = "cmdOffeneProjekte"
    Me.cmdOffeneProjekte.Size = New System.Drawing.Size(124, 23)
    Me.cmdOffeneProjekte.TabIndex = 55
    Me.cmdOffeneProjekte.Text = "Offene Projekte"
    Me.cmdOffeneProjekte.UseVisualStyleBackColor = True
    '
    'cmdProjektStammdaten
    '
    Me.cmdProjektStammdaten.Location = New System.Drawing.Point(873, 106)
    Me.cmdProjektStammdaten.Name = "cmdProjektStammdaten"
    Me.cmdProjektStammdaten.Size = New System.Drawing.Size(113, 23)
    Me.cmdProjektStammdaten.TabIndex = 56
    Me.cmdProjektStammdaten.Text = "Projektstammdaten"
    Me.cmdProjektStammdaten.UseVisualStyleBackColor = True
    Me.cmdProjektStammdaten.Visible = False
    '
    'bMilestones
    '
    Me.bMilestones.Location = New System.Drawing.Point(992, 106)
    Me.bMilestones.Name = "bMilestones"
    Me.bMilestones.Size = New System.Drawing.Size(113, 23)
    Me.bMilestones.TabIndex = 57
    Me.bMilestones.Text = "Meilensteine"
    Me.bMilestones.UseVisualStyleBackColor = True
    '
    'PMMain
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.BackColor = System.Drawing.Color.White
    Me.Controls.Add(Me.bMilestones)
    Me.Controls.Add(Me.cmdProjektStammdaten)
    Me.Controls.Add(Me.cmdOffeneProjekte)
    Me.Controls.Add(Me.cmbUnterKat)
    Me.Controls.Add(Me.Label1)
    Me.Controls.Add(Me.cmdImport)
    Me.Controls.Add(Me.panTop)
    Me.Controls.Add(Me.cmbKategorie)
    Me.Controls.Add(Me.panMain)
    Me.Controls.Add(Me.cmdPoolUC)
    Me.Name = "PMMain"
    Me.Size = New System.Drawing.Size(1293, 439)
    Me.panTop.ResumeLayout(False)
    Me.panMain.ResumeLayout(False)
    Me.panProjekt.ResumeLayout(False)
    Me.splMain.Panel1.ResumeLayout(False)
    CType(Me.splMain, System.ComponentModel.ISupportInitialize).EndInit()
    Me.splMain.ResumeLayout(False)
    Me.SplitContainerTrees.Panel1.ResumeLayout(False)
    Me.SplitContainerTrees.Panel2.ResumeLayout(False)
    CType(Me.SplitContainerTrees, System.ComponentModel.ISupportInitialize).EndInit()
    Me.SplitContainerTrees.ResumeLayout(False)
    Me.cmnuSelect.ResumeLayout(False)
    Me.cmnuBrs.ResumeLayout(False)
    Me.ResumeLayout(False)
    Me.PerformLayout()

End Sub
    Friend WithEvents panTop As System.Windows.Forms.Panel
    Friend WithEvents panMain As System.Windows.Forms.Panel
    Friend WithEvents cmnuBrs As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents add_brandschutz As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents panHTrim_Filter As System.Windows.Forms.Panel
    Friend WithEvents cmnuSelect As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuSelectAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDeselectAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents panProjekt As System.Windows.Forms.Panel
    Friend WithEvents splMain As System.Windows.Forms.SplitContainer
    Friend WithEvents trv1 As System.Windows.Forms.TreeView
    Friend WithEvents imgDataTree As System.Windows.Forms.ImageList
    Friend WithEvents cmdPoolUC As System.Windows.Forms.Button
    Friend WithEvents cmdDummy As System.Windows.Forms.Button
    Friend WithEvents SplitContainerTrees As System.Windows.Forms.SplitContainer
    Friend WithEvents TreeNichtzugewieseneProjekte As System.Windows.Forms.TreeView
    Friend WithEvents cmdImport As System.Windows.Forms.Button
    Friend WithEvents cmbKategorie As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmbUnterKat As System.Windows.Forms.ComboBox
    Friend WithEvents cmdOffeneProjekte As System.Windows.Forms.Button
    Friend WithEvents cmdProjektStammdaten As System.Windows.Forms.Button
    Friend WithEvents bMilestones As System.Windows.Forms.Button

End Class
