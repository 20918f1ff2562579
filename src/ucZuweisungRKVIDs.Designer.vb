<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucZuweisungRKVIDs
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.dgZuweisungen = New System.Windows.Forms.DataGridView()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.cmdZuweisung = New System.Windows.Forms.Button()
        CType(Me.dgZuweisungen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'dgZuweisungen
        '
        Me.dgZuweisungen.AllowUserToAddRows = False
        Me.dgZuweisungen.AllowUserToDeleteRows = False
        Me.dgZuweisungen.BackgroundColor = System.Drawing.Color.White
        Me.dgZuweisungen.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgZuweisungen.Name = "dgZuweisungen"
        Me.dgZuweisungen.ReadOnly = True
        Me.dgZuweisungen.RowHeadersVisible = False
        Me.dgZuweisungen.TabIndex = 0
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.cmdZuweisung)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(600, 30)
        Me.Panel2.TabIndex = 1
        '
        'cmdZuweisung
        '
        Me.cmdZuweisung.Location = New System.Drawing.Point(3, 3)
        Me.cmdZuweisung.Name = "cmdZuweisung"
        Me.cmdZuweisung.Size = New System.Drawing.Size(220, 23)
        Me.cmdZuweisung.TabIndex = 0
        Me.cmdZuweisung.Text = "Markierte Elemente zuweisen"
        Me.cmdZuweisung.UseVisualStyleBackColor = True
        '
        'ucZuweisungRKVIDs
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.dgZuweisungen)
        Me.Controls.Add(Me.Panel2)
        Me.Name = "ucZuweisungRKVIDs"
        Me.Size = New System.Drawing.Size(600, 400)
        CType(Me.dgZuweisungen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents dgZuweisungen As System.Windows.Forms.DataGridView
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents cmdZuweisung As System.Windows.Forms.Button
End Class
