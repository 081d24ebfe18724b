Imports System
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.ServiceProcess

Imports System.Text
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Runtime.Remoting.Channels
Imports System.Runtime.Remoting.Channels.Http
Imports System.Runtime.Remoting
Imports Microsoft.Win32

Imports Galtarix.Server.Extraction

''' <summary>
''' A Windows service that publishes clsExtractionServer over HTTP remoting on a port read from the
''' registry. Main either runs the service or, given an install or uninstall argument, runs
''' InstallUtil.exe from the runtime directory in a separate AppDomain. OnStart calls GetServicePort
''' first, because the port it stores in m_ServicePort is needed to register the channel. OnStart
''' also hooks clsExtractionServer's shared events and exposes one singleton instance, and OnStop
''' calls clsExtractionServer.UnloadAll.
''' </summary>
Public Class ExtractionService1

    Inherits System.ServiceProcess.ServiceBase

    ' Required by the Component Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Holds the port as text. CInt converts it in OnStart, so a non-numeric registry value makes
    ''' OnStart throw.
    ''' </summary>
    private m_ServicePort As String

    Sub New()
        InitializeComponent()
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    ' The main entry point for the process
    <MTAThread()> _
    Shared Sub Main()
        Dim ServicesToRun() As System.ServiceProcess.ServiceBase

        Dim myargs  As String()

        myargs = System.Environment.GetCommandLineArgs()

        ' "-Uninstall" also ends in "install", so both commands enter here. An argument such as
        ' "reinstall" matches neither inner test, and Main returns without running the service.
        If (myargs.GetLength(0) >= 2) AndAlso myargs(1).ToLower.EndsWith("install") Then
            If (String.Compare(myargs(1), "-Install", True) = 0) Or _
                (String.Compare(myargs(1), "/Install", True) = 0) Then
                ' Copies every argument, keeping the executable path first. For "svc.exe /Install"
                ' this gives {"svc.exe", "/Install"}.
                Dim arguments(myargs.Length - 1) As String
                arguments(0) = myargs(0)
                Array.Copy(myargs, 1, arguments, 1, arguments.Length - 1)
                Dim dom As appdomain
                dom = appdomain.CreateDomain("execDom")
                ' This is the core library's location, so the path built from it points at
                ' InstallUtil.exe in the runtime directory.
                Dim pname As String = GetType(Object).Assembly.Location
                Dim path As New System.Text.StringBuilder(pname.Substring(0, pname.LastIndexOf("\")))
                path.Append("\InstallUtil.exe")
                dom.ExecuteAssembly(path.ToString(), Nothing, arguments)
            End If

            If (String.Compare(myargs(1), "-Uninstall", True) = 0) Or _
                (String.Compare(myargs(1), "/Uninstall", True) = 0) Then
                ' Uninstall passes only {"/u", executable path}, and any later arguments are
                ' dropped.
                Dim arguments(1) As String
                arguments(0) = "/u"
                arguments(1) = myargs(0)
                Dim dom As appdomain
                dom = appdomain.CreateDomain("execDom")
                Dim pname As String = GetType(Object).Assembly.Location
                Dim path As New System.Text.StringBuilder(pname.Substring(0, pname.LastIndexOf("\")))
                path.Append("\InstallUtil.exe")
                dom.ExecuteAssembly(path.ToString(), Nothing, arguments)
            End If
        Else
            ' Reached when there is no argument or the first argument does not end in "install".
            ServicesToRun = New System.ServiceProcess.ServiceBase() {New ExtractionService1}
            System.ServiceProcess.ServiceBase.Run(ServicesToRun)
        End If
    End Sub

    ' Required method for Designer support - do not modify
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ServiceName = "ExtractionService1"
    End Sub

    ' <summary>
    ' Set things in motion so your service can do its work.
    ' </summary>
    Protected Overrides Sub OnStart(ByVal args As String())
        GetServicePort()
        AddHandler clsExtractionServer.LoadingProject, AddressOf Me.OnLoadingProject
        AddHandler clsExtractionServer.SeparatingStarted, AddressOf Me.OnSeparatingStarted
        AddHandler clsExtractionServer.SeparatingFinished, AddressOf Me.OnSeparatingFinished
        AddHandler clsExtractionServer.ProcessingStarted, AddressOf Me.OnProcessingStarted
        AddHandler clsExtractionServer.ProcessingFinished, AddressOf Me.OnProcessingFinished
        ' With the default port, this becomes CInt("9211"), an HTTP channel on port 9211.
        ChannelServices.RegisterChannel(New HttpChannel(CInt(m_ServicePort)), False)

        RemotingConfiguration.ApplicationName = "ExtractionServer1"

        ' In Singleton mode, one clsExtractionServer instance serves every remote client at
        ' ExtractionServer1.rem.
        RemotingConfiguration.RegisterWellKnownServiceType(GetType(clsExtractionServer), _
                                                   "ExtractionServer1.rem", _
                                                   WellKnownObjectMode.Singleton)

        Try
            ' A failure while setting up the culture is caught here, so the service still starts.
            Global.Galtarix.[Shared].Culture.InitializeCultureForService("SOFTWARE\Galtarix\Transformation\4.0")
        Catch ex As Exception

        End Try
    End Sub

    ' <summary>
    ' Stop this service.
    ' </summary>
    Protected Overrides Sub OnStop()
        ' Releases what clsExtractionServer has loaded when the service stops.
        clsExtractionServer.UnloadAll()
    End Sub

    Public Sub OnSeparatingStarted()
    End Sub

    Public Sub OnSeparatingFinished()
    End Sub

    Public Sub OnLoadingProject()
    End Sub

    Public Sub OnProcessingStarted()
    End Sub

    Public Sub OnProcessingFinished()
    End Sub

    Private Sub GetServicePort()
        Dim CurrentConfiguration As RegistryKey
        ' If the key is missing, the port falls back to 9211.
        CurrentConfiguration = Registry.LocalMachine.OpenSubKey("SOFTWARE\Galtarix\Transformation\4.0\Server")
        If (CurrentConfiguration Is Nothing) = True Then
            m_ServicePort = "9211"
            Exit Sub
        End If
        Const Default_Port = "9211"
        Dim strPort As String
        ' A missing Port1 value returns "", which also falls back to the default.
        strPort = CType(CurrentConfiguration.GetValue("Port1", ""), String)
        ' The key is closed before the value is checked, so every path that opens it also closes
        ' it.
        CurrentConfiguration.Close()
        If strPort = "" Then
            m_ServicePort = Default_Port
            Exit Sub
        End If
        m_ServicePort = strPort
    End Sub
End Class
