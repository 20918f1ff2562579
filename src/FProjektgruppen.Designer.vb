<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FProjektgruppen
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FProjektgruppen))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.trv1 = New System.Windows.Forms.TreeView()
        Me.imgDataTree = New System.Windows.Forms.ImageList(Me.components)
        Me.trvZuw = New System.Windows.Forms.TreeView()
        Me.cms = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmsDelZuweisung = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmbProjektgruppen = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmdVerwalten = New System.Windows.Forms.Button()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.cmdVerwerfen = New System.Windows.Forms.Button()
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.cms.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 3
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 120.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 212.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 464.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.SplitContainer1, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.cmbProjektgruppen, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Label1, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.cmdVerwalten, 2, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel2, 1, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel1, 0, 2)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 5
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 5.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 10.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 35.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(796, 550)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'SplitContainer1
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.SplitContainer1, 3)
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(3, 48)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.trv1)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.trvZuw)
        Me.SplitContainer1.Size = New System.Drawing.Size(790, 464)
        Me.SplitContainer1.SplitterDistance = 349
        Me.SplitContainer1.TabIndex = 0
        '
        'trv1
        '
        Me.trv1.AllowDrop = True
        Me.trv1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.trv1.ImageIndex = 0
        Me.trv1.ImageList = Me.imgDataTree
        Me.trv1.Location = New System.Drawing.Point(0, 0)
        Me.trv1.Name = "trv1"
        Me.trv1.SelectedImageIndex = 0
        Me.trv1.Size = New System.Drawing.Size(349, 464)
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
        Me.imgDataTree.Images.SetKeyName(32, "Gruppierung.jpg")
        '
        'trvZuw
        '
        Me.trvZuw.AllowDrop = True
        Me.trvZuw.ContextMenuStrip = Me.cms
        Me.trvZuw.Dock = System.Windows.Forms.DockStyle.Fill
        Me.trvZuw.ImageIndex = 0
        Me.trvZuw.ImageList = Me.imgDataTree
        Me.trvZuw.Location = New System.Drawing.Point(0, 0)
        Me.trvZuw.Name = "trvZuw"
        Me.trvZuw.SelectedImageIndex = 0
        Me.trvZuw.Size = New System.Drawing.Size(437, 464)
        Me.trvZuw.TabIndex = 0
        '
        'cms
        '
        Me.cms.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmsDelZuweisung})
        Me.cms.Name = "cms"
        Me.cms.Size = New System.Drawing.Size(119, 26)
        '
        'cmsDelZuweisung
        '
        Me.cmsDelZuweisung.Image = My.Resources.Resources.delete
        Me.cmsDelZuweisung.Name = "cmsDelZuweisung"
        Me.cmsDelZuweisung.Size = New System.Drawing.Size(118, 22)
        Me.cmsDelZuweisung.Text = "Löschen"
        '
        'cmbProjektgruppen
        '
        Me.cmbProjektgruppen.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbProjektgruppen.FormattingEnabled = True
        Me.cmbProjektgruppen.Location = New System.Drawing.Point(123, 8)
        Me.cmbProjektgruppen.Name = "cmbProjektgruppen"
        Me.cmbProjektgruppen.Size = New System.Drawing.Size(206, 21)
        Me.cmbProjektgruppen.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 10)
        Me.Label1.Margin = New System.Windows.Forms.Padding(3, 5, 3, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(79, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Projektgruppen"
        '
        'cmdVerwalten
        '
        Me.cmdVerwalten.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdVerwalten.Location = New System.Drawing.Point(335, 8)
        Me.cmdVerwalten.Name = "cmdVerwalten"
        Me.cmdVerwalten.Size = New System.Drawing.Size(153, 23)
        Me.cmdVerwalten.TabIndex = 3
        Me.cmdVerwalten.Text = "Projektgruppen verwalten"
        Me.cmdVerwalten.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel2.ColumnCount = 3
        Me.TableLayoutPanel1.SetColumnSpan(Me.TableLayoutPanel2, 2)
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 248.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 52.57143!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 47.42857!))
        Me.TableLayoutPanel2.Controls.Add(Me.cmdVerwerfen, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.cmdSave, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.cmdClose, 2, 0)
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(370, 518)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(423, 29)
        Me.TableLayoutPanel2.TabIndex = 161
        '
        'cmdVerwerfen
        '
        Me.cmdVerwerfen.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdVerwerfen.Location = New System.Drawing.Point(112, 3)
        Me.cmdVerwerfen.Name = "cmdVerwerfen"
        Me.cmdVerwerfen.Size = New System.Drawing.Size(133, 23)
        Me.cmdVerwerfen.TabIndex = 0
        Me.cmdVerwerfen.Text = "Änderungen verwerfen"
        Me.cmdVerwerfen.UseVisualStyleBackColor = True
        '
        'cmdSave
        '
        Me.cmdSave.Enabled = False
        Me.cmdSave.Image = CType(resources.GetObject("cmdSave.Image"), System.Drawing.Image)
        Me.cmdSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdSave.Location = New System.Drawing.Point(251, 3)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(81, 23)
        Me.cmdSave.TabIndex = 1
        Me.cmdSave.Text = "Speichern"
        Me.cmdSave.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdSave.UseVisualStyleBackColor = True
        '
        'cmdClose
        '
        Me.cmdClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdClose.Location = New System.Drawing.Point(345, 3)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(75, 23)
        Me.cmdClose.TabIndex = 2
        Me.cmdClose.Text = "Abbrechen"
        Me.cmdClose.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BackColor = System.Drawing.Color.Red
        Me.TableLayoutPanel1.SetColumnSpan(Me.Panel1, 3)
        Me.Panel1.Location = New System.Drawing.Point(3, 38)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(790, 3)
        Me.Panel1.TabIndex = 162
        '
        'FProjektgruppen
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.ClientSize = New System.Drawing.Size(796, 550)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FProjektgruppen"
        Me.Text = "Projektgruppen"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.cms.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents cmbProjektgruppen As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmdVerwalten As System.Windows.Forms.Button
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents cmdVerwerfen As System.Windows.Forms.Button
    Friend WithEvents cmdSave As System.Windows.Forms.Button
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents trv1 As System.Windows.Forms.TreeView
    Friend WithEvents imgDataTree As System.Windows.Forms.ImageList
    Friend WithEvents trvZuw As System.Windows.Forms.TreeView
    Friend WithEvents cms As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cmsDelZuweisung As System.Windows.Forms.ToolStripMenuItem
End Class
