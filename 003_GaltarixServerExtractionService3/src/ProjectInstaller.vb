Imports System
Imports System.Xml.XPath
Imports Microsoft.VisualBasic
Imports System.ServiceProcess
Imports System.Configuration.Install
Imports System.Collections.CollectionBase
Imports System.Drawing.Printing
Imports Galtarix.Shared

''' <summary>
''' Registers the extraction program as a Windows service through the .NET installer framework. The
''' constructor builds a process installer and a service installer with fixed defaults. Install then
''' replaces the account, credentials, display name and start mode with values from Galtarix.*
''' environment variables, lets the base class create the service, and edits the new service's
''' registry key. Uninstall deletes the service's Parameters subkey before the base class removes
''' the service.
''' </summary>
<System.ComponentModel.RunInstaller(True)> Public Class ProjectInstaller
    Inherits System.Configuration.Install.Installer

    Public Sub New()
        MyBase.New()

        'This call is required by the Designer.
        InitializeComponent()

    End Sub

    'Installer overrides dispose to clean up the component
    'list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Installer designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Both installers are created in InitializeComponent and added to Installers, so Install must
    ''' change their properties before calling MyBase.Install.
    ''' </summary>
    Friend WithEvents ServiceProcessInstaller1 As System.ServiceProcess.ServiceProcessInstaller
    Friend WithEvents ServiceInstaller1 As System.ServiceProcess.ServiceInstaller

    ' NOTE: The following procedure is required by the Installer designer
    ' It can be modified using the designer.
    ' Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ServiceProcessInstaller1 = New System.ServiceProcess.ServiceProcessInstaller
        Me.ServiceInstaller1 = New System.ServiceProcess.ServiceInstaller

        '
        'ServiceProcessInstaller1
        Me.ServiceProcessInstaller1.Account = System.ServiceProcess.ServiceAccount.LocalSystem
        Me.ServiceProcessInstaller1.Password = Nothing
        Me.ServiceProcessInstaller1.Username = Nothing

        '
        ' ServiceInstaller1

        Me.ServiceInstaller1.DisplayName = "Galtarix Extraction Service 3"
        Me.ServiceInstaller1.ServiceName = "ExtractionService3"

        '
        ' ProjectInstaller
        Me.Installers.AddRange(New System.Configuration.Install.Installer() {Me.ServiceProcessInstaller1, Me.ServiceInstaller1})

    End Sub

    ' Installs the service with the account, display name and description
    ' taken from the environment, and marks a LocalSystem service as
    ' interactive when requested.
    Public Overrides Sub Install(ByVal stateSaver As System.Collections.IDictionary)

        Dim interactive As Boolean = False
        Dim strInteractive As String
        Dim localkey As Microsoft.Win32.RegistryKey
        Dim CCS As Microsoft.Win32.RegistryKey
        Dim services As Microsoft.Win32.RegistryKey
        Dim servicekey As Microsoft.Win32.RegistryKey
        Dim serviceAcct As ServiceAccount
        Dim username As String
        Dim password As String
        Dim displayname As String
        Dim description As String

        username = Environment.GetEnvironmentVariable("Galtarix.Username")
        password = Environment.GetEnvironmentVariable("Galtarix.Password")

        ' Len treats an unset variable (Nothing) as length 0, so a missing or empty username
        ' selects LocalSystem, and the password is then ignored.
        If Len(username) > 0 Then
            serviceAcct = ServiceAccount.User
        Else
            serviceAcct = ServiceAccount.LocalSystem
            strInteractive = Environment.GetEnvironmentVariable("Galtarix.Interactive")
            ' An unset or empty Galtarix.Interactive, or "1", makes the service interactive; any
            ' other value, such as "0", leaves it non-interactive.
            If Len(strInteractive) = 0 OrElse strInteractive = "1" Then
                interactive = True
            End If
        End If

        displayname = Environment.GetEnvironmentVariable("Galtarix.DisplayName")
        If Len(displayname) = 0 Then
            displayname = "Galtarix Extraction Service 3"
        End If

        description = Environment.GetEnvironmentVariable("Galtarix.Description")
        If Len(description) = 0 Then
            description = "Performs OCR, classification and extraction on single documents."
        End If

        Try
            ' These settings are read when the base installer creates the service, so they must be
            ' assigned before MyBase.Install runs.
            ServiceInstaller1.StartType = ServiceStartMode.Manual
            ServiceProcessInstaller1.Account = serviceAcct
            If serviceAcct = ServiceAccount.User Then
                ServiceProcessInstaller1.Password = password
                ServiceProcessInstaller1.Username = username
            End If
            ServiceInstaller1.DisplayName = displayname
            MyBase.Install(stateSaver)

            ' The service's key exists only after MyBase.Install has created the service, and only
            ' that last key is opened writable.
            localkey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("System")
            CCS = localkey.OpenSubKey("CurrentControlSet")
            services = CCS.OpenSubKey("Services")
            servicekey = services.OpenSubKey(ServiceInstaller1.ServiceName, True)

            servicekey.SetValue("Description", description)

            If serviceAcct = ServiceAccount.LocalSystem Then
                If Not servicekey.GetValue("Type") Is Nothing Then
                    If interactive Then
                        ' Or 256 sets one bit while keeping the others; for example, a Type of 16
                        ' becomes 272, and a value that already has the bit stays the same.
                        servicekey.SetValue("Type", CInt(servicekey.GetValue("Type")) Or 256)
                    Else
                        servicekey.SetValue("Type", servicekey.GetValue("Type"))
                    End If
                End If
            End If

        Catch e As Exception
            ' Rethrowing after logging makes the installer framework see the failure and roll the
            ' installation back.
            Console.WriteLine("An exception was thrown during service installation:\n" & e.ToString())
            Throw
        Finally
            ' Keys are closed in the reverse of their opening order; any key whose open step was
            ' never reached is still Nothing and is skipped.
            If Not servicekey Is Nothing Then servicekey.Close()
            If Not services Is Nothing Then services.Close()
            If Not CCS Is Nothing Then CCS.Close()
            If Not localkey Is Nothing Then localkey.Close()
        End Try
    End Sub

    Public Overrides Sub Uninstall(ByVal savedState As IDictionary)

        Dim localkey As Microsoft.Win32.RegistryKey
        Dim CCS As Microsoft.Win32.RegistryKey
        Dim services As Microsoft.Win32.RegistryKey
        Dim servicekey As Microsoft.Win32.RegistryKey

        Try

            ' Open the HKEY_LOCAL_MACHINE\SYSTEM key 
            localkey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("System")
            ' Open CurrentControlSet
            CCS = localkey.OpenSubKey("CurrentControlSet")
            ' Go to the services key
            services = CCS.OpenSubKey("Services")
            ' Write access is needed here because DeleteSubKeyTree removes a subkey of this key.
            servicekey = services.OpenSubKey(ServiceInstaller1.ServiceName, True)

            ' Delete the service specific key
            servicekey.DeleteSubKeyTree("Parameters")
        Catch ex As Exception
            ' Exceptions are logged but not rethrown, so a missing Parameters subkey or any
            ' registry error does not stop the service from being removed.
            Console.WriteLine("Exception encountered while uninstalling service:\n" & ex.ToString())
        Finally
            If Not servicekey Is Nothing Then servicekey.Close()
            If Not services Is Nothing Then services.Close()
            If Not CCS Is Nothing Then CCS.Close()
            If Not localkey Is Nothing Then localkey.Close()
            ' This sits in Finally so the base class removes the service even when the registry
            ' cleanup fails, and it runs after every key has been closed.
            MyBase.Uninstall(savedState)
        End Try
    End Sub

End Class
