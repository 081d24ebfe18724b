Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.ServiceModel
Imports System.Windows.Forms
Imports Galtarix.AC7.BatchDef
Imports Galtarix.Licensing
Imports Galtarix.Server.Extraction
Imports Galtarix.Server.Scheduler.Interface
Imports Microsoft.Win32

''' <summary>
''' A scheduler that runs each task at once on an extraction server behind its test licence, as an extraction
''' process runs it; the scheduler's own processes stop at the licence activation. It answers off the calling window's thread.
''' </summary>
<ServiceBehavior(InstanceContextMode:=InstanceContextMode.Single, IncludeExceptionDetailInFaults:=True, UseSynchronizationContext:=False)>
Friend Class ExtractingScheduler
    Implements IScheduler
    Private ReadOnly m_Server As New clsExtractionServer With {.UnitTestLicenseProvider = New TestLicenseProvider}
    Private ReadOnly m_Done As New Queue(Of SchedulerTask)

    Public Sub Initialize(ByVal o As InitSchedulerObject, ByVal ClientId As Integer) Implements IScheduler.Initialize
    End Sub
    Public Sub Deinitialize(ByVal ClientId As Integer) Implements IScheduler.Deinitialize
    End Sub
    Public Sub SetBatchInfo(ByVal o As BatchStructureInfo, ByVal SessionID As Integer) Implements IScheduler.SetBatchInfo
    End Sub
    Public Function CreateSession(ByVal ProjectName As String, ByVal ProcessId As Integer, ByVal ClientId As Integer) As Integer Implements IScheduler.CreateSession
        Return 1
    End Function
    Public Sub CancelSession(ByVal SessionID As Integer) Implements IScheduler.CancelSession
    End Sub
    Public Sub CloseSession(ByVal SessionID As Integer) Implements IScheduler.CloseSession
    End Sub
    Public Sub ProcessTask(ByVal oTask As SchedulerTask, ByVal SessionID As Integer) Implements IScheduler.ProcessTask
        Try
            If oTask.TaskState = eTask.SchedulerTaskDocument Then
                m_Server.ProcessFolderDocument(oTask.ProjectPath, oTask.XFolderPath, oTask.GlobalDocumentID, oTask.Classify, oTask.Extraction, oTask.Validate, True, oTask.ServerInstance)
            Else
                m_Server.ProcessFolder(oTask.ProjectPath, oTask.XFolderPath, Nothing, oTask.ServerInstance, oTask.Extraction)
            End If
        Catch ex As Exception
            oTask.ErrorCode = eReturnCode.SchedulerReturnError
            oTask.ErrorMessage = ex.Message
        End Try
        m_Done.Enqueue(oTask)
    End Sub
    Public Function WaitForTaskCompletion(ByVal SessionID As Integer) As SchedulerTask Implements IScheduler.WaitForTaskCompletion
        Return If(m_Done.Count > 0, m_Done.Dequeue(), Nothing)
    End Function
End Class

