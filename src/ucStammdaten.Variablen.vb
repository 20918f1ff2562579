' Holds the state of a Windows Forms user control and builds it from a data source, plugin
' manager, mode and node table. The constructor stores these with the current user's security
' policy and personnel number, and clears the project name and number kept on PMMain.
Imports TORTERIO.XMLStructure
Imports TORTERIO.Forms
Imports TORTERIO.Wpf
Imports TORTERIO.Wpf.Controls.Controls
Imports TORTERIO.Plugin.Common
Imports TORTERIO.Widgets
Imports TORTERIO.Localization

Partial Public Class ucStammdaten
    Inherits System.Windows.Forms.UserControl

#Region "Variablen und Helper"

    ''' <summary>
    ''' Starts at -1, which is outside any valid row index.
    ''' </summary>
    Private m_FirstVisibleRowIndex As Integer = -1

    Dim m_LastSelected_ID As Integer = -1
    Private m_timer As New Timer

    Private m_CATID As Integer = 900

#End Region


    Private m_abgeschlossen As Boolean = False

#Region "Variablen Estimate / Accept / Total"

    Private m_SchaetzkLH As Double = 0
    Private m_SchaetzkUH As Double = 0
    Private m_SchaetzkGes As Double = 0


    Private m_SachkLH As Double = 0
    Private m_SachkUH As Double = 0
    Private m_SachkGes As Double = 0

    Private m_gesLH As Double = 0
    Private m_gesUH As Double = 0
    Private m_gesGes As Double = 0

    ''' <summary>
    ''' Unlike the other flags, this one starts as True.
    ''' </summary>
    Private m_technischAbgeschlossen As Boolean = True

#End Region


    Private m_keineBerechtigung As Boolean = False

#Region "Events"

#End Region

#Region "Start"
    Private m_jahr As New List(Of Integer)
    Private m_jahrAusgewaehlt As Integer
    Private m_isManuelleEingabe As Boolean = False 'Status ob manuelle Abschlagszahlungen (siehe Btn cmdQuittierungAufheben)

    ''' <summary>
    ''' When rkvid or projektid are not passed, the defaults "ka" and 0 are stored.
    ''' </summary>
    Public Sub New(ByVal ds As TORTERIODataSource, ByVal pmanager As TORTERIO.PlugInLib.PlugInManager, ByVal ID As PMMain.ModeEnum, ByVal dtnode As DataTable, Optional rkvid As String = "ka", Optional projektid As Integer = 0)

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()


        m_SecPolicy = DRARALIOSecurityProvider.GetInheritedSecPolicy("Projektmanagement")

        m_datasource = ds
        m_Mode = ID
        m_rkvID = rkvid


        m_projektID = projektid
        ' This runs after InitializeComponent has created the grid, so the grid shows only its
        ' defined columns.
        dgStamm.AutoGenerateColumns = False

        m_pnr = DRARALIOSecurityProvider.CurrentUser.PNR
        m_PluginManager = pmanager
        ' PMMain's values are reached through the type, so every caller sees them cleared.
        PMMain.p_Projektname = ""
        PMMain.p_Projektnummer = ""

        m_dtNode = dtnode

    End Sub
#End Region

End Class
