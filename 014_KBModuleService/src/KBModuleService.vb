Option Strict Off

Imports System.ServiceProcess

''' <summary>
''' Runs as a Windows service whose work happens on the thread that enters Main. The service control
''' loop runs on a second thread and reaches the work only through the shared stop flags.
''' </summary>
<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Public Class KBModuleService
    Inherits System.ServiceProcess.ServiceBase

    '<Summary>
    'Required by the Component Designer
    '</Summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Set by OnStop and polled by the login and processing loops, so a stop is noticed within a
    ''' second.
    ''' </summary>
    Private Shared m_bMustStop As Boolean = False
    Private Shared m_ControlThread As System.Threading.Thread
    Private Shared m_bExit As Boolean = False
    Private Const SECKEY As String = "<ENCRYPTION_KEY>"
    Private Shared WithEvents m_KBModule As Galtarix.AC7.KBModule.clsKBModule

    Public Sub New()
        MyBase.New()

        '<Summary>
        'NOTE: The Designer requires the following call
        '</Summary>
        InitializeComponent()

    End Sub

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

    '<Summary>
    'Required by the Component Designer
    'It can be modified using the Component Designer ' do not modify it using the code editor.
    '</Summary>
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
        Me.ServiceName = "Knowledge Base Learning Service"
    End Sub

    Protected Overloads Overrides Sub OnStart(ByVal args() As String)
        m_bMustStop = False
    End Sub

    Protected Overloads Overrides Sub OnStop()
        m_bMustStop = True
        m_bExit = True
    End Sub

    <STAThread()> _
    Public Overloads Shared Sub Main()
        ' A failure to set the culture is ignored so the service still starts.
        Try
            'Set the current regional format to English
            Galtarix.Shared.Culture.InitializeCultureForService("SOFTWARE\Galtarix\Transformation\4.0")
        Catch ex As Exception
        End Try

        m_bExit = False
        ' ServiceBase.Run blocks, so it gets its own thread, leaving this one free for login and
        ' batch processing.
        m_ControlThread = New System.Threading.Thread(AddressOf CreateService)
        m_ControlThread.Start()

        Dim szError As String = ""
        Dim nTick As Integer
        Dim Username As String = ""
        Dim Password As String = ""

        Call GetLoginDataFromRegistry(Username, Password)
        If m_KBModule Is Nothing Then
            Try
                m_KBModule = New Galtarix.AC7.KBModule.clsKBModule(Nothing, "")
            Catch Ex As Exception
                Dim evlLog As New EventLog
                evlLog.Log = "Application"
                evlLog.Source = "Online Learning"
                evlLog.WriteEntry(Ex.Message, EventLogEntryType.Error)
                ' Without the module there is nothing to process, so the error goes to the
                ' Application event log and Main ends.
                Exit Sub
            End Try
            ' Login is retried every 60 seconds until it succeeds, checking the stop flag once a
            ' second.
            While Not m_KBModule.Login(szError, False, Username, Password)
                For nTick = 1 To 60
                    System.Threading.Thread.Sleep(1000)
                    If m_bMustStop = True Then
                        Exit Sub
                    End If
                Next
            End While
        End If

        While (m_bExit = False)
            ' Twenty half-second sleeps give about 10 seconds between batch runs while still
            ' reacting to a stop within half a second.
            For nTick = 1 To 20 'if we need to process, take this as the chance to interrupt
                System.Threading.Thread.Sleep(500)
                If m_bMustStop = True Then
                    If Not m_KBModule Is Nothing Then
                        m_KBModule.Logout()
                        m_KBModule = Nothing
                    End If

                    Try
                        'stop PD.NET engine to prevent "COM exception" after TOP stop request
                        Dim CSCPDFDoc As New Galtarix.Cascade.Image.PDFDocument.CscPDFDocument
                        CSCPDFDoc.StopPDFLibEngineGracefully()
                    Catch ex As Exception
                    End Try

                    Exit While
                End If
            Next
            m_KBModule.ProcessBatch(0, False)
            GC.Collect()
        End While
    End Sub

    Public Shared Sub CreateService()
        ' Start the service
        Dim ServicesToRun(0) As ServiceBase
        ServicesToRun(0) = New KBModuleService
        ServiceBase.Run(ServicesToRun)
    End Sub

    ''' <summary>
    ''' A missing key or any error leaves the caller's values as passed in, empty here, and the
    ''' login is attempted anyway; an error is written to the event log.
    ''' </summary>
    Public Shared Sub GetLoginDataFromRegistry(ByRef Username As String, ByRef Password As String)
        Dim keyLocalMachine As Microsoft.Win32.RegistryKey
        Dim key As Microsoft.Win32.RegistryKey

        Try
            keyLocalMachine = Microsoft.Win32.Registry.LocalMachine
            key = keyLocalMachine.OpenSubKey("SOFTWARE\Galtarix\Transformation\4.0\Server")
            If Not key Is Nothing Then
                Username = key.GetValue("Username", "").ToString
                Password = key.GetValue("PasswordAC", "").ToString
                Galtarix.Shared.modEncryption.Decrypt(Password, SECKEY, "Password decryption failed")
                key.Close()
            End If

        Catch Ex As Exception
            Try
                EventLog.WriteEntry("Online Learning", "GetLoginDataFromRegistry: " & Ex.Message, EventLogEntryType.Error)
            Catch
            End Try
        End Try
    End Sub

End Class
