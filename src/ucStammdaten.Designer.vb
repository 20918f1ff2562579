Partial Class ucStammdaten
    Inherits System.Windows.Forms.UserControl

    'NOTE: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucStammdaten))
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lbUeberschrift = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.lbTextbox3 = New System.Windows.Forms.Label()
        Me.dtpKosten = New System.Windows.Forms.DateTimePicker()
        Me.tbTextbox3 = New System.Windows.Forms.TextBox()
        Me.lbNumUpDownMonat = New System.Windows.Forms.Label()
        Me.tbMonat = New NumericUpDownText()
        Me.lbNumUpDownJahr = New System.Windows.Forms.Label()
        Me.tbJahr = New NumericUpDownText()
        Me.lbTextbox1 = New System.Windows.Forms.Label()
        Me.tbTextbox1 = New System.Windows.Forms.TextBox()
        Me.lbTextbox2 = New System.Windows.Forms.Label()
        Me.tbTextbox2 = New System.Windows.Forms.TextBox()
        Me.lbTextbox4 = New System.Windows.Forms.Label()
        Me.tbTextBox4 = New System.Windows.Forms.TextBox()
        Me.cbKostenLhUh = New System.Windows.Forms.ComboBox()
        Me.cmdAddReferatsleiter = New System.Windows.Forms.Button()
        Me.cmdDelReferatsleiter = New System.Windows.Forms.Button()
        Me.cmdAdd = New System.Windows.Forms.Button()
        Me.chkKosten = New System.Windows.Forms.CheckBox()
        Me.lbAusgabetext = New System.Windows.Forms.Label()
        Me.txtFilter = New System.Windows.Forms.TextBox()
        Me.lbFilter = New System.Windows.Forms.Label()
        Me.picFilter = New System.Windows.Forms.PictureBox()
        Me.dgStamm = New System.Windows.Forms.DataGridView()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.cmdAbschliessen = New System.Windows.Forms.Button()
        Me.lbuebernahme = New System.Windows.Forms.Label()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.lbTextAbstimmung = New System.Windows.Forms.Label()
        Me.cmdAbschliessenBestand = New System.Windows.Forms.Button()
        Me.lbTextAbstimmungBestand = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.cmdAufhebenBestand = New System.Windows.Forms.Button()
        Me.llDokumente = New System.Windows.Forms.LinkLabel()
        Me.cmdQuittierungAufheben = New System.Windows.Forms.Button()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.cmdSchnelleUebersicht = New System.Windows.Forms.Button()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        CType(Me.tbMonat, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbJahr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picFilter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgStamm, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.BackColor = System.Drawing.SystemColors.Window
        Me.TableLayoutPanel1.ColumnCount = 6
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 80.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 208.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 147.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 173.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.Panel1, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.lbUeberschrift, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel2, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.FlowLayoutPanel1, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.txtFilter, 4, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.lbFilter, 3, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.picFilter, 5, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.dgStamm, 0, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel2, 0, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel3, 2, 7)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 8
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 10.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 38.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 18.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 120.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 23.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 34.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(1593, 498)
        Me.TableLayoutPanel1.TabIndex = 1
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BackColor = System.Drawing.Color.Red
        Me.TableLayoutPanel1.SetColumnSpan(Me.Panel1, 6)
        Me.Panel1.Location = New System.Drawing.Point(3, 43)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1587, 3)
        Me.Panel1.TabIndex = 22
        '
        'lbUeberschrift
        '
        Me.lbUeberschrift.AutoSize = True
        Me.TableLayoutPanel1.SetColumnSpan(Me.lbUeberschrift, 3)
        Me.lbUeberschrift.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbUeberschrift.Location = New System.Drawing.Point(3, 8)
        Me.lbUeberschrift.Margin = New System.Windows.Forms.Padding(3, 8, 3, 0)
        Me.lbUeberschrift.Name = "lbUeberschrift"
        Me.lbUeberschrift.Size = New System.Drawing.Size(125, 22)
        Me.lbUeberschrift.TabIndex = 5
        Me.lbUeberschrift.Text = "lbueberschrift"
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel2.BackColor = System.Drawing.Color.Red
        Me.TableLayoutPanel1.SetColumnSpan(Me.Panel2, 6)
        Me.Panel2.Location = New System.Drawing.Point(3, 95)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1587, 3)
        Me.Panel2.TabIndex = 22
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.AutoScroll = True
        Me.FlowLayoutPanel1.AutoSize = True
        Me.TableLayoutPanel1.SetColumnSpan(Me.FlowLayoutPanel1, 6)
        Me.FlowLayoutPanel1.Controls.Add(Me.lbTextbox3)
        Me.FlowLayoutPanel1.Controls.Add(Me.dtpKosten)
        Me.FlowLayoutPanel1.Controls.Add(Me.tbTextbox3)
        Me.FlowLayoutPanel1.Controls.Add(Me.lbNumUpDownMonat)
        Me.FlowLayoutPanel1.Controls.Add(Me.tbMonat)
        Me.FlowLayoutPanel1.Controls.Add(Me.lbNumUpDownJahr)
        Me.FlowLayoutPanel1.Controls.Add(Me.tbJahr)
        Me.FlowLayoutPanel1.Controls.Add(Me.lbTextbox1)
        Me.FlowLayoutPanel1.Controls.Add(Me.tbTextbox1)
        Me.FlowLayoutPanel1.Controls.Add(Me.lbTextbox2)
        Me.FlowLayoutPanel1.Controls.Add(Me.tbTextbox2)
        Me.FlowLayoutPanel1.Controls.Add(Me.lbTextbox4)
        Me.FlowLayoutPanel1.Controls.Add(Me.tbTextBox4)
        Me.FlowLayoutPanel1.Controls.Add(Me.cbKostenLhUh)
        Me.FlowLayoutPanel1.Controls.Add(Me.cmdAddReferatsleiter)
        Me.FlowLayoutPanel1.Controls.Add(Me.cmdDelReferatsleiter)
        Me.FlowLayoutPanel1.Controls.Add(Me.cmdAdd)
        Me.FlowLayoutPanel1.Controls.Add(Me.chkKosten)
        Me.FlowLayoutPanel1.Controls.Add(Me.lbAusgabetext)
        Me.FlowLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(3, 53)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(1587, 32)
        Me.FlowLayoutPanel1.TabIndex = 28
        '
        'lbTextbox3
        '
        Me.lbTextbox3.AutoSize = True
        Me.lbTextbox3.Location = New System.Drawing.Point(3, 5)
        Me.lbTextbox3.Margin = New System.Windows.Forms.Padding(3, 5, 3, 0)
        Me.lbTextbox3.Name = "lbTextbox3"
        Me.lbTextbox3.Size = New System.Drawing.Size(55, 13)
        Me.lbTextbox3.TabIndex = 32
        Me.lbTextbox3.Text = "lbtextbox3"
        '
        'dtpKosten
        '
        Me.dtpKosten.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpKosten.Location = New System.Drawing.Point(64, 3)
        Me.dtpKosten.Name = "dtpKosten"
        Me.dtpKosten.Size = New System.Drawing.Size(84, 20)
        Me.dtpKosten.TabIndex = 40
        Me.dtpKosten.Visible = False
        '
        'tbTextbox3
        '
        Me.tbTextbox3.Location = New System.Drawing.Point(154, 3)
        Me.tbTextbox3.Name = "tbTextbox3"
        Me.tbTextbox3.Size = New System.Drawing.Size(100, 20)
        Me.tbTextbox3.TabIndex = 33
        '
        'lbNumUpDownMonat
        '
        Me.lbNumUpDownMonat.AutoSize = True
        Me.lbNumUpDownMonat.Location = New System.Drawing.Point(260, 5)
        Me.lbNumUpDownMonat.Margin = New System.Windows.Forms.Padding(3, 5, 3, 0)
        Me.lbNumUpDownMonat.Name = "lbNumUpDownMonat"
        Me.lbNumUpDownMonat.Size = New System.Drawing.Size(109, 13)
        Me.lbNumUpDownMonat.TabIndex = 32
        Me.lbNumUpDownMonat.Text = "lbNumUpDownMonat"
        '
        'tbMonat
        '
        Me.tbMonat.Location = New System.Drawing.Point(375, 3)
        Me.tbMonat.Maximum = New Decimal(New Integer() {12, 0, 0, 0})
        Me.tbMonat.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.tbMonat.Name = "tbMonat"
        Me.tbMonat.Size = New System.Drawing.Size(44, 20)
        Me.tbMonat.TabIndex = 35
        Me.tbMonat.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'lbNumUpDownJahr
        '
        Me.lbNumUpDownJahr.AutoSize = True
        Me.lbNumUpDownJahr.Location = New System.Drawing.Point(425, 5)
        Me.lbNumUpDownJahr.Margin = New System.Windows.Forms.Padding(3, 5, 3, 0)
        Me.lbNumUpDownJahr.Name = "lbNumUpDownJahr"
        Me.lbNumUpDownJahr.Size = New System.Drawing.Size(79, 13)
        Me.lbNumUpDownJahr.TabIndex = 32
        Me.lbNumUpDownJahr.Text = "lbNumUpDown"
        '
        'tbJahr
        '
        Me.tbJahr.Location = New System.Drawing.Point(510, 3)
        Me.tbJahr.Maximum = New Decimal(New Integer() {2030, 0, 0, 0})
        Me.tbJahr.Minimum = New Decimal(New Integer() {1982, 0, 0, 0})
        Me.tbJahr.Name = "tbJahr"
        Me.tbJahr.Size = New System.Drawing.Size(64, 20)
        Me.tbJahr.TabIndex = 34
        Me.tbJahr.Value = New Decimal(New Integer() {2009, 0, 0, 0})
        '
        'lbTextbox1
        '
        Me.lbTextbox1.AutoSize = True
        Me.lbTextbox1.Location = New System.Drawing.Point(580, 5)
        Me.lbTextbox1.Margin = New System.Windows.Forms.Padding(3, 5, 3, 3)
        Me.lbTextbox1.Name = "lbTextbox1"
        Me.lbTextbox1.Size = New System.Drawing.Size(59, 13)
        Me.lbTextbox1.TabIndex = 30
        Me.lbTextbox1.Text = "lbTextbox1"
        Me.lbTextbox1.Visible = False
        '
        'tbTextbox1
        '
        Me.tbTextbox1.Location = New System.Drawing.Point(645, 3)
        Me.tbTextbox1.Name = "tbTextbox1"
        Me.tbTextbox1.Size = New System.Drawing.Size(167, 20)
        Me.tbTextbox1.TabIndex = 24
        '
        'lbTextbox2
        '
        Me.lbTextbox2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbTextbox2.AutoSize = True
        Me.lbTextbox2.Location = New System.Drawing.Point(818, 5)
        Me.lbTextbox2.Margin = New System.Windows.Forms.Padding(3, 5, 3, 0)
        Me.lbTextbox2.Name = "lbTextbox2"
        Me.lbTextbox2.Size = New System.Drawing.Size(59, 13)
        Me.lbTextbox2.TabIndex = 26
        Me.lbTextbox2.Text = "lbTextbox2"
        Me.lbTextbox2.Visible = False
        '
        'tbTextbox2
        '
        Me.tbTextbox2.Location = New System.Drawing.Point(883, 3)
        Me.tbTextbox2.Name = "tbTextbox2"
        Me.tbTextbox2.Size = New System.Drawing.Size(108, 20)
        Me.tbTextbox2.TabIndex = 27
        Me.tbTextbox2.Visible = False
        '
        'lbTextbox4
        '
        Me.lbTextbox4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbTextbox4.AutoSize = True
        Me.lbTextbox4.Location = New System.Drawing.Point(997, 5)
        Me.lbTextbox4.Margin = New System.Windows.Forms.Padding(3, 5, 3, 0)
        Me.lbTextbox4.Name = "lbTextbox4"
        Me.lbTextbox4.Size = New System.Drawing.Size(59, 13)
        Me.lbTextbox4.TabIndex = 26
        Me.lbTextbox4.Text = "lbTextbox4"
        Me.lbTextbox4.Visible = False
        '
        'tbTextBox4
        '
        Me.tbTextBox4.Location = New System.Drawing.Point(1062, 3)
        Me.tbTextBox4.Name = "tbTextBox4"
        Me.tbTextBox4.Size = New System.Drawing.Size(108, 20)
        Me.tbTextBox4.TabIndex = 27
        Me.tbTextBox4.Visible = False
        '
        'cbKostenLhUh
        '
        Me.cbKostenLhUh.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbKostenLhUh.FormattingEnabled = True
        Me.cbKostenLhUh.Items.AddRange(New Object() {"Alle", "LH", "UH"})
        Me.cbKostenLhUh.Location = New System.Drawing.Point(1176, 3)
        Me.cbKostenLhUh.Name = "cbKostenLhUh"
        Me.cbKostenLhUh.Size = New System.Drawing.Size(121, 21)
        Me.cbKostenLhUh.TabIndex = 39
        Me.cbKostenLhUh.Visible = False
        '
        'cmdAddReferatsleiter
        '
        Me.cmdAddReferatsleiter.Location = New System.Drawing.Point(1303, 3)
        Me.cmdAddReferatsleiter.Name = "cmdAddReferatsleiter"
        Me.cmdAddReferatsleiter.Size = New System.Drawing.Size(75, 22)
        Me.cmdAddReferatsleiter.TabIndex = 43
        Me.cmdAddReferatsleiter.Text = "Anlegen Referatsleiter"
        Me.cmdAddReferatsleiter.UseVisualStyleBackColor = True
        Me.cmdAddReferatsleiter.Visible = False
        '
        'cmdDelReferatsleiter
        '
        Me.cmdDelReferatsleiter.Location = New System.Drawing.Point(1384, 3)
        Me.cmdDelReferatsleiter.Name = "cmdDelReferatsleiter"
        Me.cmdDelReferatsleiter.Size = New System.Drawing.Size(75, 22)
        Me.cmdDelReferatsleiter.TabIndex = 44
        Me.cmdDelReferatsleiter.Text = "Referatsleiter löschen"
        Me.cmdDelReferatsleiter.UseVisualStyleBackColor = True
        Me.cmdDelReferatsleiter.Visible = False
        '
        'cmdAdd
        '
        Me.cmdAdd.Location = New System.Drawing.Point(1465, 3)
        Me.cmdAdd.Name = "cmdAdd"
        Me.cmdAdd.Size = New System.Drawing.Size(75, 22)
        Me.cmdAdd.TabIndex = 23
        Me.cmdAdd.Text = "hinzufügen"
        Me.cmdAdd.UseVisualStyleBackColor = True
        '
        'chkKosten
        '
        Me.chkKosten.AutoSize = True
        Me.chkKosten.Location = New System.Drawing.Point(3, 31)
        Me.chkKosten.Name = "chkKosten"
        Me.chkKosten.Size = New System.Drawing.Size(128, 17)
        Me.chkKosten.TabIndex = 41
        Me.chkKosten.Text = "Gesamt über alle Jahr"
        Me.chkKosten.UseVisualStyleBackColor = True
        Me.chkKosten.Visible = False
        '
        'lbAusgabetext
        '
        Me.lbAusgabetext.AutoSize = True
        Me.lbAusgabetext.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbAusgabetext.Location = New System.Drawing.Point(137, 33)
        Me.lbAusgabetext.Margin = New System.Windows.Forms.Padding(3, 5, 3, 0)
        Me.lbAusgabetext.Name = "lbAusgabetext"
        Me.lbAusgabetext.Size = New System.Drawing.Size(94, 16)
        Me.lbAusgabetext.TabIndex = 42
        Me.lbAusgabetext.Text = "lbAusgabetext"
        Me.lbAusgabetext.Visible = False
        '
        'txtFilter
        '
        Me.txtFilter.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFilter.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFilter.ForeColor = System.Drawing.Color.Gray
        Me.txtFilter.Location = New System.Drawing.Point(1393, 3)
        Me.txtFilter.MaxLength = 100
        Me.txtFilter.Name = "txtFilter"
        Me.txtFilter.Size = New System.Drawing.Size(167, 22)
        Me.txtFilter.TabIndex = 60
        '
        'lbFilter
        '
        Me.lbFilter.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbFilter.AutoSize = True
        Me.lbFilter.Font = New System.Drawing.Font("Arial", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbFilter.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lbFilter.Location = New System.Drawing.Point(1341, 7)
        Me.lbFilter.Margin = New System.Windows.Forms.Padding(3, 7, 3, 0)
        Me.lbFilter.Name = "lbFilter"
        Me.lbFilter.Size = New System.Drawing.Size(46, 15)
        Me.lbFilter.TabIndex = 61
        Me.lbFilter.Text = "lbFilter"
        '
        'picFilter
        '
        Me.picFilter.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picFilter.BackColor = System.Drawing.Color.WhiteSmoke
        Me.picFilter.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picFilter.Image = CType(resources.GetObject("picFilter.Image"), System.Drawing.Image)
        Me.picFilter.Location = New System.Drawing.Point(1568, 3)
        Me.picFilter.Name = "picFilter"
        Me.picFilter.Size = New System.Drawing.Size(22, 22)
        Me.picFilter.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picFilter.TabIndex = 62
        Me.picFilter.TabStop = False
        '
        'dgStamm
        '
        Me.dgStamm.AllowUserToAddRows = False
        Me.dgStamm.AllowUserToDeleteRows = False
        Me.dgStamm.AllowUserToResizeRows = False
        DataGridViewCellStyle4.BackColor = System.Drawing.Color.Cornsilk
        Me.dgStamm.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle4
        Me.dgStamm.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgStamm.BackgroundColor = System.Drawing.Color.White
        Me.dgStamm.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(185, Byte), Integer), CType(CType(151, Byte), Integer))
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(185, Byte), Integer), CType(CType(151, Byte), Integer))
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgStamm.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle5
        Me.dgStamm.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.TableLayoutPanel1.SetColumnSpan(Me.dgStamm, 6)
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.Color.Khaki
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgStamm.DefaultCellStyle = DataGridViewCellStyle6
        Me.dgStamm.EnableHeadersVisualStyles = False
        Me.dgStamm.Location = New System.Drawing.Point(6, 106)
        Me.dgStamm.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.dgStamm.MultiSelect = False
        Me.dgStamm.Name = "dgStamm"
        Me.dgStamm.RowHeadersWidth = 25
        Me.dgStamm.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.dgStamm.ShowEditingIcon = False
        Me.dgStamm.Size = New System.Drawing.Size(1581, 195)
        Me.dgStamm.TabIndex = 3
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.BackColor = System.Drawing.SystemColors.Window
        Me.TableLayoutPanel2.ColumnCount = 3
        Me.TableLayoutPanel1.SetColumnSpan(Me.TableLayoutPanel2, 6)
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 199.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.cmdAbschliessen, 2, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.lbuebernahme, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.Panel4, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.lbTextAbstimmung, 1, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.cmdAbschliessenBestand, 2, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.lbTextAbstimmungBestand, 1, 3)
        Me.TableLayoutPanel2.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(3, 324)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 4
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 13.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(1587, 114)
        Me.TableLayoutPanel2.TabIndex = 63
        '
        'cmdAbschliessen
        '
        Me.cmdAbschliessen.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdAbschliessen.BackColor = System.Drawing.SystemColors.Control
        Me.cmdAbschliessen.Location = New System.Drawing.Point(1391, 46)
        Me.cmdAbschliessen.Name = "cmdAbschliessen"
        Me.cmdAbschliessen.Size = New System.Drawing.Size(193, 24)
        Me.cmdAbschliessen.TabIndex = 1
        Me.cmdAbschliessen.Text = "Zustimmung abschließen Projekt"
        Me.cmdAbschliessen.UseVisualStyleBackColor = False
        '
        'lbuebernahme
        '
        Me.lbuebernahme.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lbuebernahme.AutoSize = True
        Me.TableLayoutPanel2.SetColumnSpan(Me.lbuebernahme, 2)
        Me.lbuebernahme.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbuebernahme.Location = New System.Drawing.Point(3, 23)
        Me.lbuebernahme.Margin = New System.Windows.Forms.Padding(3, 10, 3, 0)
        Me.lbuebernahme.Name = "lbuebernahme"
        Me.lbuebernahme.Size = New System.Drawing.Size(185, 20)
        Me.lbuebernahme.TabIndex = 1
        Me.lbuebernahme.Text = "Übernahmeerklärung"
        '
        'Panel4
        '
        Me.Panel4.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel4.BackColor = System.Drawing.Color.Red
        Me.TableLayoutPanel2.SetColumnSpan(Me.Panel4, 3)
        Me.Panel4.Location = New System.Drawing.Point(3, 5)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(1581, 3)
        Me.Panel4.TabIndex = 22
        '
        'lbTextAbstimmung
        '
        Me.lbTextAbstimmung.AutoSize = True
        Me.lbTextAbstimmung.Location = New System.Drawing.Point(23, 48)
        Me.lbTextAbstimmung.Margin = New System.Windows.Forms.Padding(3, 5, 3, 0)
        Me.lbTextAbstimmung.Name = "lbTextAbstimmung"
        Me.lbTextAbstimmung.Size = New System.Drawing.Size(93, 13)
        Me.lbTextAbstimmung.TabIndex = 2
        Me.lbTextAbstimmung.Text = "lbTextAbstimmung"
        '
        'cmdAbschliessenBestand
        '
        Me.cmdAbschliessenBestand.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdAbschliessenBestand.Location = New System.Drawing.Point(1391, 88)
        Me.cmdAbschliessenBestand.Name = "cmdAbschliessenBestand"
        Me.cmdAbschliessenBestand.Size = New System.Drawing.Size(193, 23)
        Me.cmdAbschliessenBestand.TabIndex = 65
        Me.cmdAbschliessenBestand.Text = "Zustimmung abschließen Bestand"
        Me.cmdAbschliessenBestand.UseVisualStyleBackColor = True
        '
        'lbTextAbstimmungBestand
        '
        Me.lbTextAbstimmungBestand.AutoSize = True
        Me.lbTextAbstimmungBestand.Location = New System.Drawing.Point(23, 78)
        Me.lbTextAbstimmungBestand.Margin = New System.Windows.Forms.Padding(3, 5, 3, 0)
        Me.lbTextAbstimmungBestand.Name = "lbTextAbstimmungBestand"
        Me.lbTextAbstimmungBestand.Size = New System.Drawing.Size(132, 13)
        Me.lbTextAbstimmungBestand.TabIndex = 66
        Me.lbTextAbstimmungBestand.Text = "lbTextAbstimmungBestand"
        '
        'Panel3
        '
        Me.Panel3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.SetColumnSpan(Me.Panel3, 4)
        Me.Panel3.Controls.Add(Me.cmdAufhebenBestand)
        Me.Panel3.Controls.Add(Me.llDokumente)
        Me.Panel3.Controls.Add(Me.cmdQuittierungAufheben)
        Me.Panel3.Controls.Add(Me.cmdClose)
        Me.Panel3.Controls.Add(Me.cmdSave)
        Me.Panel3.Controls.Add(Me.cmdSchnelleUebersicht)
        Me.Panel3.Location = New System.Drawing.Point(700, 467)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(890, 28)
        Me.Panel3.TabIndex = 29
        '
        'cmdAufhebenBestand
        '
        Me.cmdAufhebenBestand.Location = New System.Drawing.Point(127, 3)
        Me.cmdAufhebenBestand.Name = "cmdAufhebenBestand"
        Me.cmdAufhebenBestand.Size = New System.Drawing.Size(170, 22)
        Me.cmdAufhebenBestand.TabIndex = 41
        Me.cmdAufhebenBestand.Text = "Quittierung aufheben Bestand"
        Me.cmdAufhebenBestand.UseVisualStyleBackColor = True
        '
        'llDokumente
        '
        Me.llDokumente.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.llDokumente.AutoSize = True
        Me.llDokumente.Location = New System.Drawing.Point(27, 8)
        Me.llDokumente.Name = "llDokumente"
        Me.llDokumente.Size = New System.Drawing.Size(91, 13)
        Me.llDokumente.TabIndex = 40
        Me.llDokumente.TabStop = True
        Me.llDokumente.Text = "Index Dokumente"
        Me.llDokumente.Visible = False
        '
        'cmdQuittierungAufheben
        '
        Me.cmdQuittierungAufheben.Location = New System.Drawing.Point(303, 2)
        Me.cmdQuittierungAufheben.Name = "cmdQuittierungAufheben"
        Me.cmdQuittierungAufheben.Size = New System.Drawing.Size(158, 23)
        Me.cmdQuittierungAufheben.TabIndex = 39
        Me.cmdQuittierungAufheben.Text = "Quittierung aufheben Projekt"
        Me.cmdQuittierungAufheben.UseVisualStyleBackColor = True
        Me.cmdQuittierungAufheben.Visible = False
        '
        'cmdClose
        '
        Me.cmdClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdClose.Image = CType(resources.GetObject("cmdClose.Image"), System.Drawing.Image)
        Me.cmdClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdClose.Location = New System.Drawing.Point(745, 2)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(142, 23)
        Me.cmdClose.TabIndex = 1
        Me.cmdClose.Text = "Änderungen verwerfen"
        Me.cmdClose.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdClose.UseVisualStyleBackColor = True
        '
        'cmdSave
        '
        Me.cmdSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdSave.Image = CType(resources.GetObject("cmdSave.Image"), System.Drawing.Image)
        Me.cmdSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdSave.Location = New System.Drawing.Point(583, 2)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(156, 23)
        Me.cmdSave.TabIndex = 1
        Me.cmdSave.Text = "Änderungen Speichern"
        Me.cmdSave.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdSave.UseVisualStyleBackColor = True
        '
        'cmdSchnelleUebersicht
        '
        Me.cmdSchnelleUebersicht.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdSchnelleUebersicht.Location = New System.Drawing.Point(467, 2)
        Me.cmdSchnelleUebersicht.Name = "cmdSchnelleUebersicht"
        Me.cmdSchnelleUebersicht.Size = New System.Drawing.Size(110, 23)
        Me.cmdSchnelleUebersicht.TabIndex = 38
        Me.cmdSchnelleUebersicht.Text = "Schnelle Übersicht"
        Me.cmdSchnelleUebersicht.UseVisualStyleBackColor = True
        Me.cmdSchnelleUebersicht.Visible = False
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.DataPropertyName = "typ_ID"
        Me.DataGridViewTextBoxColumn1.HeaderText = "ID"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        Me.DataGridViewTextBoxColumn1.Visible = False
        Me.DataGridViewTextBoxColumn1.Width = 40
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.DataPropertyName = "cnt"
        Me.DataGridViewTextBoxColumn2.HeaderText = "cnt"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.Visible = False
        '
        'ucStammdaten
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Name = "ucStammdaten"
        Me.Size = New System.Drawing.Size(1593, 498)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.PerformLayout()
        CType(Me.tbMonat, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbJahr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picFilter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgStamm, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
