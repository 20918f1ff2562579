<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucKostenDef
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucKostenDef))
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.cmdAbschliessen = New System.Windows.Forms.Button()
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.lbID1 = New System.Windows.Forms.Label()
        Me.cmbID1 = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmbID2 = New System.Windows.Forms.ComboBox()
        Me.cmdAdd2 = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cmbProjektnr = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.tbVerantwortlicher = New System.Windows.Forms.TextBox()
        Me.tbGruppierung = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.tbProjektbez = New System.Windows.Forms.TextBox()
        Me.tbID1Bez = New System.Windows.Forms.TextBox()
        Me.tbID2Bez = New System.Windows.Forms.TextBox()
        Me.cmdIpaSelect = New System.Windows.Forms.Button()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.SuspendLayout()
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
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(367, 330)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(292, 29)
        Me.TableLayoutPanel2.TabIndex = 137
        '
        'cmdAbschliessen
        '
        Me.cmdAbschliessen.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdAbschliessen.Location = New System.Drawing.Point(20, 3)
        Me.cmdAbschliessen.Name = "cmdAbschliessen"
        Me.cmdAbschliessen.Size = New System.Drawing.Size(82, 23)
        Me.cmdAbschliessen.TabIndex = 15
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
        Me.cmdSave.TabIndex = 0
        Me.cmdSave.Text = "Speichern"
        Me.cmdSave.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdSave.UseVisualStyleBackColor = True
        Me.cmdSave.Visible = False
        '
        'cmdClose
        '
        Me.cmdClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdClose.Location = New System.Drawing.Point(214, 3)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(75, 23)
        Me.cmdClose.TabIndex = 1
        Me.cmdClose.Text = "Abbrechen"
        Me.cmdClose.UseVisualStyleBackColor = True
        '
        'lbID1
        '
        Me.lbID1.AutoSize = True
        Me.lbID1.Location = New System.Drawing.Point(-1, 60)
        Me.lbID1.Name = "lbID1"
        Me.lbID1.Size = New System.Drawing.Size(24, 13)
        Me.lbID1.TabIndex = 138
        Me.lbID1.Text = "ID1"
        '
        'cmbID1
        '
        Me.cmbID1.FormattingEnabled = True
        Me.cmbID1.Location = New System.Drawing.Point(55, 57)
        Me.cmbID1.Name = "cmbID1"
        Me.cmbID1.Size = New System.Drawing.Size(205, 21)
        Me.cmbID1.TabIndex = 139
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(-1, 87)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(24, 13)
        Me.Label3.TabIndex = 138
        Me.Label3.Text = "ID2"
        '
        'cmbID2
        '
        Me.cmbID2.FormattingEnabled = True
        Me.cmbID2.Location = New System.Drawing.Point(55, 84)
        Me.cmbID2.Name = "cmbID2"
        Me.cmbID2.Size = New System.Drawing.Size(205, 21)
        Me.cmbID2.TabIndex = 139
        '
        'cmdAdd2
        '
        Me.cmdAdd2.Location = New System.Drawing.Point(500, 131)
        Me.cmdAdd2.Name = "cmdAdd2"
        Me.cmdAdd2.Size = New System.Drawing.Size(75, 23)
        Me.cmdAdd2.TabIndex = 140
        Me.cmdAdd2.Text = "hinzufügen"
        Me.cmdAdd2.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(-1, 33)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(49, 13)
        Me.Label4.TabIndex = 138
        Me.Label4.Text = "Projektnr"
        '
        'cmbProjektnr
        '
        Me.cmbProjektnr.FormattingEnabled = True
        Me.cmbProjektnr.Location = New System.Drawing.Point(55, 30)
        Me.cmbProjektnr.Name = "cmbProjektnr"
        Me.cmbProjektnr.Size = New System.Drawing.Size(205, 21)
        Me.cmbProjektnr.TabIndex = 139
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(267, 60)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(69, 13)
        Me.Label1.TabIndex = 144
        Me.Label1.Text = "Bezeichnung"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(267, 89)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(69, 13)
        Me.Label2.TabIndex = 144
        Me.Label2.Text = "Bezeichnung"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(2, 114)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(83, 13)
        Me.Label5.TabIndex = 145
        Me.Label5.Text = "Verantwortlicher"
        '
        'tbVerantwortlicher
        '
        Me.tbVerantwortlicher.Location = New System.Drawing.Point(91, 111)
        Me.tbVerantwortlicher.Name = "tbVerantwortlicher"
        Me.tbVerantwortlicher.Size = New System.Drawing.Size(306, 20)
        Me.tbVerantwortlicher.TabIndex = 146
        '
        'tbGruppierung
        '
        Me.tbGruppierung.Location = New System.Drawing.Point(91, 138)
        Me.tbGruppierung.Name = "tbGruppierung"
        Me.tbGruppierung.Size = New System.Drawing.Size(168, 20)
        Me.tbGruppierung.TabIndex = 147
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(2, 141)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(65, 13)
        Me.Label6.TabIndex = 148
        Me.Label6.Text = "Gruppierung"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(270, 37)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(57, 13)
        Me.Label7.TabIndex = 149
        Me.Label7.Text = "Projektbez"
        '
        'tbProjektbez
        '
        Me.tbProjektbez.Location = New System.Drawing.Point(352, 33)
        Me.tbProjektbez.Name = "tbProjektbez"
        Me.tbProjektbez.Size = New System.Drawing.Size(223, 20)
        Me.tbProjektbez.TabIndex = 150
        '
        'tbID1Bez
        '
        Me.tbID1Bez.Location = New System.Drawing.Point(352, 60)
        Me.tbID1Bez.Name = "tbID1Bez"
        Me.tbID1Bez.Size = New System.Drawing.Size(223, 20)
        Me.tbID1Bez.TabIndex = 151
        '
        'tbID2Bez
        '
        Me.tbID2Bez.Location = New System.Drawing.Point(352, 85)
        Me.tbID2Bez.Name = "tbID2Bez"
        Me.tbID2Bez.Size = New System.Drawing.Size(223, 20)
        Me.tbID2Bez.TabIndex = 151
        '
        'cmdIpaSelect
        '
        Me.cmdIpaSelect.AutoSize = True
        Me.cmdIpaSelect.BackgroundImage = CType(resources.GetObject("cmdIpaSelect.BackgroundImage"), System.Drawing.Image)
        Me.cmdIpaSelect.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.cmdIpaSelect.FlatAppearance.BorderSize = 0
        Me.cmdIpaSelect.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdIpaSelect.ImageKey = "(Keine)"
        Me.cmdIpaSelect.Location = New System.Drawing.Point(403, 112)
        Me.cmdIpaSelect.MinimumSize = New System.Drawing.Size(21, 17)
        Me.cmdIpaSelect.Name = "cmdIpaSelect"
        Me.cmdIpaSelect.Size = New System.Drawing.Size(21, 17)
        Me.cmdIpaSelect.TabIndex = 152
        Me.cmdIpaSelect.UseVisualStyleBackColor = True
        '
        'ucKostenDef
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ControlLight
        Me.Controls.Add(Me.cmdIpaSelect)
        Me.Controls.Add(Me.tbID2Bez)
        Me.Controls.Add(Me.tbID1Bez)
        Me.Controls.Add(Me.tbProjektbez)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.tbGruppierung)
        Me.Controls.Add(Me.tbVerantwortlicher)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cmdAdd2)
        Me.Controls.Add(Me.cmbProjektnr)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.cmbID2)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.cmbID1)
        Me.Controls.Add(Me.lbID1)
        Me.Controls.Add(Me.TableLayoutPanel2)
        Me.Name = "ucKostenDef"
        Me.Size = New System.Drawing.Size(662, 372)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents cmdAbschliessen As System.Windows.Forms.Button
    Friend WithEvents cmdSave As System.Windows.Forms.Button
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents lbID1 As System.Windows.Forms.Label
    Friend WithEvents cmbID1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmbID2 As System.Windows.Forms.ComboBox
    Friend WithEvents cmdAdd2 As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmbProjektnr As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents tbVerantwortlicher As System.Windows.Forms.TextBox
    Friend WithEvents tbGruppierung As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents tbProjektbez As System.Windows.Forms.TextBox
    Friend WithEvents tbID1Bez As System.Windows.Forms.TextBox
    Friend WithEvents tbID2Bez As System.Windows.Forms.TextBox
    Friend WithEvents cmdIpaSelect As System.Windows.Forms.Button

End Class
