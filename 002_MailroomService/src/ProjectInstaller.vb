Imports System
Imports System.Collections
Imports System.ComponentModel
Imports System.Configuration.Install
Imports System.ServiceProcess


<RunInstaller(True)> _
Public Class ProjectInstaller
	Inherits Installer

	#Region " Component Designer generated code "

	''' <summary>
	''' Required by the Component Designer. Do not modify
	''' the following method.
	''' </summary>
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		'
		'ProjectInstaller
		'

	End Sub

	''' <summary>
	''' Required by the Component Designer
	''' </summary>
	Private components As System.ComponentModel.IContainer

	''' <summary>
	''' Clean up any resources being used.
	''' </summary>
	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If

		MyBase.Dispose(disposing)
	End Sub

	#End Region

	' Members
	Private m_ServiceInstaller As ServiceInstaller
	Private m_ServiceProcessInstaller As ServiceProcessInstaller
	Private m_Servicenumber As Integer = 1
	Private Const ENV_Username As String = "Galtarix.Username"
	Private Const ENV_Password As String = "Galtarix.Password"
	Private Const ENV_DisplayName As String = "Galtarix.DisplayName"
	Private Const ENV_Description As String = "Galtarix.Description"
	Private Const ENV_Interactive As String = "Galtarix.Interactive"
	Private Const ENV_StartupType As String = "Galtarix.StartupType"
	Private Enum eStartupType
		estAutomatic = 0
		estManual = 1
		estDeactivated = 2
	End Enum

	' Construction
	Public Sub New()
		MyBase.New()

		' This call is required by the Component Designer.
		InitializeComponent()

	End Sub 'New

	' Reads the commandline argument returning the number of the service
	' The number is appended without a space to the servicename.
	' If no valid number is assigned to the servicename the default of 1
	' is returned. This leads to a standard installation without additional
	' number at the commandline
	Private Sub GetServicenumberFromCommandline()
		Dim lastcommand As Integer = (Environment.GetCommandLineArgs.Length - 1)
		Dim ex As Exception

		Try
			' Drops the first character of the last argument, so "/3" gives 3. With no extra
			' argument the last entry is the executable path, parsing fails and the default 1
			' is kept.
			m_Servicenumber = Integer.Parse(Environment.GetCommandLineArgs(lastcommand).Substring(1))
		Catch ex
			' Digit too long or for whatever exception: use default
			m_Servicenumber = 1
		End Try

		' Add installers - this is done dynamically at runtime.
		' Note that the order is the order that they will be executed
		m_ServiceInstaller = New ServiceInstaller
		m_ServiceProcessInstaller = New ServiceProcessInstaller

		If m_Servicenumber = 1 Then
			' service number 1 is the default, so set the default values
			m_ServiceInstaller.DisplayName = "Mailroom Service"
			m_ServiceInstaller.ServiceName = "Mailroom Service"
		Else
			' Create thename dynamically
			m_ServiceInstaller.DisplayName = "Mailroom Service " & m_Servicenumber.ToString
			' In Install the DisplayName set here is replaced by the configured display name,
			' so only ServiceName keeps the number.
			m_ServiceInstaller.ServiceName = "Mailroom Service " & m_Servicenumber.ToString
		End If

		'
		' defaults for this app
		'
		m_ServiceProcessInstaller.Account = ServiceAccount.LocalSystem
		m_ServiceProcessInstaller.Password = Nothing
		m_ServiceProcessInstaller.Username = Nothing

		' Each call adds another installer pair, so Install and Uninstall each call this once,
		' before the base class runs the collection.
		Installers.AddRange(New Installer() {m_ServiceInstaller, m_ServiceProcessInstaller})
	End Sub

	Public Overrides Sub Install(ByVal stateSaver As System.Collections.IDictionary)
		'' account types:
		' User: The service will run under the context of a specific user account, that can be specified in SvcUsername and SvcPassword
		' LocalSystem: The service will run under the context of LocalSystem account. 
		Dim svcStartAcct As ServiceAccount
		Dim bInteractive As Boolean = False

		'Get commandline information
		GetServicenumberFromCommandline()

		Dim svcUsername As String
		Dim svcPassword As String
		Dim svcDisplayname As String
		Dim svcDescription As String

		'Get Account
		svcUsername = Environment.GetEnvironmentVariable(ENV_Username)
		svcPassword = Environment.GetEnvironmentVariable(ENV_Password)
		' A non-empty user name selects a user account, even when the password variable is
		' unset.
		If Len(svcUsername) > 0 Then
			svcStartAcct = ServiceAccount.User
		Else
			svcStartAcct = ServiceAccount.LocalSystem

			'
			' interactive services are only allowed under the local system account
			'
			Dim svcInteractive As String = Environment.GetEnvironmentVariable(ENV_Interactive)
			' Interactive mode stays on when the variable is unset or "1", and any other value
			' turns it off.
			If Len(svcInteractive) = 0 OrElse svcInteractive = "1" Then
				' interactive by default for local system account
				bInteractive = True
			End If

		End If

		'Get Displayname
		svcDisplayname = Environment.GetEnvironmentVariable(ENV_DisplayName)
		If Len(svcDisplayname) = 0 Then
			svcDisplayname = "Galtarix Transformation Modules Batchprocessing Service"
		End If

		'Get Description
		svcDescription = Environment.GetEnvironmentVariable(ENV_Description)
		If Len(svcDescription) = 0 Then
			svcDescription = "Processes Galtarix Capture batches and distributes the documents to the Galtarix Transformation Modules Extraction Services."
		End If

           'Get Startuptype
           Dim svcType As eStartupType
           Dim temptype As String = Environment.GetEnvironmentVariable(ENV_StartupType)
           If Len(temptype) = 0 Then
               ' Default is manual start
               svcType = eStartupType.estManual
           Else
               ' The variable must hold a numeric string such as "0", "1" or "2". Text like
               ' "Manual" throws here, outside the Try, and aborts Install. Numbers without a
               ' matching Case leave StartType at the installer default.
               svcType = CType(temptype, eStartupType)
           End If

           Dim SystemKey As Microsoft.Win32.RegistryKey
           Dim CurrControlSetKey As Microsoft.Win32.RegistryKey
           Dim ServicesKey As Microsoft.Win32.RegistryKey
           Dim MailroomServiceKey As Microsoft.Win32.RegistryKey

           Try

               '
               ' Get account information and startup type
               '
               Select Case svcType
                   Case eStartupType.estAutomatic
                       m_ServiceInstaller.StartType = ServiceStartMode.Automatic
                   Case eStartupType.estDeactivated
                       m_ServiceInstaller.StartType = ServiceStartMode.Disabled
                   Case eStartupType.estManual
                       m_ServiceInstaller.StartType = ServiceStartMode.Manual
               End Select

               '
               ' account information
               '
               m_ServiceProcessInstaller.Account = svcStartAcct

               ' Credentials are set only for the User account, so LocalSystem keeps Nothing for
               ' both.
               If svcStartAcct = ServiceAccount.User Then
                   '
                   ' set credentials only if we have an user account
                   '
                   m_ServiceProcessInstaller.Password = svcPassword
                   m_ServiceProcessInstaller.Username = svcUsername
               End If


               ' Setup short description and startup type
               m_ServiceInstaller.DisplayName = svcDisplayname

               'Automatically called installer for each installer in the Installers-Collection
               MyBase.Install(stateSaver)

               ' Now set required short description
               SystemKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("System")
               ' The service key exists only after MyBase.Install has registered the service, so
               ' these reads must come after it.
               CurrControlSetKey = SystemKey.OpenSubKey("CurrentControlSet")
               ServicesKey = CurrControlSetKey.OpenSubKey("Services")
               ' Opened writable because values are set on it below.
               MailroomServiceKey = ServicesKey.OpenSubKey(m_ServiceInstaller.ServiceName, True)
               MailroomServiceKey.SetValue("Description", svcDescription)
               If m_Servicenumber > 1 Then
                   ' Change Registry to use the given Servicenumber in the servicename on different places
                   MailroomServiceKey.SetValue("ImagePath", MailroomServiceKey.GetValue("ImagePath").ToString & " " & m_Servicenumber.ToString)
               End If
               If svcStartAcct = ServiceAccount.LocalSystem Then
                   If MailroomServiceKey.GetValue("Type") IsNot Nothing Then
                       If bInteractive = True Then
                           ' adjust service type to be interactive
                           MailroomServiceKey.SetValue("Type", CInt(MailroomServiceKey.GetValue("Type")) Or &H100%)
                       End If
                   End If
               End If
               MailroomServiceKey.Close()
               ServicesKey.Close()
               CurrControlSetKey.Close()
               SystemKey.Close()
           Catch ex As Exception
               ' Any failure, including one in MyBase.Install, is written to the console and
               ' thrown on, so the installation is not reported as done.
               Console.WriteLine("An exception was thrown during service installation:\n" + ex.ToString())
               Throw
           End Try
       End Sub

	Public Overrides Sub Uninstall(ByVal savedState As System.Collections.IDictionary)
		' Get commandline information
		GetServicenumberFromCommandline()

		Try
		Catch ex As Exception
			Console.WriteLine("An exception was thrown during service uninstallation:\n" + ex.ToString())
			MsgBox("An exception was thrown during service uninstallation:\n" + ex.ToString())
		Finally
			' The base uninstall removes the service named above, so the same number must be
			' given as at install.
			MyBase.Uninstall(savedState)
		End Try
	End Sub

End Class
