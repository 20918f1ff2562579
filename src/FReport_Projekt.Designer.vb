<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FReport_Projekt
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FReport_Projekt))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cms = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.SuchenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripTextBox1 = New System.Windows.Forms.ToolStripTextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Error1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.tbStartjahr = New System.Windows.Forms.NumericUpDown()
        Me.tbendjahr = New System.Windows.Forms.NumericUpDown()
        Me.tbBasisJahr = New System.Windows.Forms.NumericUpDown()
        Me.cmdBaukostenindex = New System.Windows.Forms.Button()
        Me.cmdBaukostenreporting = New System.Windows.Forms.Button()
        Me.cmdKostenbericht = New System.Windows.Forms.Button()
        Me.lbBasisMonat = New System.Windows.Forms.Label()
        Me.tbBasisMonat = New System.Windows.Forms.NumericUpDown()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.cbKategorie = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cbInhalte = New System.Windows.Forms.ComboBox()
        Me.cmdAdd = New System.Windows.Forms.Button()
        Me.dgKategorie = New System.Windows.Forms.DataGridView()
        Me.chkDauer = New System.Windows.Forms.CheckBox()
        Me.cmdOffenDaten = New System.Windows.Forms.Button()
        Me.cmdOffeneDatenBauleiter = New System.Windows.Forms.Button()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.chkJahre = New System.Windows.Forms.CheckBox()
        Me.cmdProjektcontrolling = New System.Windows.Forms.Button()
        Me.cmdKostenreport = New System.Windows.Forms.Button()
        Me.cms.SuspendLayout()
        CType(Me.Error1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbStartjahr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbendjahr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbBasisJahr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbBasisMonat, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgKategorie, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(23, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(220, 20)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Auswertung Projektsdaten"
        '
        'cms
        '
        Me.cms.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SuchenToolStripMenuItem, Me.ToolStripTextBox1})
        Me.cms.Name = "cms"
        Me.cms.Size = New System.Drawing.Size(161, 51)
        '
        'SuchenToolStripMenuItem
        '
        Me.SuchenToolStripMenuItem.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SuchenToolStripMenuItem.Name = "SuchenToolStripMenuItem"
        Me.SuchenToolStripMenuItem.Size = New System.Drawing.Size(160, 22)
        Me.SuchenToolStripMenuItem.Text = "Suchen"
        '
        'ToolStripTextBox1
        '
        Me.ToolStripTextBox1.Name = "ToolStripTextBox1"
        Me.ToolStripTextBox1.Size = New System.Drawing.Size(100, 23)
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(20, 48)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(52, 13)
        Me.Label4.TabIndex = 14
        Me.Label4.Text = "Start Jahr"
        '
        'Error1
        '
        Me.Error1.BlinkStyle = System.Windows.Forms.ErrorBlinkStyle.NeverBlink
        Me.Error1.ContainerControl = Me
        '
        'cmdClose
        '
        Me.cmdClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdClose.Location = New System.Drawing.Point(597, 473)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(75, 23)
        Me.cmdClose.TabIndex = 6
        Me.cmdClose.Text = "Schließen"
        Me.cmdClose.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BackColor = System.Drawing.Color.Tomato
        Me.Panel1.Location = New System.Drawing.Point(10, 460)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(665, 3)
        Me.Panel1.TabIndex = 21
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel2.BackColor = System.Drawing.Color.Tomato
        Me.Panel2.Location = New System.Drawing.Point(10, 31)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(659, 3)
        Me.Panel2.TabIndex = 21
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(23, 75)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(49, 13)
        Me.Label5.TabIndex = 26
        Me.Label5.Text = "End Jahr"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(23, 100)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(49, 13)
        Me.Label6.TabIndex = 36
        Me.Label6.Text = "Basisjahr"
        '
        'tbStartjahr
        '
        Me.tbStartjahr.Location = New System.Drawing.Point(78, 46)
        Me.tbStartjahr.Maximum = New Decimal(New Integer() {2030, 0, 0, 0})
        Me.tbStartjahr.Minimum = New Decimal(New Integer() {1945, 0, 0, 0})
        Me.tbStartjahr.Name = "tbStartjahr"
        Me.tbStartjahr.Size = New System.Drawing.Size(54, 20)
        Me.tbStartjahr.TabIndex = 51
        Me.tbStartjahr.Value = New Decimal(New Integer() {2005, 0, 0, 0})
        '
        'tbendjahr
        '
        Me.tbendjahr.Location = New System.Drawing.Point(78, 72)
        Me.tbendjahr.Maximum = New Decimal(New Integer() {2030, 0, 0, 0})
        Me.tbendjahr.Minimum = New Decimal(New Integer() {1945, 0, 0, 0})
        Me.tbendjahr.Name = "tbendjahr"
        Me.tbendjahr.Size = New System.Drawing.Size(54, 20)
        Me.tbendjahr.TabIndex = 52
        Me.tbendjahr.Value = New Decimal(New Integer() {2009, 0, 0, 0})
        '
        'tbBasisJahr
        '
        Me.tbBasisJahr.Location = New System.Drawing.Point(78, 98)
        Me.tbBasisJahr.Maximum = New Decimal(New Integer() {2030, 0, 0, 0})
        Me.tbBasisJahr.Minimum = New Decimal(New Integer() {1945, 0, 0, 0})
        Me.tbBasisJahr.Name = "tbBasisJahr"
        Me.tbBasisJahr.Size = New System.Drawing.Size(54, 20)
        Me.tbBasisJahr.TabIndex = 53
        Me.tbBasisJahr.Value = New Decimal(New Integer() {2009, 0, 0, 0})
        '
        'cmdBaukostenindex
        '
        Me.cmdBaukostenindex.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdBaukostenindex.Location = New System.Drawing.Point(22, 395)
        Me.cmdBaukostenindex.Name = "cmdBaukostenindex"
        Me.cmdBaukostenindex.Size = New System.Drawing.Size(105, 23)
        Me.cmdBaukostenindex.TabIndex = 54
        Me.cmdBaukostenindex.Text = "BaukostenIndex"
        Me.cmdBaukostenindex.UseVisualStyleBackColor = True
        '
        'cmdBaukostenreporting
        '
        Me.cmdBaukostenreporting.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdBaukostenreporting.Location = New System.Drawing.Point(266, 395)
        Me.cmdBaukostenreporting.Name = "cmdBaukostenreporting"
        Me.cmdBaukostenreporting.Size = New System.Drawing.Size(190, 23)
        Me.cmdBaukostenreporting.TabIndex = 55
        Me.cmdBaukostenreporting.Text = "Projektskostenvergleich korrigiert"
        Me.cmdBaukostenreporting.UseVisualStyleBackColor = True
        '
        'cmdKostenbericht
        '
        Me.cmdKostenbericht.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdKostenbericht.Location = New System.Drawing.Point(133, 395)
        Me.cmdKostenbericht.Name = "cmdKostenbericht"
        Me.cmdKostenbericht.Size = New System.Drawing.Size(127, 23)
        Me.cmdKostenbericht.TabIndex = 56
        Me.cmdKostenbericht.Text = "Projektskostenbericht"
        Me.cmdKostenbericht.UseVisualStyleBackColor = True
        '
        'lbBasisMonat
        '
        Me.lbBasisMonat.AutoSize = True
        Me.lbBasisMonat.Location = New System.Drawing.Point(159, 100)
        Me.lbBasisMonat.Name = "lbBasisMonat"
        Me.lbBasisMonat.Size = New System.Drawing.Size(65, 13)
        Me.lbBasisMonat.TabIndex = 57
        Me.lbBasisMonat.Text = "Basis Monat"
        '
        'tbBasisMonat
        '
        Me.tbBasisMonat.Location = New System.Drawing.Point(230, 98)
        Me.tbBasisMonat.Maximum = New Decimal(New Integer() {12, 0, 0, 0})
        Me.tbBasisMonat.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.tbBasisMonat.Name = "tbBasisMonat"
        Me.tbBasisMonat.Size = New System.Drawing.Size(41, 20)
        Me.tbBasisMonat.TabIndex = 58
        Me.tbBasisMonat.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Panel3
        '
        Me.Panel3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel3.BackColor = System.Drawing.Color.Tomato
        Me.Panel3.Location = New System.Drawing.Point(10, 124)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(659, 3)
        Me.Panel3.TabIndex = 22
        '
        'cbKategorie
        '
        Me.cbKategorie.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbKategorie.FormattingEnabled = True
        Me.cbKategorie.Location = New System.Drawing.Point(78, 143)
        Me.cbKategorie.Name = "cbKategorie"
        Me.cbKategorie.Size = New System.Drawing.Size(217, 21)
        Me.cbKategorie.TabIndex = 59
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(20, 146)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(52, 13)
        Me.Label2.TabIndex = 60
        Me.Label2.Text = "Kategorie"
        '
        'cbInhalte
        '
        Me.cbInhalte.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbInhalte.FormattingEnabled = True
        Me.cbInhalte.Location = New System.Drawing.Point(301, 143)
        Me.cbInhalte.Name = "cbInhalte"
        Me.cbInhalte.Size = New System.Drawing.Size(232, 21)
        Me.cbInhalte.TabIndex = 61
        '
        'cmdAdd
        '
        Me.cmdAdd.Location = New System.Drawing.Point(549, 141)
        Me.cmdAdd.Name = "cmdAdd"
        Me.cmdAdd.Size = New System.Drawing.Size(120, 23)
        Me.cmdAdd.TabIndex = 62
        Me.cmdAdd.Text = "Kategorie hinzufügen"
        Me.cmdAdd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdAdd.UseVisualStyleBackColor = True
        '
        'dgKategorie
        '
        Me.dgKategorie.AllowUserToAddRows = False
        Me.dgKategorie.AllowUserToDeleteRows = False
        Me.dgKategorie.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.Cornsilk
        Me.dgKategorie.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgKategorie.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgKategorie.BackgroundColor = System.Drawing.Color.White
        Me.dgKategorie.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(185, Byte), Integer), CType(CType(151, Byte), Integer))
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(185, Byte), Integer), CType(CType(151, Byte), Integer))
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgKategorie.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.dgKategorie.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.Khaki
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgKategorie.DefaultCellStyle = DataGridViewCellStyle3
        Me.dgKategorie.EnableHeadersVisualStyles = False
        Me.dgKategorie.Location = New System.Drawing.Point(10, 178)
        Me.dgKategorie.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.dgKategorie.MultiSelect = False
        Me.dgKategorie.Name = "dgKategorie"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgKategorie.RowHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.dgKategorie.RowHeadersWidth = 25
        Me.dgKategorie.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.dgKategorie.ShowEditingIcon = False
        Me.dgKategorie.Size = New System.Drawing.Size(656, 214)
        Me.dgKategorie.TabIndex = 63
        '
        'chkDauer
        '
        Me.chkDauer.AutoSize = True
        Me.chkDauer.Checked = True
        Me.chkDauer.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDauer.Location = New System.Drawing.Point(162, 49)
        Me.chkDauer.Name = "chkDauer"
        Me.chkDauer.Size = New System.Drawing.Size(281, 17)
        Me.chkDauer.TabIndex = 64
        Me.chkDauer.Text = "Bericht über die gesamte Dauer (Projektkostenbericht)"
        Me.chkDauer.UseVisualStyleBackColor = True
        '
        'cmdOffenDaten
        '
        Me.cmdOffenDaten.Location = New System.Drawing.Point(23, 424)
        Me.cmdOffenDaten.Name = "cmdOffenDaten"
        Me.cmdOffenDaten.Size = New System.Drawing.Size(237, 23)
        Me.cmdOffenDaten.TabIndex = 65
        Me.cmdOffenDaten.Text = "Offene Projektsdaten (FMS-Bearbeiter)"
        Me.cmdOffenDaten.UseVisualStyleBackColor = True
        '
        'cmdOffeneDatenBauleiter
        '
        Me.cmdOffeneDatenBauleiter.Location = New System.Drawing.Point(266, 424)
        Me.cmdOffeneDatenBauleiter.Name = "cmdOffeneDatenBauleiter"
        Me.cmdOffeneDatenBauleiter.Size = New System.Drawing.Size(190, 23)
        Me.cmdOffeneDatenBauleiter.TabIndex = 66
        Me.cmdOffeneDatenBauleiter.Text = "Offene Projektsdaten (Bauleiter)"
        Me.cmdOffeneDatenBauleiter.UseVisualStyleBackColor = True
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.DataPropertyName = "ebbname"
        Me.DataGridViewTextBoxColumn1.HeaderText = "Energiebuchhaltungsbereich"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.Width = 280
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn2.DataPropertyName = "ebb_id"
        Me.DataGridViewTextBoxColumn2.HeaderText = ""
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.Visible = False
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn3.HeaderText = ""
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        '
        'chkJahre
        '
        Me.chkJahre.AutoSize = True
        Me.chkJahre.Location = New System.Drawing.Point(162, 72)
        Me.chkJahre.Name = "chkJahre"
        Me.chkJahre.Size = New System.Drawing.Size(359, 17)
        Me.chkJahre.TabIndex = 67
        Me.chkJahre.Text = "Startjahr u. Endjahr berücksichtigen (Projektskostenvergleich korrigiert)"
        Me.chkJahre.UseVisualStyleBackColor = True
        '
        'cmdProjektcontrolling
        '
        Me.cmdProjektcontrolling.Enabled = False
        Me.cmdProjektcontrolling.Location = New System.Drawing.Point(462, 424)
        Me.cmdProjektcontrolling.Name = "cmdProjektcontrolling"
        Me.cmdProjektcontrolling.Size = New System.Drawing.Size(125, 23)
        Me.cmdProjektcontrolling.TabIndex = 68
        Me.cmdProjektcontrolling.Text = "Projektscontrolling"
        Me.cmdProjektcontrolling.UseVisualStyleBackColor = True
        '
        'cmdKostenreport
        '
        Me.cmdKostenreport.Location = New System.Drawing.Point(462, 395)
        Me.cmdKostenreport.Name = "cmdKostenreport"
        Me.cmdKostenreport.Size = New System.Drawing.Size(125, 23)
        Me.cmdKostenreport.TabIndex = 69
        Me.cmdKostenreport.Text = "Projektkostenreport"
        Me.cmdKostenreport.UseVisualStyleBackColor = True
        '
        'FReport_Projekt
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.ClientSize = New System.Drawing.Size(681, 505)
        Me.Controls.Add(Me.cmdKostenreport)
        Me.Controls.Add(Me.cmdProjektcontrolling)
        Me.Controls.Add(Me.chkJahre)
        Me.Controls.Add(Me.cmdOffeneDatenBauleiter)
        Me.Controls.Add(Me.cmdOffenDaten)
        Me.Controls.Add(Me.chkDauer)
        Me.Controls.Add(Me.dgKategorie)
        Me.Controls.Add(Me.cmdAdd)
        Me.Controls.Add(Me.cbInhalte)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cbKategorie)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.tbBasisMonat)
        Me.Controls.Add(Me.lbBasisMonat)
        Me.Controls.Add(Me.cmdBaukostenindex)
        Me.Controls.Add(Me.tbendjahr)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.tbBasisJahr)
        Me.Controls.Add(Me.tbStartjahr)
        Me.Controls.Add(Me.cmdKostenbericht)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cmdBaukostenreporting)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Label4)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FReport_Projekt"
        Me.Text = "Report"
        Me.cms.ResumeLayout(False)
        Me.cms.PerformLayout()
        CType(Me.Error1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbStartjahr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbendjahr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbBasisJahr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbBasisMonat, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgKategorie, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cms As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents SuchenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripTextBox1 As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents DataGridViewTextBoxColumn3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Error1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents tbStartjahr As System.Windows.Forms.NumericUpDown
    Friend WithEvents tbBasisJahr As System.Windows.Forms.NumericUpDown
    Friend WithEvents tbendjahr As System.Windows.Forms.NumericUpDown
    Friend WithEvents cmdKostenbericht As System.Windows.Forms.Button
    Friend WithEvents cmdBaukostenreporting As System.Windows.Forms.Button
    Friend WithEvents cmdBaukostenindex As System.Windows.Forms.Button
    Friend WithEvents lbBasisMonat As System.Windows.Forms.Label
    Friend WithEvents cbKategorie As System.Windows.Forms.ComboBox
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents tbBasisMonat As System.Windows.Forms.NumericUpDown
    Friend WithEvents cbInhalte As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmdAdd As System.Windows.Forms.Button
    Friend WithEvents dgKategorie As System.Windows.Forms.DataGridView
    Friend WithEvents chkDauer As System.Windows.Forms.CheckBox
    Friend WithEvents cmdOffenDaten As System.Windows.Forms.Button
    Friend WithEvents cmdOffeneDatenBauleiter As System.Windows.Forms.Button
    Friend WithEvents chkJahre As System.Windows.Forms.CheckBox
    Friend WithEvents cmdProjektcontrolling As System.Windows.Forms.Button
    Friend WithEvents cmdKostenreport As System.Windows.Forms.Button
End Class