''' <summary>A volume licence for every id, with enough left.</summary>
Friend Class TestLicenseProvider
    Implements ILicenseProvider
    Public ReadOnly Property IsEvaluationMode As Boolean Implements ILicenseProvider.IsEvaluationMode
        Get
            Return False
        End Get
    End Property
    Public Function VolumeLicenseExists(ByVal Id As Integer) As Boolean Implements ILicenseProvider.VolumeLicenseExists
        Return True
    End Function
    Public Function UseVolumeLicense(ByVal Id As Integer, ByVal Count As Integer) As Integer Implements ILicenseProvider.UseVolumeLicense
        Return 100
    End Function
End Class

''' <summary>
''' What several test classes set up and look for in the same way.
''' </summary>
Friend Module TestHelpers

    Friend Const ServerKey As String = "SOFTWARE\Galtarix\Transformation\4.0\Server"

    ''' <summary>
    ''' The capture installation at ServerPath, version 10.0.
    ''' </summary>
    Friend Sub RegisterCapture(ByVal ServerPath As String)
        Using Key = Registry.LocalMachine.CreateSubKey(AscentInfo.HKLM_REG_ROOT_ASCENT)
            Key.SetValue("CurrentVersion", "10.0")
            Key.SetValue("AppTitle", "Capture 10.0")
            Key.SetValue("ServerPath", ServerPath)
            Key.SetValue("ExePath", ServerPath)
            Key.SetValue("LocalPath", ServerPath)
        End Using
    End Sub

    ''' <summary>
    ''' Serves the scheduler on a free port of this machine and points the SchedulerPort setting at it.
    ''' </summary>
    Friend Function ServeScheduler(ByVal Scheduler As IScheduler) As ServiceHost
        Dim Listener As New TcpListener(IPAddress.Loopback, 0)
        Listener.Start()
        Dim Port As Integer = CType(Listener.LocalEndpoint, IPEndPoint).Port
        Listener.Stop()
        Using Key = Registry.LocalMachine.CreateSubKey(ServerKey)
            Key.SetValue("SchedulerPort", Port.ToString)
        End Using
        Dim Host As New ServiceHost(Scheduler)
        Host.AddServiceEndpoint(GetType(IScheduler), New NetTcpBinding, "net.tcp://localhost:" & Port & "/ServerScheduler")
        Host.Open()
        Return Host
    End Function

    ''' <summary>
    ''' The Project Builder's main window, made as clsAppStarter.Launch makes it once the licence is accepted: the branding
    ''' object, the window, then the settings roots that the window reads (unset before, as in a new process).
    ''' </summary>
    Friend Function StartProjectBuilder() As Galtarix.ProjectBuilder.frmMain
        Galtarix.ProjectBuilder.m_IOEM = New Galtarix.OEM.Product.OEMProjectBuilderInfo
        Galtarix.Locator.modInfo.REG_ROOT = Nothing
        Dim oMain As New Galtarix.ProjectBuilder.frmMain
        Galtarix.Locator.modInfo.REG_ROOT = "SOFTWARE\Galtarix\Transformation\4.0"
        Galtarix.Locator.modInfo.HKLM_REG_KEY_LANGUAGES = "SOFTWARE\Galtarix\Transformation\4.0\Languages"
        Galtarix.Locator.modInfo.REG_SEC_SETTINGS = "Settings"
        Galtarix.Shared.modMain.AppTitle = Galtarix.ProjectBuilder.m_IOEM.MsgBoxTitle
        Return oMain
    End Function

    ''' <summary>
    ''' A new empty folder in the temporary folder, its name starting with Prefix.
    ''' </summary>
    Friend Function MakeTempFolder(ByVal Prefix As String) As String
        Dim Folder As String = Path.Combine(Path.GetTempPath(), Prefix & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Folder)
        Return Folder
    End Function

    ''' <summary>
    ''' The first control of type T below Parent, depth first.
    ''' </summary>
    Friend Function Find(Of T As Control)(ByVal Parent As Control) As T
        For Each oChild As Control In Parent.Controls
            If TypeOf oChild Is T Then Return CType(oChild, T)
            Dim oFound As T = Find(Of T)(oChild)
            If oFound IsNot Nothing Then Return oFound
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' The text of a message box, Nothing for another window.
    ''' </summary>
    Friend Function MessageText(ByVal oForm As Form) As String
        Dim oField = oForm.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        Return If(oField Is Nothing, Nothing, CStr(oField.GetValue(oForm)))
    End Function

    ''' <summary>
    ''' A started timer that closes each message box that opens, one a tick, and adds its title and text to Shown.
    ''' </summary>
    Friend Function StartMessageBoxCloser(ByVal Shown As List(Of (Title As String, Text As String))) As Timer
        Dim Closer As New Timer With {.Interval = 100}
        AddHandler Closer.Tick, Sub()
                                    For Each Box As Form In Application.OpenForms
                                        Dim Text As String = MessageText(Box)
                                        If Text Is Nothing Then Continue For
                                        Shown.Add((Box.Text, Text))
                                        Box.Close()
                                        Exit For
                                    Next
                                End Sub
        Closer.Start()
        Return Closer
    End Function

    ''' <summary>
    ''' Runs Action while a timer closes each message box it shows; gives the texts shown.
    ''' </summary>
    Friend Function CloseMessageBoxes(ByVal Action As Action) As List(Of String)
        Return RunClosingMessageBoxes(Action).Select(Function(Box) Box.Text).ToList()
    End Function

    ''' <summary>
    ''' Runs Action while a timer closes each message box it shows; gives the titles and texts shown.
    ''' </summary>
    Friend Function RunClosingMessageBoxes(ByVal Action As Action) As List(Of (Title As String, Text As String))
        Dim Shown As New List(Of (Title As String, Text As String))
        Dim Closer As Timer = StartMessageBoxCloser(Shown)
        Try
            Action()
        Finally
            Closer.Dispose()
        End Try
        Return Shown
    End Function

End Module
