<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucProjektstammdaten
    Inherits System.Windows.Forms.UserControl

    'UserControl überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucProjektstammdaten))
        Me.dgStammdaten = New System.Windows.Forms.DataGridView()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.cmdAbschliessen = New System.Windows.Forms.Button()
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.cmdAdd = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.tbSymbol = New System.Windows.Forms.TextBox()
        Me.cmbProjektnr = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.tbSchaetzkosten = New System.Windows.Forms.TextBox()
        Me.cmbLiegenschaft = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cmdIpaSelect = New System.Windows.Forms.Button()
        Me.tbProjektleiter = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.tbProjektbezeichnung = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.dtpDatVon = New System.Windows.Forms.DateTimePicker()
        Me.dtpDatBis = New System.Windows.Forms.DateTimePicker()
        Me.cmdProjekt = New System.Windows.Forms.Button()
        Me.cmdDelete = New System.Windows.Forms.Button()
        Me.cmdSchnelleUebersicht = New System.Windows.Forms.Button()
        Me.cmdReportAlles = New System.Windows.Forms.Button()
        Me.cmdReload = New System.Windows.Forms.Button()
        CType(Me.dgStammdaten, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'dgStammdaten
        '
        Me.dgStammdaten.AllowUserToAddRows = False
        Me.dgStammdaten.AllowUserToDeleteRows = False
        Me.dgStammdaten.AllowUserToResizeRows = False
        Me.dgStammdaten.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.dgStammdaten.BackgroundColor = System.Drawing.Color.White
        Me.dgStammdaten.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(185, Byte), Integer), CType(CType(151, Byte), Integer))
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(185, Byte), Integer), CType(CType(151, Byte), Integer))
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgStammdaten.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle5
        Me.dgStammdaten.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.Color.Khaki
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgStammdaten.DefaultCellStyle = DataGridViewCellStyle6
        Me.dgStammdaten.EnableHeadersVisualStyles = False
        Me.dgStammdaten.Location = New System.Drawing.Point(6, 225)
        Me.dgStammdaten.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.dgStammdaten.MultiSelect = False
        Me.dgStammdaten.Name = "dgStammdaten"
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle7.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgStammdaten.RowHeadersDefaultCellStyle = DataGridViewCellStyle7
        Me.dgStammdaten.RowHeadersWidth = 25
        Me.dgStammdaten.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.dgStammdaten.ShowEditingIcon = False
        Me.dgStammdaten.Size = New System.Drawing.Size(1138, 266)
        Me.dgStammdaten.TabIndex = 164
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel2.ColumnCount = 3
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 105.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.cmdAbschliessen, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.cmdSave, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.cmdClose, 2, 0)
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(855, 494)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(292, 29)
        Me.TableLayoutPanel2.TabIndex = 165
        '
        'cmdAbschliessen
        '
        Me.cmdAbschliessen.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdAbschliessen.Location = New System.Drawing.Point(20, 3)
        Me.cmdAbschliessen.Name = "cmdAbschliessen"
        Me.cmdAbschliessen.Size = New System.Drawing.Size(82, 23)
        Me.cmdAbschliessen.TabIndex = 0
        Me.cmdAbschliessen.Text = "Abschließen"
        Me.cmdAbschliessen.UseVisualStyleBackColor = True
        Me.cmdAbschliessen.Visible = False
        '
        'cmdSave
        '
        Me.cmdSave.Enabled = False
        Me.cmdSave.Image = CType(resources.GetObject("cmdSave.Image"), System.Drawing.Image)
        Me.cmdSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdSave.Location = New System.Drawing.Point(108, 3)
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
        Me.cmdClose.Location = New System.Drawing.Point(214, 3)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(75, 23)
        Me.cmdClose.TabIndex = 2
        Me.cmdClose.Text = "Abbrechen"
        Me.cmdClose.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel2.BackColor = System.Drawing.Color.Red
        Me.Panel2.Location = New System.Drawing.Point(6, 181)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1138, 3)
        Me.Panel2.TabIndex = 166
        '
        'cmdAdd
        '
        Me.cmdAdd.Location = New System.Drawing.Point(258, 199)
        Me.cmdAdd.Name = "cmdAdd"
        Me.cmdAdd.Size = New System.Drawing.Size(130, 23)
        Me.cmdAdd.TabIndex = 167
        Me.cmdAdd.Text = "Symbol hinzufügen"
        Me.cmdAdd.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 204)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(41, 13)
        Me.Label1.TabIndex = 168
        Me.Label1.Text = "Symbol"
        '
        'tbSymbol
        '
        Me.tbSymbol.Location = New System.Drawing.Point(50, 199)
        Me.tbSymbol.MaxLength = 250
        Me.tbSymbol.Name = "tbSymbol"
        Me.tbSymbol.Size = New System.Drawing.Size(202, 20)
        Me.tbSymbol.TabIndex = 169
        '
        'cmbProjektnr
        '
        Me.cmbProjektnr.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbProjektnr.FormattingEnabled = True
        Me.cmbProjektnr.Location = New System.Drawing.Point(110, 22)
        Me.cmbProjektnr.Name = "cmbProjektnr"
        Me.cmbProjektnr.Size = New System.Drawing.Size(148, 21)
        Me.cmbProjektnr.TabIndex = 170
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(3, 25)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(52, 13)
        Me.Label2.TabIndex = 171
        Me.Label2.Text = "Projektnr."
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(3, 158)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(72, 13)
        Me.Label3.TabIndex = 172
        Me.Label3.Text = "Schätzkosten"
        '
        'tbSchaetzkosten
        '
        Me.tbSchaetzkosten.Location = New System.Drawing.Point(110, 155)
        Me.tbSchaetzkosten.Name = "tbSchaetzkosten"
        Me.tbSchaetzkosten.Size = New System.Drawing.Size(100, 20)
        Me.tbSchaetzkosten.TabIndex = 173
        '
        'cmbLiegenschaft
        '
        Me.cmbLiegenschaft.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLiegenschaft.FormattingEnabled = True
        Me.cmbLiegenschaft.Location = New System.Drawing.Point(110, 102)
        Me.cmbLiegenschaft.Name = "cmbLiegenschaft"
        Me.cmbLiegenschaft.Size = New System.Drawing.Size(357, 21)
        Me.cmbLiegenschaft.TabIndex = 186
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(3, 105)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(68, 13)
        Me.Label6.TabIndex = 185
        Me.Label6.Text = "Liegenschaft"
        '
        'cmdIpaSelect
        '
        Me.cmdIpaSelect.AutoSize = True
        Me.cmdIpaSelect.BackgroundImage = CType(resources.GetObject("cmdIpaSelect.BackgroundImage"), System.Drawing.Image)
        Me.cmdIpaSelect.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.cmdIpaSelect.FlatAppearance.BorderSize = 0
        Me.cmdIpaSelect.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdIpaSelect.ImageKey = "(Keine)"
        Me.cmdIpaSelect.Location = New System.Drawing.Point(356, 77)
        Me.cmdIpaSelect.MinimumSize = New System.Drawing.Size(21, 17)
        Me.cmdIpaSelect.Name = "cmdIpaSelect"
        Me.cmdIpaSelect.Size = New System.Drawing.Size(21, 17)
        Me.cmdIpaSelect.TabIndex = 184
        Me.cmdIpaSelect.UseVisualStyleBackColor = True
        '
        'tbProjektleiter
        '
        Me.tbProjektleiter.BackColor = System.Drawing.SystemColors.Window
        Me.tbProjektleiter.Location = New System.Drawing.Point(110, 76)
        Me.tbProjektleiter.MaxLength = 150
        Me.tbProjektleiter.Name = "tbProjektleiter"
        Me.tbProjektleiter.ReadOnly = True
        Me.tbProjektleiter.Size = New System.Drawing.Size(240, 20)
        Me.tbProjektleiter.TabIndex = 180
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(3, 79)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(62, 13)
        Me.Label7.TabIndex = 179
        Me.Label7.Text = "Projektleiter"
        '
        'tbProjektbezeichnung
        '
        Me.tbProjektbezeichnung.Location = New System.Drawing.Point(110, 50)
        Me.tbProjektbezeichnung.MaxLength = 150
        Me.tbProjektbezeichnung.Name = "tbProjektbezeichnung"
        Me.tbProjektbezeichnung.Size = New System.Drawing.Size(357, 20)
        Me.tbProjektbezeichnung.TabIndex = 176
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(3, 53)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(101, 13)
        Me.Label8.TabIndex = 174
        Me.Label8.Text = "Projektbezeichnung"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(3, 133)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(58, 13)
        Me.Label9.TabIndex = 187
        Me.Label9.Text = "Baubeginn"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(217, 133)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(50, 13)
        Me.Label10.TabIndex = 188
        Me.Label10.Text = "Bauende"
        '
        'dtpDatVon
        '
        Me.dtpDatVon.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpDatVon.Location = New System.Drawing.Point(110, 129)
        Me.dtpDatVon.Name = "dtpDatVon"
        Me.dtpDatVon.Size = New System.Drawing.Size(99, 20)
        Me.dtpDatVon.TabIndex = 189
        '
        'dtpDatBis
        '
        Me.dtpDatBis.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpDatBis.Location = New System.Drawing.Point(287, 129)
        Me.dtpDatBis.Name = "dtpDatBis"
        Me.dtpDatBis.Size = New System.Drawing.Size(101, 20)
        Me.dtpDatBis.TabIndex = 190
        '
        'cmdProjekt
        '
        Me.cmdProjekt.Image = CType(resources.GetObject("cmdProjekt.Image"), System.Drawing.Image)
        Me.cmdProjekt.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdProjekt.Location = New System.Drawing.Point(264, 22)
        Me.cmdProjekt.Name = "cmdProjekt"
        Me.cmdProjekt.Size = New System.Drawing.Size(124, 23)
        Me.cmdProjekt.TabIndex = 191
        Me.cmdProjekt.Text = "Projekt hinzufügen"
        Me.cmdProjekt.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdProjekt.UseVisualStyleBackColor = True
        '
        'cmdDelete
        '
        Me.cmdDelete.Image = My.Resources.Resources.i_del
        Me.cmdDelete.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdDelete.Location = New System.Drawing.Point(394, 22)
        Me.cmdDelete.Name = "cmdDelete"
        Me.cmdDelete.Size = New System.Drawing.Size(151, 23)
        Me.cmdDelete.TabIndex = 192
        Me.cmdDelete.Text = "Aktuelles Projekt löschen"
        Me.cmdDelete.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdDelete.UseVisualStyleBackColor = True
        '
        'cmdSchnelleUebersicht
        '
        Me.cmdSchnelleUebersicht.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdSchnelleUebersicht.Location = New System.Drawing.Point(1037, 123)
        Me.cmdSchnelleUebersicht.Name = "cmdSchnelleUebersicht"
        Me.cmdSchnelleUebersicht.Size = New System.Drawing.Size(107, 23)
        Me.cmdSchnelleUebersicht.TabIndex = 193
        Me.cmdSchnelleUebersicht.Text = "Report Projekte"
        Me.cmdSchnelleUebersicht.UseVisualStyleBackColor = True
        '
        'cmdReportAlles
        '
        Me.cmdReportAlles.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdReportAlles.Location = New System.Drawing.Point(1037, 152)
        Me.cmdReportAlles.Name = "cmdReportAlles"
        Me.cmdReportAlles.Size = New System.Drawing.Size(107, 23)
        Me.cmdReportAlles.TabIndex = 194
        Me.cmdReportAlles.Text = "Übersicht (Excel)"
        Me.cmdReportAlles.UseVisualStyleBackColor = True
        '
        'cmdReload
        '
        Me.cmdReload.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdReload.Image = CType(resources.GetObject("cmdReload.Image"), System.Drawing.Image)
        Me.cmdReload.Location = New System.Drawing.Point(991, 152)
        Me.cmdReload.Name = "cmdReload"
        Me.cmdReload.Size = New System.Drawing.Size(40, 23)
        Me.cmdReload.TabIndex = 195
        Me.cmdReload.UseVisualStyleBackColor = True
        '
        'ucProjektstammdaten
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.Controls.Add(Me.cmdReload)
        Me.Controls.Add(Me.cmdSchnelleUebersicht)
        Me.Controls.Add(Me.cmdReportAlles)
        Me.Controls.Add(Me.cmdDelete)
        Me.Controls.Add(Me.cmdProjekt)
        Me.Controls.Add(Me.dtpDatBis)
        Me.Controls.Add(Me.dtpDatVon)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.cmbLiegenschaft)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.cmdIpaSelect)
        Me.Controls.Add(Me.tbProjektleiter)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.tbProjektbezeichnung)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.tbSchaetzkosten)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cmbProjektnr)
        Me.Controls.Add(Me.tbSymbol)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cmdAdd)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.TableLayoutPanel2)
        Me.Controls.Add(Me.dgStammdaten)
        Me.Name = "ucProjektstammdaten"
        Me.Size = New System.Drawing.Size(1150, 526)
        CType(Me.dgStammdaten, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents dgStammdaten As DataGridView
    Friend WithEvents TableLayoutPanel2 As TableLayoutPanel
    Friend WithEvents cmdAbschliessen As Button
    Friend WithEvents cmdSave As Button
    Friend WithEvents cmdClose As Button
    Friend WithEvents Panel2 As Panel
    Friend WithEvents cmdAdd As Button
    Friend WithEvents Label1 As Label
    Friend WithEvents tbSymbol As TextBox
    Friend WithEvents cmbProjektnr As ComboBox
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents tbSchaetzkosten As TextBox
    Friend WithEvents cmbLiegenschaft As ComboBox
    Friend WithEvents Label6 As Label
    Friend WithEvents cmdIpaSelect As Button
    Friend WithEvents tbProjektleiter As TextBox
    Friend WithEvents Label7 As Label
    Friend WithEvents tbProjektbezeichnung As TextBox
    Friend WithEvents Label8 As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents dtpDatVon As DateTimePicker
    Friend WithEvents dtpDatBis As DateTimePicker
    Friend WithEvents cmdProjekt As Button
    Friend WithEvents cmdDelete As Button
    Friend WithEvents cmdSchnelleUebersicht As Button
    Friend WithEvents cmdReportAlles As Button
    Friend WithEvents cmdReload As Button
End Class
