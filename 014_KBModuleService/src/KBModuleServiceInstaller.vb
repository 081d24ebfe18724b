' Registers the service with Windows at install time and removes it at uninstall. Init builds a
' fresh ServiceInstaller and ServiceProcessInstaller and adds both to Installers, so Install and
' Uninstall each call it before the base class does the work. Install fills these installers from
' environment variables before the base install runs, then edits the new service key under
' HKLM\System\CurrentControlSet\Services.
Option Strict Off

Imports System.ComponentModel
Imports System.Configuration.Install
Imports System.ServiceProcess
Imports Microsoft.Win32

''' <summary>
''' Installs the service as "KBModule Service", taking account, display name, description,
''' interactive flag and startup mode from Galtarix.* environment variables of the installing process.
''' </summary>
<RunInstaller(True)> Public Class KBModuleServiceInstaller
    Inherits System.Configuration.Install.Installer

    ' Required by the component designer
    Private components As System.ComponentModel.IContainer
    Private m_ServiceInstaller As ServiceInstaller
    Private m_ServiceProcessInstaller As ServiceProcessInstaller
    ''' <summary>
    ''' Instance number. Above 1, it is appended to the registered ImagePath as a command-line
    ''' argument.
    ''' </summary>
    Private m_Servicenumber As Integer = 1
    Private Const ENV_Username As String = "Galtarix.Username"
    Private Const ENV_Password As String = "Galtarix.Password"
    Private Const ENV_DisplayName As String = "Galtarix.DisplayName"
    Private Const ENV_Description As String = "Galtarix.Description"
    Private Const ENV_Interactive As String = "Galtarix.Interactive"
    Private Const ENV_StartupType As String = "Galtarix.StartupType"

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then
                If Not components Is Nothing Then
                    components.Dispose()
                End If
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    ' Required by the component designer
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
    End Sub

    Public Sub New()
        MyBase.new()

        ' Required by the component designer.
        InitializeComponent()
    End Sub

    Public Overrides Sub Install(ByVal stateSaver As System.Collections.IDictionary)
        Dim bInteractive As Boolean = False

        Init()
        ' Waits ten seconds before any environment variable is read.
        System.Threading.Thread.Sleep(10000)

        Dim Username As String = Environment.GetEnvironmentVariable(ENV_Username)
        Dim Password As String
        Dim svcAccount As ServiceAccount
        Dim sDisplayName As String
        Dim sDescription As String
        Dim rkSystem As RegistryKey
        Dim sInteractive As String
        Dim sStartupType As String
        Dim startupType As ServiceStartMode

        Password = Environment.GetEnvironmentVariable(ENV_Password)
        ' A non-empty Galtarix.Username runs the service under that account with Galtarix.Password;
        ' otherwise it runs as LocalSystem.
        If (Len(Username) > 0) Then
            ' The password is read whether or not a user is given, but it is only applied in this
            ' branch.
            svcAccount = ServiceAccount.User
        Else
            svcAccount = ServiceAccount.LocalSystem
            sInteractive = Environment.GetEnvironmentVariable(ENV_Interactive)
            ' Interactive is on when Galtarix.Interactive is unset or exactly "1"; any other value
            ' turns it off.
            If (Len(sInteractive) = 0) OrElse (sInteractive = "1") Then
                bInteractive = True
            End If
        End If
        sDisplayName = Environment.GetEnvironmentVariable(ENV_DisplayName)
        If (Len(sDisplayName) = 0) Then
            sDisplayName = "Galtarix Transformation Modules Knowledge Base Learning Service"
        End If
        sDescription = Environment.GetEnvironmentVariable(ENV_Description)
        If (Len(sDescription) = 0) Then
            sDescription = "Processes Galtarix Capture batches and supports online learning."
        End If
        sStartupType = Environment.GetEnvironmentVariable(ENV_StartupType)
        If (Len(sStartupType) = 0) Then
            startupType = ServiceStartMode.Manual
        Else
            ' With Option Strict Off, the string is converted as a number, so "2" gives Automatic.
            ' A name such as "Automatic" fails the conversion, and because this is outside the Try
            ' it throws without the console or message-box report.
            startupType = sStartupType
        End If

        Try
            ' These settings must be on the child installers before MyBase.Install, which creates
            ' the service from them.
            m_ServiceInstaller.StartType = startupType
            m_ServiceProcessInstaller.Account = svcAccount
            If svcAccount = ServiceAccount.User Then
                m_ServiceProcessInstaller.Password = Password
                m_ServiceProcessInstaller.UserName = Username
            End If

            m_ServiceInstaller.DisplayName = sDisplayName

            ' The service's registry key exists only after this call, so the edits below must
            ' follow it.
            MyBase.Install(stateSaver)

            'Change the description & maybe the executable path
            rkSystem = Registry.LocalMachine.OpenSubKey("System")
            Dim rkCurrControlSet As RegistryKey = rkSystem.OpenSubKey("CurrentControlSet")
            Dim rkServices As RegistryKey = rkCurrControlSet.OpenSubKey("Services")
            ' Only this key is opened writable (True), since SetValue needs write access. The keys
            ' above are opened read-only just to walk down the path.
            Dim rkService As RegistryKey = rkServices.OpenSubKey(m_ServiceInstaller.ServiceName, True)
            rkService.SetValue("Description", sDescription)
            If (m_Servicenumber > 1) Then
                rkService.SetValue("ImagePath", rkService.GetValue("ImagePath").ToString & " " & m_Servicenumber.ToString)
            End If

            ' The interactive flag is applied only to LocalSystem services and only if the key
            ' already has a Type value.
            If (svcAccount = ServiceAccount.LocalSystem) Then
                If (rkService.GetValue("Type") IsNot Nothing) Then
                    If (bInteractive) Then
                        ' Bit &H100 is the Windows interactive-process flag on the service Type.
                        ' For example, an own-process type of 16 becomes 272 (&H110); bits already
                        ' set are kept.
                        rkService.SetValue("Type", CInt(rkService.GetValue("Type")) Or &H100)

                    End If
                End If
            End If
            rkService.Close()
            rkServices.Close()
            rkCurrControlSet.Close()
            rkSystem.Close()
        Catch ex As Exception
            ' Errors are shown on the console and in a message box, then rethrown, so the
            ' installation is not reported as done.
            System.Console.WriteLine("An exception was thrown during service installation:\" & "n" & ex.ToString)
            MsgBox("An exception was thrown during service installation:\" & "n" & ex.ToString)
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Init must run first so Installers holds a ServiceInstaller whose ServiceName tells the base
    ''' uninstall which service to remove.
    ''' </summary>
    Public Overrides Sub Uninstall(ByVal savedState As System.Collections.IDictionary)
        Call Me.Init()
        MyBase.Uninstall(savedState)
    End Sub

    Private Sub Init()
        m_ServiceInstaller = New ServiceInstaller
        m_ServiceProcessInstaller = New ServiceProcessInstaller

        ' Install overwrites this with the environment value or its own default, so this name is
        ' used only when Init runs for Uninstall.
        m_ServiceInstaller.DisplayName() = "Knowledge Base Learning Service"

        m_ServiceInstaller.ServiceName() = "KBModule Service"

        ' These defaults hold unless Install switches the account to User and sets the
        ' credentials.
        m_ServiceProcessInstaller.Account() = ServiceAccount.LocalSystem
        m_ServiceProcessInstaller.Password() = Nothing
        m_ServiceProcessInstaller.UserName() = Nothing

        ' Each call adds another pair of installers to the collection, so Init is meant to run
        ' once per Install or Uninstall.
        Me.Installers.AddRange(New System.Configuration.Install.Installer() {m_ServiceInstaller, m_ServiceProcessInstaller})
    End Sub
End Class
