<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucMilestones
    Inherits System.Windows.Forms.UserControl

    'UserControl1 überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucMilestones))
        Me.dgMilestones = New System.Windows.Forms.DataGridView()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CalendarColumn1 = New GarlaRen.CalendarColumn()
        Me.colChecked = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colMILESTONE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCONDITION = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colINPUT_ASSISTANCE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colMIN = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colMAX = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDESCRIPTION = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDueDate = New GarlaRen.CalendarColumn()
        Me.colParentUID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colFill = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.dgMilestones, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'dgMilestones
        '
        Me.dgMilestones.AllowUserToAddRows = False
        Me.dgMilestones.AllowUserToDeleteRows = False
        Me.dgMilestones.AllowUserToResizeRows = False
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.Cornsilk
        Me.dgMilestones.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle2
        Me.dgMilestones.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.dgMilestones.BackgroundColor = System.Drawing.Color.White
        Me.dgMilestones.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(185, Byte), Integer), CType(CType(151, Byte), Integer))
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(185, Byte), Integer), CType(CType(151, Byte), Integer))
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgMilestones.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.dgMilestones.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgMilestones.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colChecked, Me.colMILESTONE, Me.colCONDITION, Me.colINPUT_ASSISTANCE, Me.colMIN, Me.colMAX, Me.colDESCRIPTION, Me.colDueDate, Me.colParentUID, Me.colFill})
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.Khaki
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgMilestones.DefaultCellStyle = DataGridViewCellStyle1
        Me.dgMilestones.EnableHeadersVisualStyles = False
        Me.dgMilestones.Location = New System.Drawing.Point(0, 0)
        Me.dgMilestones.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.dgMilestones.MultiSelect = False
        Me.dgMilestones.Name = "dgMilestones"
        Me.dgMilestones.RowHeadersWidth = 25
        Me.dgMilestones.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.dgMilestones.ShowEditingIcon = False
        Me.dgMilestones.Size = New System.Drawing.Size(877, 480)
        Me.dgMilestones.TabIndex = 5
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel2.ColumnCount = 2
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 90.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.cmdSave, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.cmdClose, 1, 0)
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(701, 483)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(173, 29)
        Me.TableLayoutPanel2.TabIndex = 166
        '
        'cmdSave
        '
        Me.cmdSave.Enabled = False
        Me.cmdSave.Image = CType(resources.GetObject("cmdSave.Image"), System.Drawing.Image)
        Me.cmdSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdSave.Location = New System.Drawing.Point(3, 3)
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
        Me.cmdClose.Location = New System.Drawing.Point(95, 3)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(75, 23)
        Me.cmdClose.TabIndex = 2
        Me.cmdClose.Text = "Abbrechen"
        Me.cmdClose.UseVisualStyleBackColor = True
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.DataPropertyName = "MILESTONE"
        Me.DataGridViewTextBoxColumn1.HeaderText = "Meilenstein"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.DataPropertyName = "CONDITION"
        Me.DataGridViewTextBoxColumn2.HeaderText = "Bedingung "
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.ReadOnly = True
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.DataPropertyName = "INPUT_ASSISTANCE"
        Me.DataGridViewTextBoxColumn3.HeaderText = "Eingabehilfe "
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.ReadOnly = True
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.DataPropertyName = "MIN"
        Me.DataGridViewTextBoxColumn4.HeaderText = "Min"
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        Me.DataGridViewTextBoxColumn4.ReadOnly = True
        '
        'DataGridViewTextBoxColumn5
        '
        Me.DataGridViewTextBoxColumn5.DataPropertyName = "MAX"
        Me.DataGridViewTextBoxColumn5.HeaderText = "Max"
        Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        Me.DataGridViewTextBoxColumn5.ReadOnly = True
        '
        'DataGridViewTextBoxColumn6
        '
        Me.DataGridViewTextBoxColumn6.DataPropertyName = "DESCRIPTION"
        Me.DataGridViewTextBoxColumn6.HeaderText = "Beschreibung"
        Me.DataGridViewTextBoxColumn6.Name = "DataGridViewTextBoxColumn6"
        Me.DataGridViewTextBoxColumn6.ReadOnly = True
        '
        'CalendarColumn1
        '
        Me.CalendarColumn1.DataPropertyName = "DUE_DATE"
        Me.CalendarColumn1.HeaderText = "Zieldatum"
        Me.CalendarColumn1.Name = "CalendarColumn1"
        Me.CalendarColumn1.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.CalendarColumn1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'colChecked
        '
        Me.colChecked.DataPropertyName = "Checked"
        Me.colChecked.HeaderText = "Zuweisung"
        Me.colChecked.Name = "colChecked"
        Me.colChecked.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colChecked.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'colMILESTONE
        '
        Me.colMILESTONE.DataPropertyName = "DisplayName"
        Me.colMILESTONE.HeaderText = "Meilenstein"
        Me.colMILESTONE.Name = "colMILESTONE"
        Me.colMILESTONE.ReadOnly = True
        '
        'colCONDITION
        '
        Me.colCONDITION.DataPropertyName = "CONDITION"
        Me.colCONDITION.HeaderText = "Bedingung "
        Me.colCONDITION.Name = "colCONDITION"
        Me.colCONDITION.ReadOnly = True
        '
        'colINPUT_ASSISTANCE
        '
        Me.colINPUT_ASSISTANCE.DataPropertyName = "INPUT_ASSISTANCE"
        Me.colINPUT_ASSISTANCE.HeaderText = "Eingabehilfe "
        Me.colINPUT_ASSISTANCE.Name = "colINPUT_ASSISTANCE"
        Me.colINPUT_ASSISTANCE.ReadOnly = True
        '
        'colMIN
        '
        Me.colMIN.DataPropertyName = "MIN"
        Me.colMIN.HeaderText = "Tage vor/nach"
        Me.colMIN.Name = "colMIN"
        Me.colMIN.ReadOnly = True
        '
        'colMAX
        '
        Me.colMAX.DataPropertyName = "MAX"
        Me.colMAX.HeaderText = "Max"
        Me.colMAX.Name = "colMAX"
        Me.colMAX.ReadOnly = True
        Me.colMAX.Visible = False
        '
        'colDESCRIPTION
        '
        Me.colDESCRIPTION.DataPropertyName = "DESCRIPTION"
        Me.colDESCRIPTION.HeaderText = "Beschreibung"
        Me.colDESCRIPTION.Name = "colDESCRIPTION"
        Me.colDESCRIPTION.ReadOnly = True
        '
        'colDueDate
        '
        Me.colDueDate.DataPropertyName = "DUE_DATE"
        Me.colDueDate.HeaderText = "Zieldatum"
        Me.colDueDate.Name = "colDueDate"
        Me.colDueDate.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colDueDate.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'colParentUID
        '
        Me.colParentUID.DataPropertyName = "PARENT_UID"
        Me.colParentUID.HeaderText = ""
        Me.colParentUID.Name = "colParentUID"
        Me.colParentUID.ReadOnly = True
        Me.colParentUID.Visible = False
        '
        'colFill
        '
        Me.colFill.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colFill.HeaderText = ""
        Me.colFill.Name = "colFill"
        Me.colFill.ReadOnly = True
        '
        'ucMilestones
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TableLayoutPanel2)
        Me.Controls.Add(Me.dgMilestones)
        Me.Name = "ucMilestones"
        Me.Size = New System.Drawing.Size(877, 515)
        CType(Me.dgMilestones, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents dgMilestones As DataGridView
    Friend WithEvents TableLayoutPanel2 As TableLayoutPanel
    Friend WithEvents cmdSave As Button
    Friend WithEvents cmdClose As Button
    Friend WithEvents DataGridViewTextBoxColumn1 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn4 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn5 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn6 As DataGridViewTextBoxColumn
    Friend WithEvents CalendarColumn1 As CalendarColumn
    Friend WithEvents colChecked As DataGridViewCheckBoxColumn
    Friend WithEvents colMILESTONE As DataGridViewTextBoxColumn
    Friend WithEvents colCONDITION As DataGridViewTextBoxColumn
    Friend WithEvents colINPUT_ASSISTANCE As DataGridViewTextBoxColumn
    Friend WithEvents colMIN As DataGridViewTextBoxColumn
    Friend WithEvents colMAX As DataGridViewTextBoxColumn
    Friend WithEvents colDESCRIPTION As DataGridViewTextBoxColumn
    Friend WithEvents colDueDate As CalendarColumn
    Friend WithEvents colParentUID As DataGridViewTextBoxColumn
    Friend WithEvents colFill As DataGridViewTextBoxColumn
End Class
