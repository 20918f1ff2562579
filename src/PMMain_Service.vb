' Hooks a project search into the host's plug-in manager and otherwise does nothing. Creating the
' object is the only step with an effect: the constructor builds one shared ProjektSearchProvider
' over the active project's default data source and adds it to the manager's search providers,
' keyed by the provider's Id. The interface members after that have no effect: properties return
' Nothing and ignore assignments, the notification methods are empty, and initialization and
' shutdown report success.
Imports ISH.XMLStructure
Imports ISH.ISH2DEngine
Imports TORTERIO.PlugInLib

<PlugInInfoAttribute("Projektmanagement_Service", False, "Projektmanagement Service.", True)>
<SecurityInfoAttribute(New String() {"Projektmanagement"})>
Public Class PMMain_Service
    Implements ISH.PlugInLib.IPlugIn


#Region "Declarations"
    Public Event PlugInClosed As ISH.PlugInLib.PlugInClosedHandler Implements ISH.PlugInLib.IPlugIn.PlugInClosed
    Public Event PlugInError As ISH.PlugInLib.PlugInErrorHandler Implements ISH.PlugInLib.IPlugIn.PlugInError
#End Region

#Region "Constructor"

    ''' <summary>
    ''' The provider is registered at construction because InitializePlugIn does no work.
    ''' </summary>
    Public Sub New()
        RegisterSearchProvider()
    End Sub


#End Region


#Region "Implementation of IPlugIn"
    Private Sub RegisterSearchProvider()
        ' A provider is created only while the shared Instance is still Nothing, so a second
        ' plug-in object adds nothing and the same Id is not added twice. Nothing is registered
        ' when there is no plug-in manager.
        If PlugInManager.Instance IsNot Nothing AndAlso ProjektSearchProvider.Instance Is Nothing Then
            ' The provider keeps the data source of the project that is active at this moment, and
            ' later searches run against it.
            ProjektSearchProvider.Instance = New ProjektSearchProvider(TORTERIO.XMLStructure.XMLProject.ActiveProject.DefaultDataSource)
            PlugInManager.Instance.SearchProviders.Add(ProjektSearchProvider.Instance.Id, ProjektSearchProvider.Instance)
        End If
    End Sub

    Function InitializePlugIn(GraphDoc As ISH.ISH2DEngine.ISHDocuments.ISHGDocument, CurrXMLDoc As XMLDocument.XMLDoc) As Boolean Implements ISH.PlugInLib.IPlugIn.InitializePlugIn
        Return True
    End Function

    ''' <summary>
    ''' Returns Nothing and discards assignments, so the plug-in supplies no form.
    ''' ContainerFormMenu, DockingForm and PlugInManager below behave the same way.
    ''' </summary>
    Property ContainerForm() As System.Windows.Forms.Form Implements ISH.PlugInLib.IPlugIn.ContainerForm
        Get
            Return Nothing
        End Get
        Set(ByVal Value As System.Windows.Forms.Form)
        End Set
    End Property

    Property ContainerFormMenu() As System.Windows.Forms.MenuStrip Implements ISH.PlugInLib.IPlugIn.ContainerFormMenu
        Get
            Return Nothing
        End Get
        Set(ByVal Value As System.Windows.Forms.MenuStrip)

        End Set
    End Property

    Property DockingForm() As WeifenLuo.WinFormsUI.Docking.IDockContent Implements ISH.PlugInLib.IPlugIn.DockingForm
        Get
            Return Nothing
        End Get
        Set(ByVal Value As WeifenLuo.WinFormsUI.Docking.IDockContent)

        End Set
    End Property

    Property PlugInManager() As PlugInManager Implements ISH.PlugInLib.IPlugIn.PlugInManager
        Get
            Return Nothing
        End Get
        Set(ByVal Value As PlugInManager)
        End Set
    End Property

    Sub CollectedDataChanged(ByVal sender As Object) Implements ISH.PlugInLib.IPlugIn.CollectedDataChanged
    End Sub

    Sub GraphDocChanged(ByVal GraphDoc As ISH.ISH2DEngine.ISHDocuments.ISHGDocument) Implements ISH.PlugInLib.IPlugIn.GraphDocChanged
    End Sub

    Sub InitializeContainerForm() Implements ISH.PlugInLib.IPlugIn.InitializeContainerForm

    End Sub

    Sub PublishInformation(ByVal Receiver As String, ByVal Sender As String, ByVal Key As String, ByVal Data As Object) Implements ISH.PlugInLib.IPlugIn.PublishInformation
    End Sub

    Sub SelectedGraphElementsChanged(ByVal Elements As TORTERIOCollections.TORTERIOHashArrayList) Implements ISH.PlugInLib.IPlugIn.SelectedGraphElementsChanged
    End Sub

    Sub UpgradeElementProperties(ByVal BaseElement As ISH.ISH2DEngine.ISHGraphObjects.ISHGBase, ByVal Values As ISH.XMLStructure.ISHTypeDescriptor) Implements ISH.PlugInLib.IPlugIn.UpgradeElementProperties
    End Sub

    Sub UpgradeTypeDescriptorBeforSelect(ByVal SelectedObject As ISH.XMLStructure.ISHTypeDescriptor) Implements ISH.PlugInLib.IPlugIn.UpgradeTypeDescriptorBeforSelect
    End Sub

    Sub XMLDocChanged(ByVal CurrXMLDoc As ISH.XMLStructure.XMLDocument.XMLDoc) Implements ISH.PlugInLib.IPlugIn.XMLDocChanged
    End Sub


    Function QueryInformation(ByVal Key As String, ByVal Queried As String, ByVal sender As String) As Object Implements ISH.PlugInLib.IPlugIn.QueryInformation
        Return Nothing
    End Function

    ''' <summary>
    ''' Reports success but does not remove the search provider that the constructor registered.
    ''' </summary>
    Function ShutDownPlugIn() As Boolean Implements ISH.PlugInLib.IPlugIn.ShutDownPlugIn
        Return True
    End Function

#End Region

End Class
