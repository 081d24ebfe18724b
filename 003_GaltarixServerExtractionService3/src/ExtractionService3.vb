Imports System
Imports System.Xml.XPath
Imports Microsoft.VisualBasic
Imports System.ServiceProcess
Imports System.Configuration.Install
Imports System.Collections.CollectionBase
Imports System.Drawing.Printing
Imports System.Drawing
Imports System.Runtime.Remoting.Channels
Imports System.Runtime.Remoting.Channels.Http
Imports System.Runtime.Remoting
Imports System.Runtime.Remoting.Messaging
Imports Galtarix.Shared
Imports Galtarix.Server.Extraction

Public Class ExtractionService3
    Inherits System.ServiceProcess.ServiceBase

    Private components As System.ComponentModel.IContainer

    Dim m_ServicePort As String

#Region " Windows Service Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Service Designer.
        InitializeComponent()

    End Sub

    ' The main entry point for the process
    <MTAThread()> _
    Shared Sub Main()
        Dim ServicesToRun() As System.ServiceProcess.ServiceBase

        ' More than one user Service may run within the same process. To add
        ' another service to this process, change the following line to
        ' create a second service object.
        ServicesToRun = New System.ServiceProcess.ServiceBase() {New ExtractionService3()}

        System.ServiceProcess.ServiceBase.Run(ServicesToRun)
    End Sub

    ' NOTE: The following procedure is required by the Service Designer
    ' It can be modified using the Service Designer.  
    ' Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        ' 
        'ExtractionService3
        ' 
        Me.ServiceName = "ExtractionService3"

    End Sub

#End Region

    'UserService overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub


    ' This method starts the service.
    Protected Overrides Sub OnStart(ByVal args() As String)

        GetServicePort()

        AddHandler clsExtractionServer.LoadingProject, AddressOf Me.OnLoadingProject
        AddHandler clsExtractionServer.SeparatingStarted, AddressOf Me.OnSeparatingStarted
        AddHandler clsExtractionServer.SeparatingFinished, AddressOf Me.OnSeparatingFinished
        AddHandler clsExtractionServer.ProcessingStarted, AddressOf Me.OnProcessingStarted
        AddHandler clsExtractionServer.ProcessingFinished, AddressOf Me.OnProcessingFinished
        ChannelServices.RegisterChannel(New HttpChannel(CInt(m_ServicePort)), False)
        RemotingConfiguration.ApplicationName = "ExtractionServer3"
        RemotingConfiguration.RegisterWellKnownServiceType(GetType(clsExtractionServer), "ExtractionServer3.rem", WellKnownObjectMode.Singleton)

        Try
            Culture.InitializeCultureForService("SOFTWARE\Galtarix\Transformation\4.0")

        Catch ex As Exception

        End Try
    End Sub

    ' This method stops the service.
    Protected Overrides Sub OnStop()

        clsExtractionServer.UnloadAll()

    End Sub

    ' This does no actual work
    Public Sub OnSeparatingStarted()

    End Sub

    ' This does no actual work
    Public Sub OnSeparatingFinished()

    End Sub

    ' This does no actual work
    Public Sub OnLoadingProject()

    End Sub

    ' This does no actual work
    Public Sub OnProcessingStarted()

    End Sub

    ' This does no actual work
    Public Sub OnProcessingFinished()

    End Sub

    Private Sub GetServicePort()
        Dim regKey As Microsoft.Win32.RegistryKey
        Dim key As Microsoft.Win32.RegistryKey
        Dim port As String

        key = Microsoft.Win32.Registry.LocalMachine
        regKey = key.OpenSubKey("SOFTWARE\Galtarix\Transformation\4.0\Server")
        If regKey Is Nothing Then
            m_ServicePort = "9213"
        Else
            port = CStr(regKey.GetValue("Port3", ""))
            If port = "" Then
                m_ServicePort = "9213"
            Else
                m_ServicePort = port
            End If
            regKey.Close()
        End If

    End Sub
End Class
