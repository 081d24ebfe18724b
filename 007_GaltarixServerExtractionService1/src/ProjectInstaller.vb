Imports System
Imports System.Collections
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.ServiceProcess
Imports System.Configuration
Imports System.Configuration.Install
Imports Microsoft.Win32
Imports System.Security.AccessControl

<RunInstaller(True)> Public Class ProjectInstaller
    Inherits System.Configuration.Install.Installer

    Sub New()
        MyBase.New()

        'This call is required by the Component Designer.
        InitializeComponent()

    End Sub

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Component Designer.
    Private components As System.ComponentModel.IContainer

    Friend WithEvents ServiceProcessInstaller1 As System.ServiceProcess.ServiceProcessInstaller
    Friend WithEvents ServiceInstaller1 As System.ServiceProcess.ServiceInstaller

    'NOTE: The following procedure is required by the Component Designer
    'It can be modified using the Component Designer.  Do not modify it
    'using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ServiceProcessInstaller1 = New System.ServiceProcess.ServiceProcessInstaller()
        Me.ServiceInstaller1 = New System.ServiceProcess.ServiceInstaller()
        '
        'ServiceProcessInstaller1
        '
        'Needed for system functionality. Leave set to Username : Null,
        'otherwise, installer will activate the user-interface expecting the
        'operator to enter a username that corresponds with a 
        'pre-existing account on the computer.
        Me.ServiceProcessInstaller1.Account = System.ServiceProcess.ServiceAccount.LocalSystem
        Me.ServiceProcessInstaller1.Password = Nothing
        Me.ServiceProcessInstaller1.Username = Nothing
        '
        'ServiceInstaller1
        '
        'The name of the service to register in the operating system.
        Me.ServiceInstaller1.DisplayName = "Galtarix Extraction Service 1"
        Me.ServiceInstaller1.ServiceName = "ExtractionService1"

        '
        'ProjectInstaller
        '
        Me.Installers.AddRange(New System.Configuration.Install.Installer() {Me.ServiceProcessInstaller1, Me.ServiceInstaller1})

    End Sub

    Public Overrides Sub Install(ByVal stateSaver As System.Collections.IDictionary)

        Dim username As String

        Dim bInteractive As Boolean = False
        Dim serviceAccount As System.ServiceProcess.ServiceAccount
        Dim serviceDescription As String

        ' The user name is optional; this service will run under the local-system account if left blank.
        username = System.Environment.GetEnvironmentVariable("Galtarix.Username")
        Dim password As String
        password = System.Environment.GetEnvironmentVariable("Galtarix.Password")
        If Len(username) > 0 Then
            serviceAccount = System.ServiceProcess.ServiceAccount.User

        Else
            serviceAccount = System.ServiceProcess.ServiceAccount.LocalSystem

            ' The default for the local-system account is interactive.
            ' If specified, don't allow it to interact with the desktop.
            Dim strInteractive As String = System.Environment.GetEnvironmentVariable("Galtarix.Interactive")
            If Len(strInteractive) = 0 OrElse strInteractive = "1" Then
                bInteractive = True
            End If
        End If
        Dim displayName As String = System.Environment.GetEnvironmentVariable("Galtarix.DisplayName")

        If Len(displayName) = 0 Then
            displayName = "Galtarix Extraction Service 1"
        End If

        serviceDescription = System.Environment.GetEnvironmentVariable("Galtarix.Description")
        If Len(serviceDescription) = 0 Then
            serviceDescription = "Performs OCR, classification and extraction on single documents."

        End If
        Try

            Me.ServiceInstaller1.StartType = ServiceStartMode.Manual


            Me.ServiceProcessInstaller1.Account = serviceAccount
            If (serviceAccount = System.ServiceProcess.ServiceAccount.User) Then
                Me.ServiceProcessInstaller1.Password = password
                Me.ServiceProcessInstaller1.Username = username
                'service process installer defaults to manual start.
                Me.ServiceInstaller1.StartType = ServiceStartMode.Manual
            End If

            Me.ServiceInstaller1.DisplayName = displayName

            MyBase.Install(stateSaver)

            ' Set the description on the service, which is not
            ' set through the managed ServiceInstaller class.
            Dim reg As RegistryKey = Registry.LocalMachine.OpenSubKey("System")
            Dim ccs As RegistryKey = reg.OpenSubKey("CurrentControlSet")
            Dim services As RegistryKey = ccs.OpenSubKey("Services")
            Dim service As RegistryKey = services.OpenSubKey(Me.ServiceInstaller1.ServiceName, True)
            service.SetValue("Description", serviceDescription)

            ' Specify interaction for local-system services.
            ' Don't allow interaction with desktop, unless specified.
            If (serviceAccount = System.ServiceProcess.ServiceAccount.LocalSystem) Then
                If Not service.GetValue("Type") Is Nothing Then
                    If bInteractive = True Then
                        service.SetValue("Type", CInt(service.GetValue("Type")) Or &H100)
                    Else
                        service.SetValue("Type", service.GetValue("Type"))
                    End If
                End If
            End If
            service.Close()
            services.Close()
            ccs.Close()
            reg.Close()

        Catch e As Exception
            Console.WriteLine("An exception was thrown during service installation:" & vbCrLf & e.ToString())
            Throw
        End Try

    End Sub

    Public Overrides Sub Uninstall(ByVal savedState As IDictionary)


        Try
            ' Need to remove the Parameters subkey added for the service.
            Dim reg As RegistryKey = Registry.LocalMachine.OpenSubKey("System")
            Dim ccs As RegistryKey = reg.OpenSubKey("CurrentControlSet")
            Dim services As RegistryKey = ccs.OpenSubKey("Services")
            Dim service As RegistryKey = services.OpenSubKey(Me.ServiceInstaller1.ServiceName, True)

            service.DeleteSubKeyTree("Parameters")
            service.Close()
            services.Close()
            ccs.Close()
            reg.Close()

        Catch e As Exception
            Console.WriteLine("Exception encountered while uninstalling service:" & vbCrLf & e.ToString())
        Finally
            MyBase.Uninstall(savedState)
        End Try

    End Sub
End Class
