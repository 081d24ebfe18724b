' Startup for a server configuration tool. It first proves it can write to the machine-wide server
' registry key, then reads the product name and loads OEM resources from the executable's folder.
' Next it initializes the culture and shows the login dialog. Each failed step before the culture
' setup shows a message and ends the program before the dialog opens. A culture failure only shows
' the error, and startup continues. The registry key handle, the OEM interfaces and the title stay
' in module fields while the dialog runs.
Imports Microsoft.Win32
Imports System.Reflection
Imports Galtarix.OEM
Imports Galtarix.Shared

Module modMain

#Region "Constants"

    Private Const REG_TestAccessRights As String = "TestAccessRights"

    'This registry entry contains the OEM (for "HKEY_LOCAL_MACHINE\SOFTWARE\Galtarix\Transformation" key)
    Friend Const REG_OEM As String = "ProductName"
    Friend Const REG_ServiceLanguage As String = "ServiceLanguage"
    Friend Const REG_AutoStartBatchProcessing As String = "AutoStartBatchProcessing"
    Friend Const REG_BatchMode As String = "BatchMode"
    Friend Const REG_MaxUsedCores As String = "MaxUsedCores"
    Friend Const REG_MaxUsedMemory As String = "MaxUsedMemory"

    Friend Const SCHEDULERSERVICENAME As String = "Server Scheduler"
    Friend Const KBMODULESERVICENAME As String = "KBModule Service"

#End Region

#Region "    Variables   "

    Private m_sOEM As String

    'This variable contains the text displayed is the title
    Friend m_sCaptureAppTitle As String

    Friend m_IOEM_PB As IOEM_ProjectBuilder
    Friend m_IOEM_Modules As IOEM_Server
    Friend m_ServerReg As RegistryKey

#End Region

#Region "Startup Class"
    <STAThread()> _
    Public Sub Main()

        Dim sAppPath As String
        Dim sAssemblyPath As String
        Dim dlgSetupLogin As dlgSetupLogin
        Dim oInfo As Galtarix.OEM.OEMInfo

        'Check if the key exists, try to have write permission there
        Try
            ' CreateSubKey opens the key or creates it. Writing a test value proves write access,
            ' and any exception ends startup with a message about missing administrator rights.
            m_ServerReg = Registry.LocalMachine.CreateSubKey("SOFTWARE\Galtarix\Transformation\4.0\Server")
            m_ServerReg.SetValue(REG_TestAccessRights, REG_TestAccessRights)
        Catch ex As Exception
            MsgBox(My.Resources.modMain_lng.NoAdminRights, MsgBoxStyle.Exclamation)
            Exit Sub
        End Try
        ' The test value is removed once access is confirmed, so it does not stay in the registry.
        m_ServerReg.DeleteValue(REG_TestAccessRights)

        'Read OEM from registry
        Dim sRegistry As RegistryKey
        Try
            sRegistry = Registry.LocalMachine.OpenSubKey("SOFTWARE\Galtarix\Transformation")
            ' If the key is missing, sRegistry is Nothing, so GetValue throws and the catch sets
            ' an empty product name.
            m_sOEM = CStr(sRegistry.GetValue(modMain.REG_OEM))
        Catch ex As Exception
            m_sOEM = ""
        End Try

        ' Len treats Nothing as 0, so a missing value and an empty value are both rejected here.
        If Len(m_sOEM) = 0 Then
            MsgBox(My.Resources.modMain_lng.ProductNameNotFound, MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        'Try to initialize the OEM informations
        sAssemblyPath = Assembly.GetExecutingAssembly().Location
        ' The file name is cut at the last separator, so "C:\Dir\App.exe" becomes "C:\Dir".
        sAppPath = sAssemblyPath.Substring(0, sAssemblyPath.LastIndexOf(IO.Path.DirectorySeparatorChar))
        oInfo = New OEMInfo() 'This class is required for Galtarix.OEM to recognize the rootpath
        Try
            m_IOEM_PB = oInfo.InitProjectBuilderResources(sAppPath)
            m_IOEM_Modules = oInfo.InitServerResources(sAppPath)
        Catch ex As Exception
            MessageBox.Show(My.Resources.modMain_lng.ErrorStartingApplicationOEM & vbCrLf & ex.Message & vbCrLf & My.Resources.modMain_lng.ErrorContactYourAdministrator, "", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try

        'Try to initialize the culture info
        Try
            Culture.InitializeCulture("SOFTWARE\Galtarix\Transformation\4.0")
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

        m_sCaptureAppTitle = Galtarix.AC7.BatchDef.AscentInfo.AppTitleWithoutVersion

        dlgSetupLogin = New dlgSetupLogin()
        ' Application.Run blocks until the login dialog closes. Only then is the dialog disposed.
        Application.Run(dlgSetupLogin)
        dlgSetupLogin.Dispose()
        dlgSetupLogin = Nothing

    End Sub

    Friend ReadOnly Property OEM() As String
        Get
            Return m_sOEM
        End Get
    End Property

#End Region
End Module
