' Declares the layout panels, text boxes, numeric pickers, grid, buttons and labels of a Windows
' Forms user control, together with the private state fields and two public events that the rest
' of the class works with. Dispose releases the designer's component container before handing off
' to the base control. The fields hold a data source, two DataTable objects, string keys, a
' security policy, a plug-in manager and project identifiers, while DarfgewechseltWerden is shared
' by every instance of the control.
Imports TORTERIO.PlugInLib

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class ucStammdaten
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally makes sure the base UserControl is still disposed even if releasing the
        ' component container throws.
        Try
            ' Components are released only on an explicit Dispose call, not from finalization, and
            ' only when a container has been assigned.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Runs on both the disposing and the finalizing path so the base control can free its
            ' window handle and child controls.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declaring each control WithEvents lets handlers in the class attach through Handles clauses;
    ''' assigning a new object to one of these fields moves those handlers to it.
    ''' </summary>
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lbUeberschrift As System.Windows.Forms.Label
    Friend WithEvents tbTextbox1 As System.Windows.Forms.TextBox
    Friend WithEvents cmdAdd As System.Windows.Forms.Button
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents lbTextbox2 As System.Windows.Forms.Label
    Friend WithEvents tbTextbox2 As System.Windows.Forms.TextBox
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents lbTextbox1 As System.Windows.Forms.Label
    Friend WithEvents lbTextbox3 As System.Windows.Forms.Label
    Friend WithEvents tbTextbox3 As System.Windows.Forms.TextBox
    Friend WithEvents txtFilter As System.Windows.Forms.TextBox
    Friend WithEvents picFilter As System.Windows.Forms.PictureBox
    Friend WithEvents lbFilter As System.Windows.Forms.Label
    Friend WithEvents tbJahr As System.Windows.Forms.NumericUpDown
    Friend WithEvents lbNumUpDownMonat As System.Windows.Forms.Label
    Friend WithEvents tbMonat As System.Windows.Forms.NumericUpDown
    Friend WithEvents lbNumUpDownJahr As System.Windows.Forms.Label
    Friend WithEvents lbTextbox4 As System.Windows.Forms.Label
    Friend WithEvents tbTextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents dgStamm As System.Windows.Forms.DataGridView
    Friend WithEvents cmdSchnelleUebersicht As System.Windows.Forms.Button
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents cmdAbschliessen As System.Windows.Forms.Button
    Friend WithEvents lbuebernahme As System.Windows.Forms.Label
    Friend WithEvents lbTextAbstimmung As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents cmdSave As System.Windows.Forms.Button
    Friend WithEvents cbKostenLhUh As System.Windows.Forms.ComboBox
    Friend WithEvents dtpKosten As System.Windows.Forms.DateTimePicker
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents cmdQuittierungAufheben As System.Windows.Forms.Button
    Friend WithEvents chkKosten As System.Windows.Forms.CheckBox
    Friend WithEvents llDokumente As System.Windows.Forms.LinkLabel
    Friend WithEvents lbAusgabetext As System.Windows.Forms.Label
    Friend WithEvents cmdAddReferatsleiter As System.Windows.Forms.Button
    Friend WithEvents cmdDelReferatsleiter As System.Windows.Forms.Button
    Friend WithEvents cmdAufhebenBestand As System.Windows.Forms.Button
    Friend WithEvents cmdAbschliessenBestand As System.Windows.Forms.Button
    Friend WithEvents lbTextAbstimmungBestand As System.Windows.Forms.Label

    ''' <summary>
    ''' Being Public and Shared, one flag value is read and written by all instances of this control
    ''' and by any outside code; it starts as True.
    ''' </summary>
    Public Shared DarfgewechseltWerden As Boolean = True
    Private m_Mode As PMMain.ModeEnum

    ''' <summary>
    ''' Source object kept for the lifetime of the control, alongside the table in m_dt and the
    ''' separate tree table in m_dtNode.
    ''' </summary>
    Private m_datasource As TORTERIO.XMLStructure.TORTERIODataSource
    Private m_dt As DataTable
    Private m_rkvID As String
    Private m_pnr As String
    Private m_pnr_Planbestand As String

    Private m_SecPolicy As DRARALIOSecurityPolicy

    ' Speichert den Zeitpunkt des letzten Tastatur-Anschlags 
    Private m_lastKeytime As Date?

    ' Neu-Berechnung nach dem Ende der Eingabe starten

    Private m_PluginManager As TORTERIO.PlugInLib.PlugInManager

    Private m_projektID As Integer
    Private m_ProjektNr As String

    ''' <summary>
    ''' Subscribers receive this event through the DataModifiedEventHandler delegate; raising it
    ''' with no subscribers does nothing.
    ''' </summary>
    Public Event DataModified As DataModifiedEventHandler

    Private m_dtNode As DataTable
    ''' <summary>
    ''' Uses the standard EventHandler signature, so handlers receive a sender and an EventArgs.
    ''' </summary>
    Public Event EvLoadTree As EventHandler

End Class
