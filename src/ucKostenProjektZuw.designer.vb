<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucKostenProjektZuw
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucKostenProjektZuw))
        Me.dgVorlagen = New System.Windows.Forms.DataGridView()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.tbProjektnummer = New System.Windows.Forms.TextBox()
        Me.cmdAdd = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.tbVerantwortlicher = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.tbGruppierung = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.tbProjektbezeichnung = New System.Windows.Forms.TextBox()
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.Label5 = New System.Windows.Forms.Label()
        Me.tbJahr = New System.Windows.Forms.NumericUpDown()
        Me.cmdIpaSelect = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cmbLiegenschaft = New System.Windows.Forms.ComboBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        CType(Me.dgVorlagen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbJahr, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgVorlagen
        '
        Me.dgVorlagen.AllowUserToAddRows = False
        Me.dgVorlagen.AllowUserToDeleteRows = False
        Me.dgVorlagen.AllowUserToResizeRows = False
        Me.dgVorlagen.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.dgVorlagen.BackgroundColor = System.Drawing.Color.White
        Me.dgVorlagen.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(185, Byte), Integer), CType(CType(151, Byte), Integer))
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(185, Byte), Integer), CType(CType(151, Byte), Integer))
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgVorlagen.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgVorlagen.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.Khaki
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgVorlagen.DefaultCellStyle = DataGridViewCellStyle2
        Me.dgVorlagen.EnableHeadersVisualStyles = False
        Me.dgVorlagen.Location = New System.Drawing.Point(6, 145)
        Me.dgVorlagen.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.dgVorlagen.MultiSelect = False
        Me.dgVorlagen.Name = "dgVorlagen"
        Me.dgVorlagen.RowHeadersWidth = 25
        Me.dgVorlagen.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.dgVorlagen.ShowEditingIcon = False
        Me.dgVorlagen.Size = New System.Drawing.Size(619, 311)
        Me.dgVorlagen.TabIndex = 9
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(8, 6)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(77, 13)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "Projektnummer"
        '
        'tbProjektnummer
        '
        Me.tbProjektnummer.Location = New System.Drawing.Point(115, 3)
        Me.tbProjektnummer.MaxLength = 7
        Me.tbProjektnummer.Name = "tbProjektnummer"
        Me.tbProjektnummer.Size = New System.Drawing.Size(93, 20)
        Me.tbProjektnummer.TabIndex = 11
        '
        'cmdAdd
        '
        Me.cmdAdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdAdd.Location = New System.Drawing.Point(500, 106)
        Me.cmdAdd.Name = "cmdAdd"
        Me.cmdAdd.Size = New System.Drawing.Size(125, 23)
        Me.cmdAdd.TabIndex = 12
        Me.cmdAdd.Text = "Projekt anlegen"
        Me.cmdAdd.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(8, 55)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(83, 13)
        Me.Label2.TabIndex = 13
        Me.Label2.Text = "Verantwortlicher"
        '
        'tbVerantwortlicher
        '
        Me.tbVerantwortlicher.BackColor = System.Drawing.SystemColors.Window
        Me.tbVerantwortlicher.Location = New System.Drawing.Point(115, 52)
        Me.tbVerantwortlicher.MaxLength = 150
        Me.tbVerantwortlicher.Name = "tbVerantwortlicher"
        Me.tbVerantwortlicher.ReadOnly = True
        Me.tbVerantwortlicher.Size = New System.Drawing.Size(240, 20)
        Me.tbVerantwortlicher.TabIndex = 14
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(8, 81)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(65, 13)
        Me.Label3.TabIndex = 13
        Me.Label3.Text = "Gruppierung"
        '
        'tbGruppierung
        '
        Me.tbGruppierung.Location = New System.Drawing.Point(115, 78)
        Me.tbGruppierung.MaxLength = 150
        Me.tbGruppierung.Name = "tbGruppierung"
        Me.tbGruppierung.Size = New System.Drawing.Size(240, 20)
        Me.tbGruppierung.TabIndex = 14
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(8, 29)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(101, 13)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "Projektbezeichnung"
        '
        'tbProjektbezeichnung
        '
        Me.tbProjektbezeichnung.Location = New System.Drawing.Point(115, 26)
        Me.tbProjektbezeichnung.MaxLength = 150
        Me.tbProjektbezeichnung.Name = "tbProjektbezeichnung"
        Me.tbProjektbezeichnung.Size = New System.Drawing.Size(357, 20)
        Me.tbProjektbezeichnung.TabIndex = 11
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.BlinkStyle = System.Windows.Forms.ErrorBlinkStyle.NeverBlink
        Me.ErrorProvider1.ContainerControl = Me
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(374, 81)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(27, 13)
        Me.Label5.TabIndex = 15
        Me.Label5.Text = "Jahr"
        '
        'tbJahr
        '
        Me.tbJahr.Location = New System.Drawing.Point(420, 79)
        Me.tbJahr.Maximum = New Decimal(New Integer() {2025, 0, 0, 0})
        Me.tbJahr.Minimum = New Decimal(New Integer() {1990, 0, 0, 0})
        Me.tbJahr.Name = "tbJahr"
        Me.tbJahr.Size = New System.Drawing.Size(52, 20)
        Me.tbJahr.TabIndex = 16
        Me.tbJahr.Value = New Decimal(New Integer() {1990, 0, 0, 0})
        '
        'cmdIpaSelect
        '
        Me.cmdIpaSelect.AutoSize = True
        Me.cmdIpaSelect.BackgroundImage = CType(resources.GetObject("cmdIpaSelect.BackgroundImage"), System.Drawing.Image)
        Me.cmdIpaSelect.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.cmdIpaSelect.FlatAppearance.BorderSize = 0
        Me.cmdIpaSelect.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdIpaSelect.ImageKey = "(Keine)"
        Me.cmdIpaSelect.Location = New System.Drawing.Point(361, 53)
        Me.cmdIpaSelect.MinimumSize = New System.Drawing.Size(21, 17)
        Me.cmdIpaSelect.Name = "cmdIpaSelect"
        Me.cmdIpaSelect.Size = New System.Drawing.Size(21, 17)
        Me.cmdIpaSelect.TabIndex = 153
        Me.cmdIpaSelect.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(11, 109)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(68, 13)
        Me.Label6.TabIndex = 154
        Me.Label6.Text = "Liegenschaft"
        '
        'cmbLiegenschaft
        '
        Me.cmbLiegenschaft.FormattingEnabled = True
        Me.cmbLiegenschaft.Location = New System.Drawing.Point(115, 105)
        Me.cmbLiegenschaft.Name = "cmbLiegenschaft"
        Me.cmbLiegenschaft.Size = New System.Drawing.Size(357, 21)
        Me.cmbLiegenschaft.TabIndex = 155
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel2.BackColor = System.Drawing.Color.Red
        Me.Panel2.Location = New System.Drawing.Point(8, 134)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(621, 3)
        Me.Panel2.TabIndex = 163
        '
        'ucKostenProjektZuw
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.cmbLiegenschaft)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.cmdIpaSelect)
        Me.Controls.Add(Me.tbJahr)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.tbGruppierung)
        Me.Controls.Add(Me.tbVerantwortlicher)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cmdAdd)
        Me.Controls.Add(Me.tbProjektbezeichnung)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.tbProjektnummer)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.dgVorlagen)
        Me.Name = "ucKostenProjektZuw"
        Me.Size = New System.Drawing.Size(632, 456)
        CType(Me.dgVorlagen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbJahr, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents dgVorlagen As System.Windows.Forms.DataGridView
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents tbProjektnummer As System.Windows.Forms.TextBox
    Friend WithEvents cmdAdd As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents tbVerantwortlicher As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents tbGruppierung As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents tbProjektbezeichnung As System.Windows.Forms.TextBox
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents tbJahr As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cmdIpaSelect As System.Windows.Forms.Button
    Friend WithEvents cmbLiegenschaft As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel

End Class
