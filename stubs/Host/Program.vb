' Stand-in for the host program: reads its settings (App.config), sets the German culture,
' creates the data source, the active project and the plug-in manager, constructs the service
' plug-in and PMMain, and shows PMMain in the host window.
Imports TORTERIO.PlugInLib
Imports TORTERIO.XMLStructure

Namespace Host
    Public Module Program
        Public Function Setting(key As String) As String
            Return TORTERIO.HostSettings.Values(key)
        End Function

        ''' <summary>Everything the host does before it shows a plug-in; returns the plug-in manager.</summary>
        Public Function StartHost(connection As String) As PlugInManager
            Dim culture = New CultureInfo(If(Setting("Culture"), "de-DE"))
            Thread.CurrentThread.CurrentCulture = culture
            Thread.CurrentThread.CurrentUICulture = culture
            CultureInfo.DefaultThreadCurrentCulture = culture
            CultureInfo.DefaultThreadCurrentUICulture = culture
            XMLProject.ActiveProject = New XMLProject(New TORTERIODataSource(connection))
            PlugInManager.ReportsPath = If(Setting("ReportsPath"), "")
            PlugInManager.AppDataPath = If(Setting("AppDataPath"), "")
            PlugInManager.Instance = New PlugInManager With {.PlansRoot = If(Setting("PlansRoot"), "")}
            ' The plug-in's user settings (GBMProjRootPath) from this program's configuration: .NET reads them; Mono lets
            ' the absent per-user file put the defaults over them, so they are set here as .NET has them.
            Dim section = TryCast(ConfigurationManager.GetSection("userSettings/GarlaRen.My.MySettings"), ClientSettingsSection)
            If section IsNot Nothing Then
                Dim settings = DirectCast(GetType(GarlaRen.PMMain).Assembly.GetType("GarlaRen.My.MySettings").GetProperty("Default").GetValue(Nothing), SettingsBase)
                For Each s As SettingElement In section.Settings
                    settings(s.Name) = s.Value.ValueXml.InnerText
                Next
            End If
            Dim service As New GarlaRen.PMMain_Service()
            Return PlugInManager.Instance
        End Function

        <STAThread>
        Public Sub Main(args As String())
            Application.EnableVisualStyles()
            StartHost(If(args.Length > 0, args(0), Setting("Connection")))
            Dim pm As New GarlaRen.PMMain()
            Application.Run(New HostWindow(pm))
        End Sub
    End Module
End Namespace
