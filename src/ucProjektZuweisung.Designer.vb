<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucProjektZuweisung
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
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.btnAddGroup = New System.Windows.Forms.Button()
        Me.dgZuweisungen = New System.Windows.Forms.DataGridView()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.GruppeHinzufügenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.DataGridFilterBox1 = New TORTERIO.DataGridFilterBox()
        Me.dgFirmen = New System.Windows.Forms.DataGridView()
        Me.cmdZuweisung = New System.Windows.Forms.Button()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.dgPlaene = New System.Windows.Forms.DataGridView()
        Me.btnProjekteZuweisen = New System.Windows.Forms.Button()
        Me.DataGridFilterBox2 = New TORTERIO.DataGridFilterBox()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.DataGridFilterBox3 = New TORTERIO.DataGridFilterBox()
        Me.dgUser = New System.Windows.Forms.DataGridView()
        Me.btnUserZuw = New System.Windows.Forms.Button()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.btnAnspZuw = New System.Windows.Forms.Button()
        Me.DataGridFilterBox4 = New TORTERIO.DataGridFilterBox()
        Me.dgAnsprechpartner = New System.Windows.Forms.DataGridView()
        Me.TabPage6 = New System.Windows.Forms.TabPage()
        Me.btnMCZuw = New System.Windows.Forms.Button()
        Me.tbMaskControl = New System.Windows.Forms.TextBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.TabPage5 = New System.Windows.Forms.TabPage()
        Me.pbQrCode = New System.Windows.Forms.PictureBox()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.dgZuweisungen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.dgFirmen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        CType(Me.dgPlaene, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage3.SuspendLayout()
        CType(Me.dgUser, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage4.SuspendLayout()
        CType(Me.dgAnsprechpartner, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage6.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        CType(Me.pbQrCode, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.btnAddGroup)
        Me.SplitContainer1.Panel1.Controls.Add(Me.dgZuweisungen)
        Me.SplitContainer1.Panel1MinSize = 200
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.TabControl1)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Panel2)
        Me.SplitContainer1.Size = New System.Drawing.Size(1026, 962)
        Me.SplitContainer1.SplitterDistance = 360
        Me.SplitContainer1.TabIndex = 27
        '
        'btnAddGroup
        '
        Me.btnAddGroup.BackColor = System.Drawing.Color.White
        Me.btnAddGroup.Location = New System.Drawing.Point(0, 3)
        Me.btnAddGroup.Name = "btnAddGroup"
        Me.btnAddGroup.Size = New System.Drawing.Size(151, 23)
        Me.btnAddGroup.TabIndex = 1
        Me.btnAddGroup.Text = "Gruppe hinzufügen"
        Me.btnAddGroup.UseVisualStyleBackColor = True
        '
        'dgZuweisungen
        '
        Me.dgZuweisungen.AllowUserToAddRows = False
        Me.dgZuweisungen.AllowUserToDeleteRows = False
        Me.dgZuweisungen.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.Cornsilk
        Me.dgZuweisungen.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgZuweisungen.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgZuweisungen.BackgroundColor = System.Drawing.Color.White
        Me.dgZuweisungen.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(185, Byte), Integer), CType(CType(151, Byte), Integer))
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(185, Byte), Integer), CType(CType(151, Byte), Integer))
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgZuweisungen.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.dgZuweisungen.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgZuweisungen.ContextMenuStrip = Me.ContextMenuStrip1
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.Khaki
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgZuweisungen.DefaultCellStyle = DataGridViewCellStyle3
        Me.dgZuweisungen.EnableHeadersVisualStyles = False
        Me.dgZuweisungen.Location = New System.Drawing.Point(0, 32)
        Me.dgZuweisungen.Name = "dgZuweisungen"
        Me.dgZuweisungen.RowHeadersWidth = 25
        Me.dgZuweisungen.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgZuweisungen.ShowEditingIcon = False
        Me.dgZuweisungen.Size = New System.Drawing.Size(1026, 332)
        Me.dgZuweisungen.TabIndex = 0
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.GruppeHinzufügenToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(177, 26)
        '
        'GruppeHinzufügenToolStripMenuItem
        '
        Me.GruppeHinzufügenToolStripMenuItem.Name = "GruppeHinzufügenToolStripMenuItem"
        Me.GruppeHinzufügenToolStripMenuItem.Size = New System.Drawing.Size(176, 22)
        Me.GruppeHinzufügenToolStripMenuItem.Text = "Gruppe hinzufügen"
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Controls.Add(Me.TabPage6)
        Me.TabControl1.Controls.Add(Me.TabPage5)
        Me.TabControl1.Location = New System.Drawing.Point(3, 9)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(1020, 577)
        Me.TabControl1.TabIndex = 27
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.Color.White
        Me.TabPage1.Controls.Add(Me.DataGridFilterBox1)
        Me.TabPage1.Controls.Add(Me.cmdZuweisung)
        Me.TabPage1.Controls.Add(Me.dgFirmen)
        Me.TabPage1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(1012, 551)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Firmen"
        '
        'DataGridFilterBox1
        '
        Me.DataGridFilterBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridFilterBox1.Datagrid = Me.dgFirmen
        Me.DataGridFilterBox1.ExcludeColumns = New String(-1) {}
        Me.DataGridFilterBox1.FilterDelay = 500
        Me.DataGridFilterBox1.FilterLabel = Nothing
        Me.DataGridFilterBox1.FilterPrefix = Nothing
        Me.DataGridFilterBox1.FilterPrefixOr = False
        Me.DataGridFilterBox1.Location = New System.Drawing.Point(809, 6)
        Me.DataGridFilterBox1.ManualFilter = Nothing
        Me.DataGridFilterBox1.ManualFilterOr = False
        Me.DataGridFilterBox1.MinimumSize = New System.Drawing.Size(0, 22)
        Me.DataGridFilterBox1.Name = "DataGridFilterBox1"
        Me.DataGridFilterBox1.SetFiltertext = ""
        Me.DataGridFilterBox1.Size = New System.Drawing.Size(197, 22)
        Me.DataGridFilterBox1.TabIndex = 63
        '
        'dgFirmen
        '
        Me.dgFirmen.AllowUserToAddRows = False
        Me.dgFirmen.AllowUserToDeleteRows = False
        Me.dgFirmen.AllowUserToResizeRows = False
        DataGridViewCellStyle4.BackColor = System.Drawing.Color.Cornsilk
        Me.dgFirmen.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle4
        Me.dgFirmen.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgFirmen.BackgroundColor = System.Drawing.Color.White
        Me.dgFirmen.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(185, Byte), Integer), CType(CType(151, Byte), Integer))
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(185, Byte), Integer), CType(CType(151, Byte), Integer))
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgFirmen.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle5
        Me.dgFirmen.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.Color.Khaki
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgFirmen.DefaultCellStyle = DataGridViewCellStyle6
        Me.dgFirmen.EnableHeadersVisualStyles = False
        Me.dgFirmen.Location = New System.Drawing.Point(6, 35)
        Me.dgFirmen.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.dgFirmen.MultiSelect = False
        Me.dgFirmen.Name = "dgFirmen"
        Me.dgFirmen.RowHeadersWidth = 25
        Me.dgFirmen.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgFirmen.ShowEditingIcon = False
        Me.dgFirmen.Size = New System.Drawing.Size(1000, 513)
        Me.dgFirmen.TabIndex = 5
        '
        'cmdZuweisung
        '
        Me.cmdZuweisung.BackColor = System.Drawing.Color.White
        Me.cmdZuweisung.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdZuweisung.Location = New System.Drawing.Point(6, 6)
        Me.cmdZuweisung.Name = "cmdZuweisung"
        Me.cmdZuweisung.Size = New System.Drawing.Size(138, 22)
        Me.cmdZuweisung.TabIndex = 1
        Me.cmdZuweisung.Text = "Firma zuweisen"
        Me.cmdZuweisung.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.Color.White
        Me.TabPage2.Controls.Add(Me.dgPlaene)
        Me.TabPage2.Controls.Add(Me.btnProjekteZuweisen)
        Me.TabPage2.Controls.Add(Me.DataGridFilterBox2)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(1012, 551)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Pläne"
        '
        'dgPlaene
        '
        Me.dgPlaene.AllowUserToAddRows = False
        Me.dgPlaene.AllowUserToDeleteRows = False
        Me.dgPlaene.AllowUserToResizeRows = False
        DataGridViewCellStyle7.BackColor = System.Drawing.Color.Cornsilk
        Me.dgPlaene.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle7
        Me.dgPlaene.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgPlaene.BackgroundColor = System.Drawing.Color.White
        Me.dgPlaene.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle8.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(185, Byte), Integer), CType(CType(151, Byte), Integer))
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle8.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(185, Byte), Integer), CType(CType(151, Byte), Integer))
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgPlaene.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle8
        Me.dgPlaene.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle9.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle9.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.Color.Khaki
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgPlaene.DefaultCellStyle = DataGridViewCellStyle9
        Me.dgPlaene.EnableHeadersVisualStyles = False
        Me.dgPlaene.Location = New System.Drawing.Point(6, 34)
        Me.dgPlaene.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.dgPlaene.MultiSelect = False
        Me.dgPlaene.Name = "dgPlaene"
        Me.dgPlaene.RowHeadersWidth = 25
        Me.dgPlaene.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgPlaene.ShowEditingIcon = False
        Me.dgPlaene.Size = New System.Drawing.Size(1000, 517)
        Me.dgPlaene.TabIndex = 66
        '
        'btnProjekteZuweisen
        '
        Me.btnProjekteZuweisen.BackColor = System.Drawing.Color.White
        Me.btnProjekteZuweisen.Location = New System.Drawing.Point(6, 6)
        Me.btnProjekteZuweisen.Name = "btnProjekteZuweisen"
        Me.btnProjekteZuweisen.Size = New System.Drawing.Size(138, 22)
        Me.btnProjekteZuweisen.TabIndex = 65
        Me.btnProjekteZuweisen.Text = "Pläne zuweisen"
        Me.btnProjekteZuweisen.UseVisualStyleBackColor = True
        '
        'DataGridFilterBox2
        '
        Me.DataGridFilterBox2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridFilterBox2.Datagrid = Me.dgPlaene
        Me.DataGridFilterBox2.ExcludeColumns = New String(-1) {}
        Me.DataGridFilterBox2.FilterDelay = 500
        Me.DataGridFilterBox2.FilterLabel = Nothing
        Me.DataGridFilterBox2.FilterPrefix = Nothing
        Me.DataGridFilterBox2.FilterPrefixOr = False
        Me.DataGridFilterBox2.Location = New System.Drawing.Point(809, 6)
        Me.DataGridFilterBox2.ManualFilter = Nothing
        Me.DataGridFilterBox2.ManualFilterOr = False
        Me.DataGridFilterBox2.MinimumSize = New System.Drawing.Size(0, 22)
        Me.DataGridFilterBox2.Name = "DataGridFilterBox2"
        Me.DataGridFilterBox2.SetFiltertext = ""
        Me.DataGridFilterBox2.Size = New System.Drawing.Size(197, 22)
        Me.DataGridFilterBox2.TabIndex = 64
        '
        'TabPage3
        '
        Me.TabPage3.BackColor = System.Drawing.Color.White
        Me.TabPage3.Controls.Add(Me.DataGridFilterBox3)
        Me.TabPage3.Controls.Add(Me.btnUserZuw)
        Me.TabPage3.Controls.Add(Me.dgUser)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(1012, 551)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Benutzer"
        '
        'DataGridFilterBox3
        '
        Me.DataGridFilterBox3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridFilterBox3.Datagrid = Me.dgUser
        Me.DataGridFilterBox3.ExcludeColumns = New String(-1) {}
        Me.DataGridFilterBox3.FilterDelay = 500
        Me.DataGridFilterBox3.FilterLabel = Nothing
        Me.DataGridFilterBox3.FilterPrefix = Nothing
        Me.DataGridFilterBox3.FilterPrefixOr = False
        Me.DataGridFilterBox3.Location = New System.Drawing.Point(809, 6)
        Me.DataGridFilterBox3.ManualFilter = Nothing
        Me.DataGridFilterBox3.ManualFilterOr = False
        Me.DataGridFilterBox3.MinimumSize = New System.Drawing.Size(0, 22)
        Me.DataGridFilterBox3.Name = "DataGridFilterBox3"
        Me.DataGridFilterBox3.SetFiltertext = ""
        Me.DataGridFilterBox3.Size = New System.Drawing.Size(197, 22)
        Me.DataGridFilterBox3.TabIndex = 64
        '
        'dgUser
        '
        Me.dgUser.AllowUserToAddRows = False
        Me.dgUser.AllowUserToDeleteRows = False
        Me.dgUser.AllowUserToResizeRows = False
        DataGridViewCellStyle10.BackColor = System.Drawing.Color.Cornsilk
        Me.dgUser.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle10
        Me.dgUser.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgUser.BackgroundColor = System.Drawing.Color.White
        Me.dgUser.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle11.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(185, Byte), Integer), CType(CType(151, Byte), Integer))
        DataGridViewCellStyle11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle11.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle11.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(185, Byte), Integer), CType(CType(151, Byte), Integer))
        DataGridViewCellStyle11.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle11.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgUser.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle11
        Me.dgUser.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle12.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle12.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle12.SelectionBackColor = System.Drawing.Color.Khaki
        DataGridViewCellStyle12.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle12.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgUser.DefaultCellStyle = DataGridViewCellStyle12
        Me.dgUser.EnableHeadersVisualStyles = False
        Me.dgUser.Location = New System.Drawing.Point(6, 34)
        Me.dgUser.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.dgUser.MultiSelect = False
        Me.dgUser.Name = "dgUser"
        Me.dgUser.RowHeadersWidth = 25
        Me.dgUser.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgUser.ShowEditingIcon = False
        Me.dgUser.Size = New System.Drawing.Size(1000, 517)
        Me.dgUser.TabIndex = 66
        '
        'btnUserZuw
        '
        Me.btnUserZuw.BackColor = System.Drawing.Color.White
        Me.btnUserZuw.Location = New System.Drawing.Point(6, 6)
        Me.btnUserZuw.Name = "btnUserZuw"
        Me.btnUserZuw.Size = New System.Drawing.Size(138, 22)
        Me.btnUserZuw.TabIndex = 2
        Me.btnUserZuw.Text = "Benutzer Zuweisen"
        Me.btnUserZuw.UseVisualStyleBackColor = True
        '
        'TabPage4
        '
        Me.TabPage4.BackColor = System.Drawing.Color.White
        Me.TabPage4.Controls.Add(Me.btnAnspZuw)
        Me.TabPage4.Controls.Add(Me.DataGridFilterBox4)
        Me.TabPage4.Controls.Add(Me.dgAnsprechpartner)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.Size = New System.Drawing.Size(1012, 551)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "Ansprechpartner"
        '
        'btnAnspZuw
        '
        Me.btnAnspZuw.BackColor = System.Drawing.Color.White
        Me.btnAnspZuw.Location = New System.Drawing.Point(6, 6)
        Me.btnAnspZuw.Name = "btnAnspZuw"
        Me.btnAnspZuw.Size = New System.Drawing.Size(155, 22)
        Me.btnAnspZuw.TabIndex = 68
        Me.btnAnspZuw.Text = "Ansprechpartner zuweisen"
        Me.btnAnspZuw.UseVisualStyleBackColor = True
        '
        'DataGridFilterBox4
        '
        Me.DataGridFilterBox4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridFilterBox4.Datagrid = Me.dgAnsprechpartner
        Me.DataGridFilterBox4.ExcludeColumns = New String(-1) {}
        Me.DataGridFilterBox4.FilterDelay = 500
        Me.DataGridFilterBox4.FilterLabel = Nothing
        Me.DataGridFilterBox4.FilterPrefix = Nothing
        Me.DataGridFilterBox4.FilterPrefixOr = False
        Me.DataGridFilterBox4.Location = New System.Drawing.Point(809, 6)
        Me.DataGridFilterBox4.ManualFilter = Nothing
        Me.DataGridFilterBox4.ManualFilterOr = False
        Me.DataGridFilterBox4.MinimumSize = New System.Drawing.Size(0, 22)
        Me.DataGridFilterBox4.Name = "DataGridFilterBox4"
        Me.DataGridFilterBox4.SetFiltertext = ""
        Me.DataGridFilterBox4.Size = New System.Drawing.Size(197, 22)
        Me.DataGridFilterBox4.TabIndex = 67
        '
        'dgAnsprechpartner
        '
        Me.dgAnsprechpartner.AllowUserToAddRows = False
        Me.dgAnsprechpartner.AllowUserToDeleteRows = False
        Me.dgAnsprechpartner.AllowUserToResizeRows = False
        DataGridViewCellStyle13.BackColor = System.Drawing.Color.Cornsilk
        Me.dgAnsprechpartner.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle13
        Me.dgAnsprechpartner.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgAnsprechpartner.BackgroundColor = System.Drawing.Color.White
        Me.dgAnsprechpartner.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle14.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(185, Byte), Integer), CType(CType(151, Byte), Integer))
        DataGridViewCellStyle14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle14.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle14.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(185, Byte), Integer), CType(CType(151, Byte), Integer))
        DataGridViewCellStyle14.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle14.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgAnsprechpartner.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle14
        Me.dgAnsprechpartner.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle15.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle15.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle15.SelectionBackColor = System.Drawing.Color.Khaki
        DataGridViewCellStyle15.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle15.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgAnsprechpartner.DefaultCellStyle = DataGridViewCellStyle15
        Me.dgAnsprechpartner.EnableHeadersVisualStyles = False
        Me.dgAnsprechpartner.Location = New System.Drawing.Point(6, 34)
        Me.dgAnsprechpartner.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.dgAnsprechpartner.MultiSelect = False
        Me.dgAnsprechpartner.Name = "dgAnsprechpartner"
        Me.dgAnsprechpartner.RowHeadersWidth = 25
        Me.dgAnsprechpartner.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgAnsprechpartner.ShowEditingIcon = False
        Me.dgAnsprechpartner.Size = New System.Drawing.Size(1000, 517)
        Me.dgAnsprechpartner.TabIndex = 66
        '
        'TabPage6
        '
        Me.TabPage6.BackColor = System.Drawing.Color.White
        Me.TabPage6.Controls.Add(Me.btnMCZuw)
        Me.TabPage6.Controls.Add(Me.tbMaskControl)
        Me.TabPage6.Location = New System.Drawing.Point(4, 22)
        Me.TabPage6.Name = "TabPage6"
        Me.TabPage6.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage6.Size = New System.Drawing.Size(1012, 551)
        Me.TabPage6.TabIndex = 5
        Me.TabPage6.Text = "Pin-Maske"
        '
        'btnMCZuw
        '
        Me.btnMCZuw.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnMCZuw.BackColor = System.Drawing.Color.White
        Me.btnMCZuw.Location = New System.Drawing.Point(867, 6)
        Me.btnMCZuw.Name = "btnMCZuw"
        Me.btnMCZuw.Size = New System.Drawing.Size(139, 20)
        Me.btnMCZuw.TabIndex = 1
        Me.btnMCZuw.Text = "Pin-Maske zuweisen"
        Me.btnMCZuw.UseVisualStyleBackColor = True
        '
        'tbMaskControl
        '
        Me.tbMaskControl.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbMaskControl.Location = New System.Drawing.Point(6, 6)
        Me.tbMaskControl.Name = "tbMaskControl"
        Me.tbMaskControl.Size = New System.Drawing.Size(855, 20)
        Me.tbMaskControl.TabIndex = 0
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel2.BackColor = System.Drawing.Color.Red
        Me.Panel2.Location = New System.Drawing.Point(0, -7)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1025, 10)
        Me.Panel2.TabIndex = 24
        '
        'TabPage5
        '
        Me.TabPage5.Controls.Add(Me.pbQrCode)
        Me.TabPage5.Location = New System.Drawing.Point(4, 22)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage5.Size = New System.Drawing.Size(1012, 551)
        Me.TabPage5.TabIndex = 6
        Me.TabPage5.Text = "QR-Code"
        Me.TabPage5.UseVisualStyleBackColor = True
        '
        'pbQrCode
        '
        Me.pbQrCode.Location = New System.Drawing.Point(6, 6)
        Me.pbQrCode.Name = "pbQrCode"
        Me.pbQrCode.Size = New System.Drawing.Size(241, 167)
        Me.pbQrCode.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbQrCode.TabIndex = 0
        Me.pbQrCode.TabStop = False
        '
        'ucProjektZuweisung
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.SplitContainer1)
        Me.Name = "ucProjektZuweisung"
        Me.Size = New System.Drawing.Size(1026, 962)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.dgZuweisungen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        CType(Me.dgFirmen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        CType(Me.dgPlaene, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage3.ResumeLayout(False)
        CType(Me.dgUser, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage4.ResumeLayout(False)
        CType(Me.dgAnsprechpartner, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage6.ResumeLayout(False)
        Me.TabPage6.PerformLayout()
        Me.TabPage5.ResumeLayout(False)
        Me.TabPage5.PerformLayout()
        CType(Me.pbQrCode, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents dgZuweisungen As System.Windows.Forms.DataGridView
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents GruppeHinzufügenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnAddGroup As System.Windows.Forms.Button
    Friend WithEvents TabControl1 As TabControl
    Friend WithEvents TabPage1 As TabPage
    Friend WithEvents DataGridFilterBox1 As TORTERIO.DataGridFilterBox
    Friend WithEvents dgFirmen As DataGridView
    Friend WithEvents cmdZuweisung As Button
    Friend WithEvents TabPage2 As TabPage
    Friend WithEvents dgPlaene As DataGridView
    Friend WithEvents btnProjekteZuweisen As Button
    Friend WithEvents DataGridFilterBox2 As TORTERIO.DataGridFilterBox
    Friend WithEvents TabPage3 As TabPage
    Friend WithEvents DataGridFilterBox3 As TORTERIO.DataGridFilterBox
    Friend WithEvents dgUser As DataGridView
    Friend WithEvents btnUserZuw As Button
    Friend WithEvents TabPage4 As TabPage
    Friend WithEvents btnAnspZuw As Button
    Friend WithEvents DataGridFilterBox4 As TORTERIO.DataGridFilterBox
    Friend WithEvents dgAnsprechpartner As DataGridView
    Friend WithEvents TabPage6 As TabPage
    Friend WithEvents btnMCZuw As Button
    Friend WithEvents tbMaskControl As TextBox
    Friend WithEvents TabPage5 As TabPage
    Friend WithEvents pbQrCode As PictureBox
End Class
