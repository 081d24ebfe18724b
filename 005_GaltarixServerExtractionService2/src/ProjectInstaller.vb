Option Strict Off

Imports System.ComponentModel
Imports System.Configuration.Install
Imports System.Environment
Imports System.Security
Imports System.ServiceProcess
Imports Microsoft.Win32

<System.ComponentModel.RunInstaller(True)> Public Class ProjectInstaller
    Inherits System.Configuration.Install.Installer

#Region " Component Designer generated code "

    'Required by the Component Designer 
    Private components As System.ComponentModel.IContainer

    Friend WithEvents ServiceProcessInstaller1 As System.ServiceProcess.ServiceProcessInstaller
    Friend WithEvents ServiceInstaller1 As System.ServiceProcess.ServiceInstaller

#End Region

    'Overrides dispose to clean up component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub


    Public Sub New()
        MyBase.New()

        'This call is required by the Component Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    'NOTE: The following procedure is required by the Component Designer
    'It can be modified using the Component Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ServiceProcessInstaller1 = New System.ServiceProcess.ServiceProcessInstaller
        Me.ServiceInstaller1 = New System.ServiceProcess.ServiceInstaller

        '
        'ServiceProcessInstaller 1
        '
        Me.ServiceProcessInstaller1.Account = System.ServiceProcess.ServiceAccount.LocalSystem
        Me.ServiceProcessInstaller1.Password = Nothing
        Me.ServiceProcessInstaller1.Username = Nothing
        '
        'ServiceInstaller 1
        '
        Me.ServiceInstaller1.DisplayName = "Galtarix Extraction Service 2"
        Me.ServiceInstaller1.ServiceName = "ExtractionService2"
        '
        'ProjectInstaller
        '
        Me.Installers.AddRange(New System.Configuration.Install.Installer() {Me.ServiceProcessInstaller1, Me.ServiceInstaller1})

    End Sub

    ''' <summary>
    ''' We are implementing a service installer which will query the environment to determine the settings used by
    ''' the service.  We are looking for parameters such as:
    '''     Display name
    '''     Description
    '''     Service identity (LocalSystem or a specified user)
    ''' These are read from environment variables; default values are used where a variable is not set.
    ''' </summary>
    ''' <param name="stateSaver"></param>
    ''' <remarks></remarks>
    Public Overrides Sub Install(ByVal stateSaver As System.Collections.IDictionary)

        Dim UserName As String
        Dim DisplayName As String
        Dim Password As String
        Dim Description As String
        Dim Environment As String
        Dim ServiceIdentity As ServiceAccount
        Dim InteractWithDestop As Boolean = False

        UserName = GetEnvironmentVariable("Galtarix.Username")
        Password = GetEnvironmentVariable("Galtarix.Password")

        If Len(UserName) > 0 Then
            'If we have the user name specified then we run as the specified user.
            ServiceIdentity = ServiceAccount.User

        Else
            'By default we run as localsystem.
            ServiceIdentity = ServiceAccount.LocalSystem
            Environment = GetEnvironmentVariable("Galtarix.Interactive")
            If Len(Environment) = 0 OrElse Environment = "1" Then
                InteractWithDestop = True
            End If
        End If

        Environment = GetEnvironmentVariable("Galtarix.DisplayName")

        If Len(Environment) = 0 Then
            'Use the default value here.
            DisplayName = "Galtarix Extraction Service 2"
        Else
            DisplayName = Environment
        End If

        Environment = GetEnvironmentVariable("Galtarix.Description")
        If Len(Environment) = 0 Then
            'Use the default value here.
            Description = "Performs OCR, classification and extraction on single documents."
        Else
            Description = Environment
        End If


        Try


            Me.ServiceInstaller1.StartType = ServiceStartMode.Manual

            Me.ServiceProcessInstaller1.Account = ServiceIdentity
            If ServiceIdentity = ServiceAccount.User Then
                Me.ServiceProcessInstaller1.Password = Password
                Me.ServiceProcessInstaller1.Username = UserName

            End If

            ' DisplayName
            Me.ServiceInstaller1.DisplayName = DisplayName


            ' Call default implementation
            MyBase.Install(stateSaver)
            '
            '----- Update registry after install -----

            ' Update description
            Dim parentKey As String = "System"
            Dim CurrentControlSetKey As String = "CurrentControlSet"
            Dim ServicesKey As String = "Services"

            Dim HKLM As RegistryKey = Registry.LocalMachine
            Dim hklmSystem As RegistryKey = HKLM.OpenSubKey(parentKey)
            Dim hklmSystemCurrentControlSet As RegistryKey = hklmSystem.OpenSubKey(CurrentControlSetKey)
            Dim hklmSystemCurrentControlSetServices As RegistryKey = hklmSystemCurrentControlSet.OpenSubKey(ServicesKey)
            Dim hklmSystemCurrentControlSetServicesThisService As RegistryKey = hklmSystemCurrentControlSetServices.OpenSubKey(ServiceInstaller1.ServiceName, True)

            hklmSystemCurrentControlSetServicesThisService.SetValue("Description", Description)

            If ServiceIdentity = ServiceAccount.LocalSystem Then
                'Let's figure out whether this should be running interactive or not.

                If hklmSystemCurrentControlSetServicesThisService.GetValue("Type") IsNot Nothing Then
                    'Service moves between WinXP -> Vista -> XP, we need to keep setting it back
                    If InteractWithDestop Then
                        hklmSystemCurrentControlSetServicesThisService.SetValue("Type", CInt(hklmSystemCurrentControlSetServicesThisService.GetValue("Type")) Or 256)
                    Else
                        hklmSystemCurrentControlSetServicesThisService.SetValue("Type", hklmSystemCurrentControlSetServicesThisService.GetValue("Type"))
                    End If
                End If
            End If

            hklmSystemCurrentControlSetServicesThisService.Close()
            hklmSystemCurrentControlSetServices.Close()
            hklmSystemCurrentControlSet.Close()
            hklmSystem.Close()

        Catch ex As Exception

            Console.WriteLine("An exception was thrown during service installation:\n" + ex.ToString())
            Throw
            Throw

        End Try
    End Sub

    ''' <summary>
    ''' Update registry after un-install
    ''' </summary>
    ''' <remarks>Update registry after un-install</remarks>
    Public Overrides Sub Uninstall(ByVal savedState As System.Collections.IDictionary)
        'Delete the parameters subkey

        Try

            Dim parentKey As String = "System"
            Dim CurrentControlSetKey As String = "CurrentControlSet"
            Dim ServicesKey As String = "Services"

            Dim HKLM As RegistryKey = Registry.LocalMachine
            Dim hklmSystem As RegistryKey = HKLM.OpenSubKey(parentKey)
            Dim hklmSystemCurrentControlSet As RegistryKey = hklmSystem.OpenSubKey(CurrentControlSetKey)
            Dim hklmSystemCurrentControlSetServices As RegistryKey = hklmSystemCurrentControlSet.OpenSubKey(ServicesKey)
            Dim hklmSystemCurrentControlSetServicesThisService As RegistryKey = hklmSystemCurrentControlSetServices.OpenSubKey(ServiceInstaller1.ServiceName, True)

            hklmSystemCurrentControlSetServicesThisService.DeleteSubKeyTree("Parameters")

            hklmSystemCurrentControlSetServicesThisService.Close()
            hklmSystemCurrentControlSetServices.Close()
            hklmSystemCurrentControlSet.Close()
            hklmSystem.Close()

        Catch ex As Exception

            Console.WriteLine("Exception encountered while uninstalling service:\n" + ex.ToString())

        Finally

            MyBase.Uninstall(savedState)

        End Try

    End Sub
End Class
