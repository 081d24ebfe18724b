Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.ServiceProcess
Imports System.Configuration.Install
Imports System.Security
Imports System.Runtime.Remoting
Imports System.Runtime.Remoting.Channels
Imports System.Runtime.Remoting.Channels.Http
Imports Galtarix.Server.Extraction
Imports Galtarix.Shared
Imports Microsoft.Win32

''' <summary>
''' Extraction Service.
''' </summary>
''' <remarks>Hosts the extraction server for remote calls.
''' </remarks>
Public Class ExtractionService2
    Inherits System.ServiceProcess.ServiceBase

    Private components As System.ComponentModel.IContainer
    Private m_ServicePort As String


    Public Sub New()
        MyBase.New()

        ' This call is required by the Windows.Forms Component Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call

    End Sub

    ' The main entry point for the process
    <MTAThread()> _
    Shared Sub Main()
        Dim ServicesToRun() As System.ServiceProcess.ServiceBase

        ' More than one user Service may run within the same process. To add
        ' another service to this process, change the following line to
        ' create a second service object.
        ServicesToRun = New System.ServiceProcess.ServiceBase() {New ExtractionService2()}

        System.ServiceProcess.ServiceBase.Run(ServicesToRun)
    End Sub

    ' Required by the Component Designer
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ServiceName = "ExtractionService2"
    End Sub

    ' Clean up any resources being used.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' On start the service reads its port and registers the extraction server to listen for remote calls over HTTP
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub OnStart(ByVal args() As String)
        GetServicePort()
        ' The OnLoadingProject event fires when the project is loaded.
        AddHandler clsExtractionServer.LoadingProject, AddressOf OnLoadingProject

        ' The OnSeparatingStarted event fires when document separation begins.
        AddHandler clsExtractionServer.SeparatingStarted, AddressOf OnSeparatingStarted

        ' The OnSeparatingFinished event fires when document separation ends.
        AddHandler clsExtractionServer.SeparatingFinished, AddressOf OnSeparatingFinished

        ' The OnProcessingStarted event fires when document processing begins.
        AddHandler clsExtractionServer.ProcessingStarted, AddressOf OnProcessingStarted

        ' The OnProcessingFinished event fires when document processing ends.
        AddHandler clsExtractionServer.ProcessingFinished, AddressOf OnProcessingFinished

        ' The server is configured to listen for method calls using the HTTP
        ' protocol. The Singleton mode tells the .NET Framework
        ' to use a single instance of this object for all calls.
        ChannelServices.RegisterChannel(New HttpChannel(m_ServicePort), False)
        RemotingConfiguration.ApplicationName = "ExtractionServer2"
        RemotingConfiguration.RegisterWellKnownServiceType(GetType(clsExtractionServer), _
            "ExtractionServer2.rem", WellKnownObjectMode.Singleton)

        Try
            'if exception occurs then continue using default culture
            Culture.InitializeCultureForService("SOFTWARE\Galtarix\Transformation\4.0")
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The service unloads everything held by the extraction server before it stops.
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub OnStop()
        clsExtractionServer.UnloadAll()
    End Sub

    ''' <summary>
    ''' We detect when separation starts 
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub OnSeparatingStarted()

    End Sub


    ''' <summary>
    ''' We detect when separation finishes 
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub OnSeparatingFinished()
    End Sub

    ''' <summary>
    ''' We want to detect when the project loads
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub OnLoadingProject()
    End Sub

    ''' <summary>
    ''' Process Starting i.e. Extraction
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub OnProcessingStarted()
    End Sub


    ''' <summary>
    ''' Ends Processing i.e. Extraction
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub OnProcessingFinished()
    End Sub

    ''' <summary>
    ''' Gets the port for our Extraction server from the registry.  If the entry doesn't exist as yet use the default
    ''' value of 9212.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub GetServicePort()

        Dim RegKey As RegistryKey
        Dim Port As String
        Dim MyKey As RegistryKey = Registry.LocalMachine

        RegKey = MyKey.OpenSubKey("SOFTWARE\Galtarix\Transformation\4.0\Server")

        If RegKey Is Nothing Then
            m_ServicePort = "9212"
        Else
            Port = CType(RegKey.GetValue("Port2", ""), String)

            If Port = "" Then
                m_ServicePort = "9212"
            Else
                m_ServicePort = Port

            End If
            RegKey.Close()


        End If

    End Sub

End Class
