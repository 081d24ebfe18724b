' Starts or stops two Windows services by their fixed service names through a ServiceController,
' and reports failures in a message box rather than by throwing. Each public-facing Friend method
' builds a localized display name with OEM, used only in those messages, and hands off to a shared
' start or stop routine. Both routines treat a service that is already in the target state, or
' whose status cannot be read, as success. They wait up to 30 seconds for the new state and allow
' one retry before giving up.
Imports Microsoft.VisualBasic
Imports System.Runtime.InteropServices

Public Class ServiceUtil

    ''' <summary>
    ''' GetSystemInfo fills this block by reference, writing into the fields in their declared
    ''' order, so the order of the fields must be kept.
    ''' </summary>
    Private Structure Systeminfo
        Dim dwOEMID As Integer
        Dim dwPagesize As Integer
        Dim lpMinimumApplicationAddress As Integer
        Dim lpMaximumApplicationAddress As Integer
        Dim dwActiveProcessorMask As Integer
        Dim dwNumberOfProcessors As Integer
        Dim dwProcessorType As Integer
        Dim dwAllocationGranularity As Integer
        Dim dwReserved As Integer
    End Structure

    Private Const CMD_AppWinStyle = AppWinStyle.Hide
    Private Const CMD_Command = "c"

    Private Declare Sub GetSystemInfo Lib "kernel32" (ByRef lpSystemInfo As Systeminfo)

    ''' <summary>
    ''' On success the logon token comes back through phToken, and the Boolean result reports
    ''' whether the logon worked.
    ''' </summary>
    Private Declare Auto Function LogonUser Lib "advapi32.dll" ( _
        ByVal lpszUsername As String, _
        ByVal lpszDomain As String, _
        ByVal lpszPassword As String, _
        ByVal dwLogonType As Int32, _
        ByVal dwLogonProvider As Int32, _
        ByRef phToken As IntPtr) As Boolean

    ''' <summary>
    ''' Returns the number of characters written into lpBuffer, and zero when no message could be
    ''' formatted.
    ''' </summary>
    <DllImport("kernel32.dll")> _
    Public Shared Function FormatMessage(ByVal dwFlags As Integer, _
           ByRef lpSource As IntPtr, _
           ByVal dwMessageId As Integer, _
           ByVal dwLanguageId As Integer, _
           ByRef lpBuffer As String, _
           ByVal nSize As Integer, _
           ByRef Arguments As IntPtr) As Integer
    End Function

    ''' <summary>
    ''' The explicit ANSI alias means both strings are marshalled as ANSI text.
    ''' </summary>
    Private Declare Function SetEnvironmentVariable Lib "kernel32" _
    Alias "SetEnvironmentVariableA" (ByVal lpName As String, _
       ByVal lpValue As String) As Integer



#Region "Internal Methods to start modules"
    ''' <summary>
    ''' The service is found by its fixed name "KBModule Service"; the formatted display name only
    ''' appears in error messages.
    ''' </summary>
    Friend Function StartKBLService() As Boolean
        Dim strKBDisplayName As String = String.Format(My.Resources.clsServiceUtil_lng.AC_KBServiceDisplayName, OEM)
        Dim strKBService As String = "KBModule Service"
        If InternalStartService(strKBService, strKBDisplayName) = False Then
            Return False
        End If
        Return True
    End Function

    Friend Function StartSchedulerService() As Boolean
        Dim strEXTDisplayName As String = String.Format(My.Resources.clsServiceUtil_lng.EXT_ServiceDisplayName, OEM)
        Dim strEXTService As String = "Server Scheduler"
        If InternalStartService(strEXTService, strEXTDisplayName) = False Then
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Returns False only when the service could be asked to start but never reached Running; every
    ''' other path returns True.
    ''' </summary>
    Private Function InternalStartService(ByVal ServiceName As String, ByVal DisplayName As String) As Boolean

        Dim waitinginterval As Integer = 30 ' maximum amount of time to wait for a service in seconds
        Using SC As New System.ServiceProcess.ServiceController

            Try
                SC.ServiceName = ServiceName
                SC.Refresh()
                If SC.Status = ServiceProcess.ServiceControllerStatus.Running Then
                    Return True
                End If
            Catch ex As Exception
                ' Any exception while reading the status, such as the service not existing, counts
                ' as success, so no start is attempted.
                Return True
            End Try

            ' service is stopped, start it 
            ' if an error occures, show a message and cancel the operation
            Try
                ' Start throws when the service cannot be started, for example if it is disabled,
                ' and the caller gets False at once.
                SC.Start()
            Catch ex As Exception
                MessageBox.Show(String.Format(My.Resources.clsServiceUtil_lng.Error_ServiceCannotBeStarted, DisplayName) & " " & ex.Message)
                Return False
            End Try

            ' wait until the service is really started
            Try
                ' WaitForStatus throws a TimeoutException once the 30 seconds pass. In the worst
                ' case the whole call blocks for about 60 seconds, counting the retry.
                SC.WaitForStatus(ServiceProcess.ServiceControllerStatus.Running, (TimeSpan.FromSeconds(waitinginterval)))
                SC.Refresh()
            Catch ex As Exception
                ' probably timeout reached
                Try
                    ' A second start request is sent after a failed wait; if it fails or the service
                    ' still does not reach Running, a message is shown and the method returns False.
                    SC.Start()
                    SC.WaitForStatus(ServiceProcess.ServiceControllerStatus.Running, (TimeSpan.FromSeconds(waitinginterval)))
                Catch ex2 As Exception
                    MessageBox.Show(String.Format(My.Resources.clsServiceUtil_lng.Error_ServiceCannotBeStarted, DisplayName) & " " & ex2.Message)
                    Return False
                End Try
            End Try

            ' Reached only after one of the two waits saw Running.
            Return True
        End Using

    End Function
#End Region


#Region "Internal Methods to stop modules"
    ''' <summary>
    ''' Mirrors StartKBLService but stops the same service and display name.
    ''' </summary>
    Friend Function StopKBLService() As Boolean
        Dim strKBDisplayName As String = String.Format(My.Resources.clsServiceUtil_lng.AC_KBServiceDisplayName, OEM)
        Dim strKBService As String = "KBModule Service"
        If InternalStopService(strKBService, strKBDisplayName) = False Then
            Return False
        End If
        Return True
    End Function

    Friend Function StopSchedulerService() As Boolean
        Dim strEXTDisplayName As String = String.Format(My.Resources.clsServiceUtil_lng.EXT_ServiceDisplayName, OEM)
        Dim strEXTService As String = "Server Scheduler"
        If InternalStopService(strEXTService, strEXTDisplayName) = False Then
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Uses the same status rules as InternalStartService, with Stopped as the target state:
    ''' already Stopped or an unreadable status returns True without acting.
    ''' </summary>
    Private Function InternalStopService(ByVal ServiceName As String, ByVal DisplayName As String) As Boolean

        Dim waitinginterval As Integer = 30 ' maximum amount of time to wait for a service in seconds
        Using SC As New System.ServiceProcess.ServiceController

            Try
                SC.ServiceName = ServiceName
                SC.Refresh()
                If SC.Status = ServiceProcess.ServiceControllerStatus.Stopped Then
                    Return True
                End If
            Catch ex As Exception
                Return True
            End Try

            ' Gives at most two stop attempts. A failure when i = 0 is swallowed and retried, and
            ' only a failure when i = 1 reports an error and returns False.
            For i As Integer = 0 To 1

                ' service is running, try to stop it
                ' if an error occures, then show a message box and cancel the operation
                Try
                    SC.Stop()
                    ' wait until service is really stopped
                    SC.WaitForStatus(ServiceProcess.ServiceControllerStatus.Stopped, (TimeSpan.FromSeconds(waitinginterval)))
                    ' Leaves the loop as soon as a wait sees Stopped, so the second attempt runs
                    ' only after the first fails.
                    Exit For

                Catch ex As Exception
                    If i = 1 Then
                        ' The message box title is OEM, unlike the untitled box used by
                        ' InternalStartService.
                        MessageBox.Show(String.Format(My.Resources.clsServiceUtil_lng.Error_ServiceCannotBeStopped, DisplayName) & ex.Message, OEM)
                        Return False
                    End If
                End Try

            Next

            ' Reached after either attempt succeeds.
            Return True
        End Using

    End Function

#End Region


End Class
