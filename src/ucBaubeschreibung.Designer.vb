<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucBaubeschreibung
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucBaubeschreibung))
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.lbUeberschrift = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.tbProjektleiter = New System.Windows.Forms.TextBox()
        Me.lbProjektnr = New System.Windows.Forms.Label()
        Me.lbStatus = New System.Windows.Forms.Label()
        Me.imgProjektleiter = New System.Windows.Forms.PictureBox()
        Me.pBezug = New System.Windows.Forms.Panel()
        Me.lbFmsBearbeiter = New System.Windows.Forms.Label()
        Me.lbueberschrift2 = New System.Windows.Forms.Label()
        Me.cmbLangtext = New System.Windows.Forms.ComboBox()
        Me.cmbInhalte = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.dgKagegorie = New System.Windows.Forms.DataGridView()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.tbBemerkung = New System.Windows.Forms.TextBox()
        Me.lbuebernahme = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.PBaubeschreibung = New System.Windows.Forms.Panel()
        Me.cmdAddKat = New System.Windows.Forms.Button()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.lbDauer = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.cmdAbschliessen = New System.Windows.Forms.Button()
        Me.cmdQuittierungAufheben = New System.Windows.Forms.Button()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.pPlan = New System.Windows.Forms.Panel()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.pStatus = New System.Windows.Forms.Panel()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.pPlanBestand = New System.Windows.Forms.Panel()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.tbBeteiligte = New System.Windows.Forms.TextBox()
        Me.IpaBeteiligte = New System.Windows.Forms.PictureBox()
        Me.tbBezeichnung = New System.Windows.Forms.TextBox()
        Me.dtpProjektbeginn = New System.Windows.Forms.DateTimePicker()
        Me.dtpProjektende = New System.Windows.Forms.DateTimePicker()
        Me.dtpBeginn = New System.Windows.Forms.DateTimePicker()
        Me.dtpEnde = New System.Windows.Forms.DateTimePicker()
        Me.imgBauleiter = New System.Windows.Forms.PictureBox()
        Me.tbBauleiter = New System.Windows.Forms.TextBox()
        Me.tbGruppierung = New System.Windows.Forms.TextBox()
        Me.cmdStatus = New System.Windows.Forms.Button()
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.imgProjektleiter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgKagegorie, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        CType(Me.IpaBeteiligte, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgBauleiter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.AutoScroll = True
        Me.TableLayoutPanel1.ColumnCount = 9
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 131.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 123.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 44.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 101.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 117.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 132.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 10.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.Panel4, 0, 12)
        Me.TableLayoutPanel1.Controls.Add(Me.lbUeberschrift, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Label3, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.Label5, 4, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.Label6, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.Label7, 4, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.Label8, 0, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.Label9, 4, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.Label4, 0, 7)
        Me.TableLayoutPanel1.Controls.Add(Me.Label10, 4, 7)
        Me.TableLayoutPanel1.Controls.Add(Me.Label13, 0, 9)
        Me.TableLayoutPanel1.Controls.Add(Me.Label12, 0, 8)
        Me.TableLayoutPanel1.Controls.Add(Me.tbProjektleiter, 1, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.lbProjektnr, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.lbStatus, 1, 8)
        Me.TableLayoutPanel1.Controls.Add(Me.imgProjektleiter, 3, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.pBezug, 1, 9)
        Me.TableLayoutPanel1.Controls.Add(Me.lbFmsBearbeiter, 1, 7)
        Me.TableLayoutPanel1.Controls.Add(Me.lbueberschrift2, 0, 13)
        Me.TableLayoutPanel1.Controls.Add(Me.cmbLangtext, 1, 14)
        Me.TableLayoutPanel1.Controls.Add(Me.cmbInhalte, 4, 14)
        Me.TableLayoutPanel1.Controls.Add(Me.Label2, 0, 14)
        Me.TableLayoutPanel1.Controls.Add(Me.dgKagegorie, 0, 16)
        Me.TableLayoutPanel1.Controls.Add(Me.Label1, 0, 18)
        Me.TableLayoutPanel1.Controls.Add(Me.tbBemerkung, 1, 18)
        Me.TableLayoutPanel1.Controls.Add(Me.lbuebernahme, 0, 20)
        Me.TableLayoutPanel1.Controls.Add(Me.Label11, 1, 21)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel2, 0, 19)
        Me.TableLayoutPanel1.Controls.Add(Me.Label15, 4, 9)
        Me.TableLayoutPanel1.Controls.Add(Me.PBaubeschreibung, 5, 9)
        Me.TableLayoutPanel1.Controls.Add(Me.cmdAddKat, 7, 14)
        Me.TableLayoutPanel1.Controls.Add(Me.Label17, 4, 8)
        Me.TableLayoutPanel1.Controls.Add(Me.lbDauer, 5, 8)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel1, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel2, 0, 22)
        Me.TableLayoutPanel1.Controls.Add(Me.Label14, 0, 10)
        Me.TableLayoutPanel1.Controls.Add(Me.pPlan, 1, 10)
        Me.TableLayoutPanel1.Controls.Add(Me.Label16, 4, 10)
        Me.TableLayoutPanel1.Controls.Add(Me.pStatus, 5, 10)
        Me.TableLayoutPanel1.Controls.Add(Me.Label18, 0, 11)
        Me.TableLayoutPanel1.Controls.Add(Me.pPlanBestand, 1, 11)
        Me.TableLayoutPanel1.Controls.Add(Me.Label19, 0, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.Label20, 4, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.Label21, 0, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.tbBeteiligte, 1, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.IpaBeteiligte, 7, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.tbBezeichnung, 5, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.dtpProjektbeginn, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.dtpProjektende, 5, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.dtpBeginn, 1, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.dtpEnde, 5, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.imgBauleiter, 7, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.tbBauleiter, 5, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.tbGruppierung, 5, 7)
        Me.TableLayoutPanel1.Controls.Add(Me.cmdStatus, 6, 10)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 23
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 10.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 50.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 10.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 36.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 32.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 10.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 10.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 75.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 35.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 35.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(782, 733)
        Me.TableLayoutPanel1.TabIndex = 71
        '
        'Panel4
        '
        Me.Panel4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel4.BackColor = System.Drawing.Color.Red
        Me.TableLayoutPanel1.SetColumnSpan(Me.Panel4, 9)
        Me.Panel4.Location = New System.Drawing.Point(3, 339)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(776, 3)
        Me.Panel4.TabIndex = 79
        '
        'lbUeberschrift
        '
        Me.lbUeberschrift.AutoSize = True
        Me.TableLayoutPanel1.SetColumnSpan(Me.lbUeberschrift, 8)
        Me.lbUeberschrift.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbUeberschrift.Location = New System.Drawing.Point(3, 8)
        Me.lbUeberschrift.Margin = New System.Windows.Forms.Padding(3, 8, 3, 0)
        Me.lbUeberschrift.Name = "lbUeberschrift"
        Me.lbUeberschrift.Size = New System.Drawing.Size(125, 22)
        Me.lbUeberschrift.TabIndex = 70
        Me.lbUeberschrift.Text = "lbueberschrift"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(3, 45)
        Me.Label3.Margin = New System.Windows.Forms.Padding(3, 5, 3, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(54, 13)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "ProjektNr."
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(363, 45)
        Me.Label5.Margin = New System.Windows.Forms.Padding(3, 5, 3, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(69, 13)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Bezeichnung"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(3, 75)
        Me.Label6.Margin = New System.Windows.Forms.Padding(3, 5, 3, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(72, 13)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Projektbeginn"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(363, 75)
        Me.Label7.Margin = New System.Windows.Forms.Padding(3, 5, 3, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(64, 13)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "Projektende"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(3, 135)
        Me.Label8.Margin = New System.Windows.Forms.Padding(3, 5, 3, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(62, 13)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "Projektleiter"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(363, 135)
        Me.Label9.Margin = New System.Windows.Forms.Padding(3, 5, 3, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(85, 13)
        Me.Label9.TabIndex = 0
        Me.Label9.Text = "Bauprojektsleiter"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(3, 215)
        Me.Label4.Margin = New System.Windows.Forms.Padding(3, 5, 3, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(118, 13)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "CAD-Projektsbetreuung"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(363, 215)
        Me.Label10.Margin = New System.Windows.Forms.Padding(3, 5, 3, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(65, 13)
        Me.Label10.TabIndex = 0
        Me.Label10.Text = "Gruppierung"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(3, 265)
        Me.Label13.Margin = New System.Windows.Forms.Padding(3, 5, 3, 0)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(102, 13)
        Me.Label13.TabIndex = 0
        Me.Label13.Text = "Bezugsgrößen vorh."
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(3, 240)
        Me.Label12.Margin = New System.Windows.Forms.Padding(3, 5, 3, 0)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(37, 13)
        Me.Label12.TabIndex = 0
        Me.Label12.Text = "Status"
        '
        'tbProjektleiter
        '
        Me.tbProjektleiter.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbProjektleiter.BackColor = System.Drawing.SystemColors.Window
        Me.TableLayoutPanel1.SetColumnSpan(Me.tbProjektleiter, 2)
        Me.tbProjektleiter.Location = New System.Drawing.Point(134, 133)
        Me.tbProjektleiter.Name = "tbProjektleiter"
        Me.tbProjektleiter.ReadOnly = True
        Me.tbProjektleiter.Size = New System.Drawing.Size(179, 20)
        Me.tbProjektleiter.TabIndex = 1
        '
        'lbProjektnr
        '
        Me.lbProjektnr.AutoSize = True
        Me.TableLayoutPanel1.SetColumnSpan(Me.lbProjektnr, 2)
        Me.lbProjektnr.Location = New System.Drawing.Point(134, 45)
        Me.lbProjektnr.Margin = New System.Windows.Forms.Padding(3, 5, 3, 0)
        Me.lbProjektnr.Name = "lbProjektnr"
        Me.lbProjektnr.Size = New System.Drawing.Size(57, 13)
        Me.lbProjektnr.TabIndex = 2
        Me.lbProjektnr.Text = "lbProjektnr"
        '
        'lbStatus
        '
        Me.lbStatus.AutoSize = True
        Me.TableLayoutPanel1.SetColumnSpan(Me.lbStatus, 2)
        Me.lbStatus.Location = New System.Drawing.Point(134, 240)
        Me.lbStatus.Margin = New System.Windows.Forms.Padding(3, 5, 3, 0)
        Me.lbStatus.Name = "lbStatus"
        Me.lbStatus.Size = New System.Drawing.Size(45, 13)
        Me.lbStatus.TabIndex = 2
        Me.lbStatus.Text = "lbStatus"
        '
        'imgProjektleiter
        '
        Me.imgProjektleiter.Image = CType(resources.GetObject("imgProjektleiter.Image"), System.Drawing.Image)
        Me.imgProjektleiter.Location = New System.Drawing.Point(319, 133)
        Me.imgProjektleiter.Name = "imgProjektleiter"
        Me.imgProjektleiter.Size = New System.Drawing.Size(21, 20)
        Me.imgProjektleiter.TabIndex = 5
        Me.imgProjektleiter.TabStop = False
        '
        'pBezug
        '
        Me.pBezug.Location = New System.Drawing.Point(136, 263)
        Me.pBezug.Margin = New System.Windows.Forms.Padding(5, 3, 3, 3)
        Me.pBezug.Name = "pBezug"
        Me.pBezug.Size = New System.Drawing.Size(12, 12)
        Me.pBezug.TabIndex = 6
        '
        'lbFmsBearbeiter
        '
        Me.lbFmsBearbeiter.AutoSize = True
        Me.TableLayoutPanel1.SetColumnSpan(Me.lbFmsBearbeiter, 3)
        Me.lbFmsBearbeiter.Location = New System.Drawing.Point(134, 215)
        Me.lbFmsBearbeiter.Margin = New System.Windows.Forms.Padding(3, 5, 3, 0)
        Me.lbFmsBearbeiter.Name = "lbFmsBearbeiter"
        Me.lbFmsBearbeiter.Size = New System.Drawing.Size(82, 13)
        Me.lbFmsBearbeiter.TabIndex = 7
        Me.lbFmsBearbeiter.Text = "lbFmsBearbeiter"
        '
        'lbueberschrift2
        '
        Me.lbueberschrift2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbueberschrift2.AutoSize = True
        Me.TableLayoutPanel1.SetColumnSpan(Me.lbueberschrift2, 4)
        Me.lbueberschrift2.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbueberschrift2.Location = New System.Drawing.Point(3, 359)
        Me.lbueberschrift2.Margin = New System.Windows.Forms.Padding(3, 8, 3, 0)
        Me.lbueberschrift2.Name = "lbueberschrift2"
        Me.lbueberschrift2.Size = New System.Drawing.Size(354, 22)
        Me.lbueberschrift2.TabIndex = 67
        Me.lbueberschrift2.Text = "lbueberschrift2"
        '
        'cmbLangtext
        '
        Me.cmbLangtext.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.SetColumnSpan(Me.cmbLangtext, 2)
        Me.cmbLangtext.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLangtext.FormattingEnabled = True
        Me.cmbLangtext.Location = New System.Drawing.Point(134, 389)
        Me.cmbLangtext.Name = "cmbLangtext"
        Me.cmbLangtext.Size = New System.Drawing.Size(179, 21)
        Me.cmbLangtext.TabIndex = 68
        '
        'cmbInhalte
        '
        Me.cmbInhalte.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.SetColumnSpan(Me.cmbInhalte, 3)
        Me.cmbInhalte.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbInhalte.FormattingEnabled = True
        Me.cmbInhalte.Location = New System.Drawing.Point(363, 389)
        Me.cmbInhalte.Name = "cmbInhalte"
        Me.cmbInhalte.Size = New System.Drawing.Size(274, 21)
        Me.cmbInhalte.TabIndex = 69
        '
        'Label2
        '
        Me.Label2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(3, 400)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(125, 13)
        Me.Label2.TabIndex = 72
        Me.Label2.Text = "Kategorien"
        '
        'dgKagegorie
        '
        Me.dgKagegorie.AllowUserToAddRows = False
        Me.dgKagegorie.AllowUserToDeleteRows = False
        Me.dgKagegorie.AllowUserToResizeRows = False
        Me.dgKagegorie.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgKagegorie.BackgroundColor = System.Drawing.Color.White
        Me.dgKagegorie.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(185, Byte), Integer), CType(CType(151, Byte), Integer))
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(185, Byte), Integer), CType(CType(151, Byte), Integer))
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgKagegorie.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.dgKagegorie.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.TableLayoutPanel1.SetColumnSpan(Me.dgKagegorie, 8)
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.Color.Khaki
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgKagegorie.DefaultCellStyle = DataGridViewCellStyle5
        Me.dgKagegorie.EnableHeadersVisualStyles = False
        Me.dgKagegorie.Location = New System.Drawing.Point(6, 423)
        Me.dgKagegorie.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.dgKagegorie.MultiSelect = False
        Me.dgKagegorie.Name = "dgKagegorie"
        Me.dgKagegorie.RowHeadersWidth = 25
        Me.dgKagegorie.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.dgKagegorie.ShowEditingIcon = False
        Me.dgKagegorie.Size = New System.Drawing.Size(760, 100)
        Me.dgKagegorie.TabIndex = 8
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 538)
        Me.Label1.Margin = New System.Windows.Forms.Padding(3, 5, 3, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(115, 13)
        Me.Label1.TabIndex = 74
        Me.Label1.Text = "Allgemeine Bemerkung"
        '
        'tbBemerkung
        '
        Me.tbBemerkung.Anchor = CType(((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right)), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.SetColumnSpan(Me.tbBemerkung, 7)
        Me.tbBemerkung.Location = New System.Drawing.Point(134, 536)
        Me.tbBemerkung.MaxLength = 3999
        Me.tbBemerkung.Multiline = True
        Me.tbBemerkung.Name = "tbBemerkung"
        Me.tbBemerkung.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.tbBemerkung.Size = New System.Drawing.Size(635, 69)
        Me.tbBemerkung.TabIndex = 75
        '
        'lbuebernahme
        '
        Me.lbuebernahme.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lbuebernahme.AutoSize = True
        Me.TableLayoutPanel1.SetColumnSpan(Me.lbuebernahme, 2)
        Me.lbuebernahme.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbuebernahme.Location = New System.Drawing.Point(3, 641)
        Me.lbuebernahme.Margin = New System.Windows.Forms.Padding(3, 10, 3, 0)
        Me.lbuebernahme.Name = "lbuebernahme"
        Me.lbuebernahme.Size = New System.Drawing.Size(185, 22)
        Me.lbuebernahme.TabIndex = 78
        Me.lbuebernahme.Text = "Übernahmeerklärung"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.TableLayoutPanel1.SetColumnSpan(Me.Label11, 6)
        Me.Label11.Location = New System.Drawing.Point(134, 668)
        Me.Label11.Margin = New System.Windows.Forms.Padding(3, 5, 3, 0)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(348, 13)
        Me.Label11.TabIndex = 77
        Me.Label11.Text = "Die Baubeschreibung wurde vollständig eingegeben und abgeschlossen"
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel2.BackColor = System.Drawing.Color.Red
        Me.TableLayoutPanel1.SetColumnSpan(Me.Panel2, 9)
        Me.Panel2.Controls.Add(Me.Panel3)
        Me.Panel2.Location = New System.Drawing.Point(3, 622)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(776, 3)
        Me.Panel2.TabIndex = 66
        '
        'Panel3
        '
        Me.Panel3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel3.BackColor = System.Drawing.Color.Red
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(776, 3)
        Me.Panel3.TabIndex = 67
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(363, 265)
        Me.Label15.Margin = New System.Windows.Forms.Padding(3, 5, 3, 0)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(90, 13)
        Me.Label15.TabIndex = 80
        Me.Label15.Text = "Baubeschreibung"
        '
        'PBaubeschreibung
        '
        Me.PBaubeschreibung.Location = New System.Drawing.Point(466, 263)
        Me.PBaubeschreibung.Margin = New System.Windows.Forms.Padding(5, 3, 3, 3)
        Me.PBaubeschreibung.Name = "PBaubeschreibung"
        Me.PBaubeschreibung.Size = New System.Drawing.Size(12, 12)
        Me.PBaubeschreibung.TabIndex = 81
        '
        'cmdAddKat
        '
        Me.cmdAddKat.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdAddKat.Location = New System.Drawing.Point(643, 389)
        Me.cmdAddKat.Name = "cmdAddKat"
        Me.cmdAddKat.Size = New System.Drawing.Size(126, 21)
        Me.cmdAddKat.TabIndex = 73
        Me.cmdAddKat.Text = "Kategorie hinzufügen"
        Me.cmdAddKat.UseVisualStyleBackColor = True
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(363, 240)
        Me.Label17.Margin = New System.Windows.Forms.Padding(3, 5, 3, 0)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(36, 13)
        Me.Label17.TabIndex = 85
        Me.Label17.Text = "Dauer"
        '
        'lbDauer
        '
        Me.lbDauer.AutoSize = True
        Me.lbDauer.Location = New System.Drawing.Point(464, 240)
        Me.lbDauer.Margin = New System.Windows.Forms.Padding(3, 5, 3, 0)
        Me.lbDauer.Name = "lbDauer"
        Me.lbDauer.Size = New System.Drawing.Size(44, 13)
        Me.lbDauer.TabIndex = 86
        Me.lbDauer.Text = "lbDauer"
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BackColor = System.Drawing.Color.Red
        Me.TableLayoutPanel1.SetColumnSpan(Me.Panel1, 8)
        Me.Panel1.Location = New System.Drawing.Point(3, 33)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(766, 3)
        Me.Panel1.TabIndex = 69
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel2.ColumnCount = 4
        Me.TableLayoutPanel1.SetColumnSpan(Me.TableLayoutPanel2, 8)
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 204.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 122.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 155.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 150.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.cmdClose, 3, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.cmdSave, 2, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.cmdAbschliessen, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.cmdQuittierungAufheben, 0, 0)
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(138, 686)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(631, 44)
        Me.TableLayoutPanel2.TabIndex = 76
        '
        'cmdClose
        '
        Me.cmdClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdClose.Image = CType(resources.GetObject("cmdClose.Image"), System.Drawing.Image)
        Me.cmdClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdClose.Location = New System.Drawing.Point(486, 18)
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
        Me.cmdSave.Location = New System.Drawing.Point(330, 18)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(148, 23)
        Me.cmdSave.TabIndex = 0
        Me.cmdSave.Text = "Änderungen Speichern"
        Me.cmdSave.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdSave.UseVisualStyleBackColor = True
        '
        'cmdAbschliessen
        '
        Me.cmdAbschliessen.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdAbschliessen.Location = New System.Drawing.Point(216, 18)
        Me.cmdAbschliessen.Name = "cmdAbschliessen"
        Me.cmdAbschliessen.Size = New System.Drawing.Size(107, 23)
        Me.cmdAbschliessen.TabIndex = 2
        Me.cmdAbschliessen.Text = "Quittierung"
        Me.cmdAbschliessen.UseVisualStyleBackColor = True
        '
        'cmdQuittierungAufheben
        '
        Me.cmdQuittierungAufheben.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdQuittierungAufheben.Location = New System.Drawing.Point(63, 18)
        Me.cmdQuittierungAufheben.Name = "cmdQuittierungAufheben"
        Me.cmdQuittierungAufheben.Size = New System.Drawing.Size(138, 23)
        Me.cmdQuittierungAufheben.TabIndex = 3
        Me.cmdQuittierungAufheben.Text = "Quittierung Aufheben"
        Me.cmdQuittierungAufheben.UseVisualStyleBackColor = True
        Me.cmdQuittierungAufheben.Visible = False
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(3, 290)
        Me.Label14.Margin = New System.Windows.Forms.Padding(3, 5, 3, 0)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(91, 13)
        Me.Label14.TabIndex = 0
        Me.Label14.Text = "Plandaten Projekt"
        '
        'pPlan
        '
        Me.pPlan.Location = New System.Drawing.Point(136, 288)
        Me.pPlan.Margin = New System.Windows.Forms.Padding(5, 3, 3, 3)
        Me.pPlan.Name = "pPlan"
        Me.pPlan.Size = New System.Drawing.Size(12, 12)
        Me.pPlan.TabIndex = 6
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(363, 290)
        Me.Label16.Margin = New System.Windows.Forms.Padding(3, 5, 3, 0)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(37, 13)
        Me.Label16.TabIndex = 0
        Me.Label16.Text = "Status"
        '
        'pStatus
        '
        Me.pStatus.Location = New System.Drawing.Point(466, 288)
        Me.pStatus.Margin = New System.Windows.Forms.Padding(5, 3, 3, 3)
        Me.pStatus.Name = "pStatus"
        Me.pStatus.Size = New System.Drawing.Size(12, 12)
        Me.pStatus.TabIndex = 84
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(3, 315)
        Me.Label18.Margin = New System.Windows.Forms.Padding(3, 5, 3, 0)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(97, 13)
        Me.Label18.TabIndex = 0
        Me.Label18.Text = "Plandaten Bestand"
        '
        'pPlanBestand
        '
        Me.pPlanBestand.Location = New System.Drawing.Point(136, 313)
        Me.pPlanBestand.Margin = New System.Windows.Forms.Padding(5, 3, 3, 3)
        Me.pPlanBestand.Name = "pPlanBestand"
        Me.pPlanBestand.Size = New System.Drawing.Size(12, 12)
        Me.pPlanBestand.TabIndex = 6
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(3, 105)
        Me.Label19.Margin = New System.Windows.Forms.Padding(3, 5, 3, 0)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(58, 13)
        Me.Label19.TabIndex = 0
        Me.Label19.Text = "Baubeginn"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(363, 105)
        Me.Label20.Margin = New System.Windows.Forms.Padding(3, 5, 3, 0)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(50, 13)
        Me.Label20.TabIndex = 0
        Me.Label20.Text = "Bauende"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(3, 165)
        Me.Label21.Margin = New System.Windows.Forms.Padding(3, 5, 3, 0)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(87, 13)
        Me.Label21.TabIndex = 0
        Me.Label21.Text = "Projektsbeteiligte"
        '
        'tbBeteiligte
        '
        Me.tbBeteiligte.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbBeteiligte.BackColor = System.Drawing.SystemColors.Window
        Me.TableLayoutPanel1.SetColumnSpan(Me.tbBeteiligte, 6)
        Me.tbBeteiligte.Location = New System.Drawing.Point(134, 163)
        Me.tbBeteiligte.Multiline = True
        Me.tbBeteiligte.Name = "tbBeteiligte"
        Me.tbBeteiligte.ReadOnly = True
        Me.tbBeteiligte.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.tbBeteiligte.Size = New System.Drawing.Size(503, 44)
        Me.tbBeteiligte.TabIndex = 88
        '
        'IpaBeteiligte
        '
        Me.IpaBeteiligte.Image = CType(resources.GetObject("IpaBeteiligte.Image"), System.Drawing.Image)
        Me.IpaBeteiligte.Location = New System.Drawing.Point(643, 163)
        Me.IpaBeteiligte.Name = "IpaBeteiligte"
        Me.IpaBeteiligte.Size = New System.Drawing.Size(21, 19)
        Me.IpaBeteiligte.TabIndex = 5
        Me.IpaBeteiligte.TabStop = False
        '
        'tbBezeichnung
        '
        Me.tbBezeichnung.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.SetColumnSpan(Me.tbBezeichnung, 3)
        Me.tbBezeichnung.Location = New System.Drawing.Point(464, 43)
        Me.tbBezeichnung.MaxLength = 150
        Me.tbBezeichnung.Name = "tbBezeichnung"
        Me.tbBezeichnung.Size = New System.Drawing.Size(305, 20)
        Me.tbBezeichnung.TabIndex = 89
        '
        'dtpProjektbeginn
        '
        Me.dtpProjektbeginn.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dtpProjektbeginn.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpProjektbeginn.Location = New System.Drawing.Point(138, 73)
        Me.dtpProjektbeginn.Name = "dtpProjektbeginn"
        Me.dtpProjektbeginn.Size = New System.Drawing.Size(113, 20)
        Me.dtpProjektbeginn.TabIndex = 90
        '
        'dtpProjektende
        '
        Me.dtpProjektende.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dtpProjektende.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpProjektende.Location = New System.Drawing.Point(468, 73)
        Me.dtpProjektende.Name = "dtpProjektende"
        Me.dtpProjektende.Size = New System.Drawing.Size(107, 20)
        Me.dtpProjektende.TabIndex = 91
        '
        'dtpBeginn
        '
        Me.dtpBeginn.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dtpBeginn.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpBeginn.Location = New System.Drawing.Point(138, 103)
        Me.dtpBeginn.MinDate = New Date(1990, 1, 1, 0, 0, 0, 0)
        Me.dtpBeginn.Name = "dtpBeginn"
        Me.dtpBeginn.ShowCheckBox = True
        Me.dtpBeginn.Size = New System.Drawing.Size(113, 20)
        Me.dtpBeginn.TabIndex = 3
        '
        'dtpEnde
        '
        Me.dtpEnde.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dtpEnde.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpEnde.Location = New System.Drawing.Point(464, 103)
        Me.dtpEnde.Name = "dtpEnde"
        Me.dtpEnde.ShowCheckBox = True
        Me.dtpEnde.Size = New System.Drawing.Size(111, 20)
        Me.dtpEnde.TabIndex = 4
        '
        'imgBauleiter
        '
        Me.imgBauleiter.Image = CType(resources.GetObject("imgBauleiter.Image"), System.Drawing.Image)
        Me.imgBauleiter.Location = New System.Drawing.Point(643, 133)
        Me.imgBauleiter.Name = "imgBauleiter"
        Me.imgBauleiter.Size = New System.Drawing.Size(21, 20)
        Me.imgBauleiter.TabIndex = 92
        Me.imgBauleiter.TabStop = False
        '
        'tbBauleiter
        '
        Me.tbBauleiter.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbBauleiter.BackColor = System.Drawing.SystemColors.Window
        Me.TableLayoutPanel1.SetColumnSpan(Me.tbBauleiter, 2)
        Me.tbBauleiter.Location = New System.Drawing.Point(464, 133)
        Me.tbBauleiter.Name = "tbBauleiter"
        Me.tbBauleiter.ReadOnly = True
        Me.tbBauleiter.Size = New System.Drawing.Size(173, 20)
        Me.tbBauleiter.TabIndex = 93
        '
        'tbGruppierung
        '
        Me.tbGruppierung.BackColor = System.Drawing.SystemColors.Window
        Me.tbGruppierung.Location = New System.Drawing.Point(464, 213)
        Me.tbGruppierung.Name = "tbGruppierung"
        Me.tbGruppierung.ReadOnly = True
        Me.tbGruppierung.Size = New System.Drawing.Size(100, 20)
        Me.tbGruppierung.TabIndex = 94
        '
        'cmdStatus
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.cmdStatus, 2)
        Me.cmdStatus.Location = New System.Drawing.Point(581, 288)
        Me.cmdStatus.Name = "cmdStatus"
        Me.TableLayoutPanel1.SetRowSpan(Me.cmdStatus, 2)
        Me.cmdStatus.Size = New System.Drawing.Size(152, 23)
        Me.cmdStatus.TabIndex = 95
        Me.cmdStatus.Text = "Status ändern"
        Me.cmdStatus.UseVisualStyleBackColor = True
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        '
        'ucBaubeschreibung
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Name = "ucBaubeschreibung"
        Me.Size = New System.Drawing.Size(782, 733)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        CType(Me.imgProjektleiter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgKagegorie, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        CType(Me.IpaBeteiligte, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgBauleiter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents cmdAddKat As System.Windows.Forms.Button
    Friend WithEvents cmdSave As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents tbProjektleiter As System.Windows.Forms.TextBox
    Friend WithEvents lbProjektnr As System.Windows.Forms.Label
    Friend WithEvents lbStatus As System.Windows.Forms.Label
    Friend WithEvents dtpBeginn As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpEnde As System.Windows.Forms.DateTimePicker
    Friend WithEvents imgProjektleiter As System.Windows.Forms.PictureBox
    Friend WithEvents pBezug As System.Windows.Forms.Panel
    Friend WithEvents pPlan As System.Windows.Forms.Panel
    Friend WithEvents lbFmsBearbeiter As System.Windows.Forms.Label
    Friend WithEvents lbueberschrift2 As System.Windows.Forms.Label
    Friend WithEvents cmbLangtext As System.Windows.Forms.ComboBox
    Friend WithEvents cmbInhalte As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents dgKagegorie As System.Windows.Forms.DataGridView
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lbUeberschrift As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents tbBemerkung As System.Windows.Forms.TextBox
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents cmdAbschliessen As System.Windows.Forms.Button
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents lbuebernahme As System.Windows.Forms.Label
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents PBaubeschreibung As System.Windows.Forms.Panel
    Friend WithEvents cmdQuittierungAufheben As System.Windows.Forms.Button
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents pStatus As System.Windows.Forms.Panel
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents lbDauer As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents pPlanBestand As System.Windows.Forms.Panel
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents tbBeteiligte As System.Windows.Forms.TextBox
    Friend WithEvents IpaBeteiligte As System.Windows.Forms.PictureBox
    Friend WithEvents tbBezeichnung As System.Windows.Forms.TextBox
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents dtpProjektbeginn As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpProjektende As System.Windows.Forms.DateTimePicker
    Friend WithEvents imgBauleiter As System.Windows.Forms.PictureBox
    Friend WithEvents tbBauleiter As System.Windows.Forms.TextBox
    Friend WithEvents tbGruppierung As System.Windows.Forms.TextBox
    Friend WithEvents cmdStatus As System.Windows.Forms.Button
End Class
