' Runs a Windows service that repeatedly drives a shared mailroom batch processor and publishes
' its throughput as Windows performance counters. Main reads an optional instance number, starts
' the service dispatcher on a separate thread through CreateService, and prepares the counter
' category and instances. It then logs the processor in with credentials read from the registry
' and calls ProcessBatch roughly every ten seconds until OnStop sets the exit flags. Events from
' the shared clsMailroom object update Shared totals and counters, so the service instance and the
' Main thread work on the same static state. The ChildServices event has to arrive before
' ExtractionFinished; until then the per-service speed lists are Nothing and the throughput
' updates fail inside a Try that discards the error.
Imports System.ServiceProcess

Imports Galtarix.AC7.Server.Mailroom
Imports Galtarix.Shared

Imports System.Threading
Imports Microsoft.Win32

''' <summary>
''' Service host class. All working state is Shared because the ServiceBase instance lives on the
''' dispatcher thread while Main runs the processing loop on the process's first thread.
''' </summary>
Public Class MailroomService
    Inherits System.ServiceProcess.ServiceBase
    Public Declare Function QueryPerformanceCounter Lib "kernel32.dll" (ByRef ticks As Integer) As Boolean
#Region " Component Designer generated code "

    Dim Components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Disposes the designer container, if one was created, before letting ServiceBase release its
    ''' own resources.
    ''' </summary>
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso Not Components Is Nothing Then
            Components.Dispose()
        End If

        MyBase.Dispose(disposing)
    End Sub

#End Region
    ''' <summary>
    ''' Declared WithEvents, so the Handles clauses further down attach to whichever clsMailroom
    ''' object Main assigns here.
    ''' </summary>
    Private Shared WithEvents m_objMailroom As clsMailroom

    ''' <summary>
    ''' Not a constant: GetDisplayName fills it from the service's registry DisplayName, and both
    ''' SetupPerformanceCounters and CreatePerformanceCounters read it, so it must be set before
    ''' either of them runs.
    ''' </summary>
    Private Shared PERF_CNT_CATEGORY As String
    Private Const PERF_CNT_CATEGORY_DESC As String = "Batch Processing Services monitored for performance"
    Private Const PERF_CNT_TOTAL_PGS_HR As String = "# Pages / Hr"
    Private Const PERF_CNT_TOTAL_PGS_HR_DESC As String = "Total number of pages processed per hour"
    Private Const PERF_CNT_AVG_PGS_HR As String = "Avg # Pages / Hr"
    Private Const PERF_CNT_AVG_PGS_HR_DESC As String = "Average number of pages processed per hour"
    Private Const PERF_CNT_TOTAL_DOCS_HR As String = "# Documents / Hr"
    Private Const PERF_CNT_TOTAL_DOCS_HR_DESC As String = "Total number of documents processed per hour"
    Private Const PERF_CNT_AVG_DOCS_HR As String = "Avg # Documents / Hr"
    Private Const PERF_CNT_AVG_DOCS_HR_DESC As String = "Average number of documents executed per hour"
    Private Const PERF_CNT_NUM_CHILD_SRV As String = "# Services"
    Private Const PERF_CNT_NUM_CHILD_SRV_DESC As String = "Number of child services"
    Private Const PERF_CNT_SRV_STATE As String = "Service State"
    Private Const PERF_CNT_SRV_STATE_DESC As String = "Current state of the service"
    Private Const PERF_CNT_RATE_VALID_FIELDS As String = "Valid Fields Rate"
    Private Const PERF_CNT_RATE_VALID_FIELDS_DESC As String = "Rate of valid fields"
    Private Const PERF_CNT_RATE_VALID_DOCS As String = "Valid Docs Rate"
    Private Const PERF_CNT_RATE_VALID_DOCS_DESC As String = "Rate of valid documents"
    Private Const PERF_CNT_NUM_BATCHCLASSES As String = "# Batch Classes"
    Private Const PERF_CNT_NUM_BATCHCLASSES_DESC As String = "Number of batch classes processed"

    ' IMPORTANT: This key MUST be the same as in Galtarix.Imaging.Workflow.WorkflowBase
    Private Const SECKEY As String = "<SECRET_KEY>"

    ''' <summary>
    ''' The spans hold the time elapsed since m_CurrentSpeedDT and m_AverageSpeedDT. They are
    ''' recomputed by the main loop and by each extraction event.
    ''' </summary>
    Private Shared m_CurrentSpeedTimeSpan As TimeSpan
    Private Shared m_AvgSpeedTimeSpan As TimeSpan
    ''' <summary>
    ''' The "Current" totals count pages and documents since the last rate update and go back to 0
    ''' after every successful ExtractionFinished. The "Average" totals build up over a window of at
    ''' most 60 minutes.
    ''' </summary>
    Private Shared m_CurrentPagesTotal As Integer
    Private Shared m_AveragePagesTotal As Integer
    Private Shared m_CurrentDocumentsTotal As Integer
    Private Shared m_AverageDocumentsTotal As Integer
    ''' <summary>
    ''' Last reported rate for each child service, indexed by serviceID. ChildServices sizes these
    ''' lists to NumberOfChildServices + 1 entries, and the summed rates become the "per Hr" total
    ''' counters.
    ''' </summary>
    Private Shared m_ProcessorsCurrentPageSpeed As Collections.Generic.List(Of Integer)
    Private Shared m_ProcessorsCurrentDocumentSpeed As Collections.Generic.List(Of Integer)
    ''' <summary>
    ''' Compared with each incoming serviceID. When the same ID reports twice in a row, a new pass
    ''' is assumed and every per-service rate is cleared first. The field starts at 0.
    ''' </summary>
    Private Shared m_LastProcessedServiceID As Integer

    ''' <summary>
    ''' These give the valid-document percentage for the current batch. BatchClosed resets both
    ''' fields to 0.
    ''' </summary>
    Private Shared m_NumberOfValidDocuments As Integer
    Private Shared m_TotalNumberOfDocuments As Integer

    Private Shared m_BatchOpenDT As Date
    ''' <summary>
    ''' Starts as Date.MinValue, so on the first pass through the main loop it looks more than two
    ''' minutes old and is reset at once.
    ''' </summary>
    Private Shared m_CurrentSpeedDT As Date
    Private Shared m_AverageSpeedDT As Date

    ''' <summary>
    ''' Set by InitializeComponent when CreateService constructs the service. It is used as the
    ''' instance name of every counter.
    ''' </summary>
    Private Shared m_serviceInstanceName As String

    Private Shared m_totalPagesPerHr As PerformanceCounter
    Private Shared m_avgPagesPerHr As PerformanceCounter
    Private Shared m_totalDocsPerHr As PerformanceCounter
    Private Shared m_avgDocsPerHr As PerformanceCounter
    Private Shared m_childServiceCount As PerformanceCounter
    Private Shared m_serviceState As PerformanceCounter
    Private Shared m_validFieldsRate As PerformanceCounter
    Private Shared m_validDocsRate As PerformanceCounter
    Private Shared m_numberOfBatchClassesProcessed As PerformanceCounter

    ''' <summary>
    ''' This thread runs CreateService. ServiceBase.Run blocks there for as long as the service is
    ''' registered with the service control manager.
    ''' </summary>
    Private Shared m_ControlThread As Thread
    ''' <summary>
    ''' m_bExit ends the processing loop. m_bMustStop makes Main leave its sleep loops within about
    ''' a second. OnStop sets both flags from the dispatcher thread.
    ''' </summary>
    Private Shared m_bExit As Boolean
    Private Shared m_bMustStop As Boolean = False

    Sub New()
        MyBase.New()

        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Process entry point. It never returns while the service runs, because it owns the processing
    ''' loop. It returns when a stop flag is seen during one of its sleeps.
    ''' </summary>
    <STAThread()> _
    Shared Sub Main()

        Dim strBatchCategory As String = ""
        Dim i As Integer
        Dim strUsername As String = ""
        Dim strPassword As String = ""

        Try
            ' A failure to set up culture is ignored, so startup continues with the default
            ' culture.
            Culture.InitializeCultureForService("SOFTWARE\Galtarix\Transformation\4.0")
        Catch ex As Exception
        End Try

        ' The single optional argument is an instance number from 1 to 4 and is stored zero-based
        ' as the shift. For example, "3" gives 2, "7" is clamped to 3, "0" is raised to 0, and a
        ' missing or non-numeric argument gives 0. GetServiceName parses the same argument.
        If Environment.GetCommandLineArgs.Length <> 2 Then
            clsMailroom.m_ServiceShift = 0
        Else
            Try
                clsMailroom.m_ServiceShift = Integer.Parse(Environment.GetCommandLineArgs(1)) - 1

                'just in case
                If clsMailroom.m_ServiceShift < 0 Then
                    clsMailroom.m_ServiceShift = 0
                End If

                If clsMailroom.m_ServiceShift > 3 Then
                    clsMailroom.m_ServiceShift = 3
                End If
            Catch ex As Exception
                clsMailroom.m_ServiceShift = 0
            End Try
        End If

        m_bExit = False

        'start thread
        m_ControlThread = New Thread(New ThreadStart(AddressOf CreateService))
        ' The dispatcher is started on its own thread so that Main can continue into the setup and
        ' processing loop below. ServiceBase.Run does not return here.
        m_ControlThread.Start()

        'INIT performance counters
        GetDisplayName()
        SetupPerformanceCounters()
        CreatePerformanceCounters()


        GetLoginDataFromRegistry(strUsername, strPassword)

        ' Login is retried every 60 seconds. The stop flag is checked once a second, so a stop
        ' request during the retries returns from Main without processing anything.
        If m_objMailroom Is Nothing Then
            m_objMailroom = New clsMailroom(clsMailroom.eBatchMode.EBatch, Nothing, "")
            While m_objMailroom.Login(strBatchCategory, False, strUsername, strPassword) = False
                For i = 1 To 60
                    System.Threading.Thread.Sleep(1000)
                    If m_bMustStop Then Exit Sub
                Next

            End While
        End If


        While Not m_bExit

            ' If no extraction has updated the rates for more than two minutes, the total-per-hour
            ' counters are set to 0 so that an idle service shows no throughput. Moving
            ' m_CurrentSpeedDT also means the next computed rate covers only the time since this
            ' reset.
            m_CurrentSpeedTimeSpan = Now.Subtract(m_CurrentSpeedDT)
            If (m_CurrentSpeedTimeSpan.TotalMinutes > 2) Then
                m_CurrentSpeedDT = Now
                Try
                    m_totalPagesPerHr.RawValue = 0
                    m_totalDocsPerHr.RawValue = 0
                Catch
                End Try
            End If

            ' Waits about ten seconds in 500 ms steps between batch calls, so that a stop request
            ' is noticed within half a second.
            For i = 1 To 20
                Thread.Sleep(500)
                If m_bMustStop Then Exit Sub
            Next


            ' Event handlers below are raised from this call. A stop request that arrives during
            ' the call takes effect only after it returns.
            m_objMailroom.ProcessBatch(0, False)
            System.GC.Collect()

        End While


    End Sub

    ''' <summary>
    ''' Reads the Username and PasswordAC values from the server registry key under HKLM and passes
    ''' the stored password to Decrypt together with SECKEY. Results come back through the ByRef
    ''' arguments.
    ''' </summary>
    Public Shared Sub GetLoginDataFromRegistry(ByRef Username As String, ByRef Password As String)
        Dim oKey As RegistryKey
        Dim oroot As RegistryKey
        Try
            oroot = Registry.LocalMachine
            oKey = oroot.OpenSubKey("SOFTWARE\Galtarix\Transformation\4.0\Server")

            ' If the key is missing, the username and password stay empty, and the login loop
            ' keeps retrying with them. Any registry error is written to the event log.
            If Not oKey Is Nothing Then
                Username = oKey.GetValue("Username", "").ToString
                Password = oKey.GetValue("PasswordAC", "").ToString

                Decrypt(Password, SECKEY, "Password decryption failed")
                oKey.Close()
            End If
        Catch e As Exception
            Try
                ' Logged under the name that GetServiceName works out for this instance. A failure
                ' to write the log is itself ignored.
                System.Diagnostics.EventLog.WriteEntry(GetServiceName(), "GetLoginDataFromRegistry: " & e.Message, EventLogEntryType.Error)
            Catch
            End Try
        End Try

    End Sub

    ''' <summary>
    ''' Runs on m_ControlThread. It creates the only MailroomService instance and hands it to the
    ''' service control manager.
    ''' </summary>
    Public Shared Sub CreateService()
        Dim ServicesToRun() As System.ServiceProcess.ServiceBase
        ServicesToRun = New System.ServiceProcess.ServiceBase() {New MailroomService()}
        System.ServiceProcess.ServiceBase.Run(ServicesToRun)

    End Sub


    'NOTE: The following procedure is required by the Component Designer
    'It can be modified using the Component Designer.
    'DO NOT MODIFY it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Const MailroomServiceName As String = "Mailroom Service"
        m_serviceInstanceName = MailroomServiceName
        ServiceName = MailroomServiceName
    End Sub

    ''' <summary>
    ''' Only clears the stop flag. Main has already started the real work independently of this
    ''' callback.
    ''' </summary>
    Protected Overrides Sub OnStart(ByVal args() As String)
        m_bMustStop = False
    End Sub

    ''' <summary>
    ''' Removes the counter instances and stops the current batch, then raises both flags. Main's
    ''' loop sees them at its next 500 ms check or once the current ProcessBatch call returns.
    ''' </summary>
    Protected Overrides Sub OnStop()

        RemovePerformanceCounters()
        clsMailroom.StopBatch()
        m_bMustStop = True
        m_bExit = True

    End Sub


    '------ PERFMON metrics ----------
    Public Shared Function GetServiceName() As String
        ' Maps the same command-line argument to the installed service name. A value of 1 gives
        ' "Mailroom Service" and 2 to 4 give, for example, "Mailroom Service 2". Out-of-range
        ' values are clamped and bad input gives instance 1.
        Dim j As Integer

        If Environment.GetCommandLineArgs.Length <> 2 Then
            j = 1
        Else
            Try
                j = Integer.Parse(Environment.GetCommandLineArgs(1))

                'just in case
                If j < 1 Then
                    j = 1
                End If

                If j > 4 Then
                    j = 4
                End If
            Catch ex As Exception
                j = 1
            End Try
        End If

        'First service
        If j = 1 Then
            GetServiceName = "Mailroom Service"
        Else
            GetServiceName = "Mailroom Service" & " " & j.ToString

        End If

    End Function

    ''' <summary>
    ''' Walks HKLM\System\CurrentControlSet\Services to this instance's key and uses its DisplayName
    ''' as the counter category, falling back to "Document Services". There is no Try, so a missing
    ''' service key raises an exception out of Main before the login starts.
    ''' </summary>
    Public Shared Sub GetDisplayName()
        Dim oroot As RegistryKey = Registry.LocalMachine
        Dim okey As RegistryKey = oroot.OpenSubKey("System")
        Dim oKey1 As RegistryKey = okey.OpenSubKey("CurrentControlSet")
        Dim oKey2 As RegistryKey = oKey1.OpenSubKey("Services")
        Dim oKey3 As RegistryKey = oKey2.OpenSubKey(GetServiceName, True)

        PERF_CNT_CATEGORY = oKey3.GetValue("DisplayName", "Document Services").ToString()
        oKey3.Close()
        oKey2.Close()
        oKey1.Close()
        okey.Close()
    End Sub

    ''' <summary>
    ''' Creates the category with nine NumberOfItems32 counters only when it does not exist yet. An
    ''' existing category is left unchanged, so a newly added counter appears only once the category
    ''' has been recreated. Creation errors, such as missing rights, are discarded.
    ''' </summary>
    Public Shared Sub SetupPerformanceCounters()
        Try

            If PerformanceCounterCategory.Exists(PERF_CNT_CATEGORY) = False Then
                Try
                    Dim oColCDC As New CounterCreationDataCollection
                    Dim oCDC_TotalPagesPerHour As New CounterCreationData(PERF_CNT_TOTAL_PGS_HR, _
                                                                         PERF_CNT_TOTAL_PGS_HR_DESC, _
                                                                         PerformanceCounterType.NumberOfItems32)
                    oColCDC.Add(oCDC_TotalPagesPerHour)

                    Dim oCDC_AvgPagesPerHour As New CounterCreationData(PERF_CNT_AVG_PGS_HR, _
                                                                        PERF_CNT_AVG_PGS_HR_DESC, _
                                                                        PerformanceCounterType.NumberOfItems32)
                    oColCDC.Add(oCDC_AvgPagesPerHour)

                    Dim oCDC_TotalDocsPerHour As New CounterCreationData(PERF_CNT_TOTAL_DOCS_HR, _
                                                                         PERF_CNT_TOTAL_DOCS_HR_DESC, _
                                                                         PerformanceCounterType.NumberOfItems32)
                    oColCDC.Add(oCDC_TotalDocsPerHour)

                    Dim oCDC_AvgDocsPerHour As New CounterCreationData(PERF_CNT_AVG_DOCS_HR, _
                                                                       PERF_CNT_AVG_DOCS_HR_DESC, _
                                                                       PerformanceCounterType.NumberOfItems32)
                    oColCDC.Add(oCDC_AvgDocsPerHour)

                    Dim oCDC_NumChildServices As New CounterCreationData(PERF_CNT_NUM_CHILD_SRV, _
                                                                         PERF_CNT_NUM_CHILD_SRV_DESC, _
                                                                         PerformanceCounterType.NumberOfItems32)
                    oColCDC.Add(oCDC_NumChildServices)

                    Dim oCDC_ServiceState As New CounterCreationData(PERF_CNT_SRV_STATE, _
                                                                         PERF_CNT_SRV_STATE_DESC, _
                                                                         PerformanceCounterType.NumberOfItems32)
                    oColCDC.Add(oCDC_ServiceState)

                    Dim oCDC_ValidFieldsRate As New CounterCreationData(PERF_CNT_RATE_VALID_FIELDS, _
                                                                         PERF_CNT_RATE_VALID_FIELDS_DESC, _
                                                                         PerformanceCounterType.NumberOfItems32)
                    oColCDC.Add(oCDC_ValidFieldsRate)
                    Dim oCDC_ValidDocsRate As New CounterCreationData(PERF_CNT_RATE_VALID_DOCS, _
                                                                         PERF_CNT_RATE_VALID_DOCS_DESC, _
                                                                         PerformanceCounterType.NumberOfItems32)
                    oColCDC.Add(oCDC_ValidDocsRate)
                    Dim oCDC_NumberOfBatchClasses As New CounterCreationData(PERF_CNT_NUM_BATCHCLASSES, _
                                                                     PERF_CNT_NUM_BATCHCLASSES_DESC, _
                                                                     PerformanceCounterType.NumberOfItems32)
                    oColCDC.Add(oCDC_NumberOfBatchClasses)


                    'create perfmon category
                    PerformanceCounterCategory.Create(PERF_CNT_CATEGORY, PERF_CNT_CATEGORY_DESC, oColCDC)
                Catch ex As Exception

                End Try

            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Opens a writable instance of each counter under m_serviceInstanceName and resets it to 0.
    ''' The first failure skips the remaining counters and leaves their fields Nothing. The error
    ''' message is kept only in s1.
    ''' </summary>
    Public Shared Sub CreatePerformanceCounters()
        Dim s1 As String
        Try
            m_totalPagesPerHr = New PerformanceCounter(PERF_CNT_CATEGORY, _
                                                       PERF_CNT_TOTAL_PGS_HR, _
                                                       m_serviceInstanceName, _
                                                       False)
            m_totalPagesPerHr.RawValue = 0

            m_avgPagesPerHr = New PerformanceCounter(PERF_CNT_CATEGORY, _
                                                       PERF_CNT_AVG_PGS_HR, _
                                                       m_serviceInstanceName, _
                                                       False)
            m_avgPagesPerHr.RawValue = 0

            m_totalDocsPerHr = New PerformanceCounter(PERF_CNT_CATEGORY, _
                                                      PERF_CNT_TOTAL_DOCS_HR, _
                                                      m_serviceInstanceName, _
                                                      False)
            m_totalDocsPerHr.RawValue = 0

            m_avgDocsPerHr = New PerformanceCounter(PERF_CNT_CATEGORY, _
                                                      PERF_CNT_AVG_DOCS_HR, _
                                                      m_serviceInstanceName, _
                                                      False)
            m_avgDocsPerHr.RawValue = 0

            m_childServiceCount = New PerformanceCounter(PERF_CNT_CATEGORY, _
                                                      PERF_CNT_NUM_CHILD_SRV, _
                                                      m_serviceInstanceName, _
                                                      False)
            m_childServiceCount.RawValue = 0

            m_serviceState = New PerformanceCounter(PERF_CNT_CATEGORY, _
                                                      PERF_CNT_SRV_STATE, _
                                                      m_serviceInstanceName, _
                                                      False)
            m_serviceState.RawValue = 0

            m_validFieldsRate = New PerformanceCounter(PERF_CNT_CATEGORY, _
                                                      PERF_CNT_RATE_VALID_FIELDS, _
                                                      m_serviceInstanceName, _
                                                      False)
            m_validFieldsRate.RawValue = 0

            m_validDocsRate = New PerformanceCounter(PERF_CNT_CATEGORY, _
                                                      PERF_CNT_RATE_VALID_DOCS, _
                                                      m_serviceInstanceName, _
                                                      False)
            m_validDocsRate.RawValue = 0
            m_numberOfBatchClassesProcessed = New PerformanceCounter(PERF_CNT_CATEGORY, _
                                                      PERF_CNT_NUM_BATCHCLASSES, _
                                                      m_serviceInstanceName, _
                                                      False)
            m_numberOfBatchClassesProcessed.RawValue = 0

        Catch ex As Exception
            s1 = ex.Message
        End Try
    End Sub

    ''' <summary>
    ''' Removes this instance's counters. Removal stops at the first failure, which is written to
    ''' the service's own EventLog.
    ''' </summary>
    Private Sub RemovePerformanceCounters()
        Try
            m_totalPagesPerHr.RemoveInstance()
            m_avgPagesPerHr.RemoveInstance()
            m_totalDocsPerHr.RemoveInstance()
            m_avgDocsPerHr.RemoveInstance()
            m_childServiceCount.RemoveInstance()
            m_serviceState.RemoveInstance()
            m_validFieldsRate.RemoveInstance()
            m_validDocsRate.RemoveInstance()
            m_numberOfBatchClassesProcessed.RemoveInstance()
        Catch ex As Exception
            EventLog.WriteEntry("RemovePerformanceCounters: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Marks the service state as 30 while a batch is open. It then restarts all timing bases, so
    ''' the current and average rates are measured from the moment the batch opens.
    ''' </summary>
    Public Shared Sub m_objMailroom_BatchOpen(ByVal batchName As String, ByVal batchClass As String, ByVal projectDescription As String) Handles m_objMailroom.BatchOpen
        Try
            m_serviceState.RawValue = 30
        Catch exc As Exception
        End Try
        m_BatchOpenDT = Now()
        m_CurrentSpeedDT = Now()
        m_AverageSpeedDT = Now()
    End Sub

    ''' <summary>
    ''' Marks the service state as 20 and clears the valid-document tallies, so the valid-docs rate
    ''' covers one batch at a time.
    ''' </summary>
    Public Shared Sub m_objMailroom_BatchClosed(ByVal bTerminate As Boolean, ByVal strDescription As String) Handles m_objMailroom.BatchClosed
        Try
            m_serviceState.RawValue = 20
        Catch exc As Exception
        End Try

        m_NumberOfValidDocuments = 0
        m_TotalNumberOfDocuments = 0

    End Sub

    ''' <summary>
    ''' Adds the document's pages to both the current and average totals before anything else. If
    ''' the rate calculation then fails, for example when totalSeconds is 0 and the conversion to
    ''' Integer overflows, the totals are kept and carried into the next event's rate.
    ''' </summary>
    Public Shared Sub m_objMailroom_ExtractionFinished(ByVal docID As Integer, _
                                                       ByVal serviceID As Integer, _
                                                       ByVal fileName As String, _
                                                       ByVal className As String, _
                                                       ByVal NumberOfPages As Integer, _
                                                       ByVal TotalNumberOfFields As Integer, _
                                                       ByVal NumberOfValidFields As Integer, _
                                                       ByVal DocumentValid As Boolean) Handles m_objMailroom.ExtractionFinished
        m_CurrentPagesTotal = m_CurrentPagesTotal + NumberOfPages
        m_AveragePagesTotal = m_AveragePagesTotal + NumberOfPages
        m_CurrentDocumentsTotal = m_CurrentDocumentsTotal + 1
        m_AverageDocumentsTotal = m_AverageDocumentsTotal + 1
        Try
            Dim ratePerHour As Integer
            Dim totalSeconds As Double
            Dim i As Integer
            m_CurrentSpeedTimeSpan = Now.Subtract(m_CurrentSpeedDT)
            totalSeconds = m_CurrentSpeedTimeSpan.TotalSeconds
            ' Pages per hour for this service since the last update. For example, 5 pages over 30
            ' seconds gives 5 * 3600 / 30 = 600. The Double result is rounded when assigned to the
            ' Integer.
            ratePerHour = (m_CurrentPagesTotal * 3600) / totalSeconds
            'dump current page speed
            If m_LastProcessedServiceID = serviceID Then
                'new pass
                For i = 0 To m_ProcessorsCurrentPageSpeed.Count - 1
                    m_ProcessorsCurrentPageSpeed(i) = 0
                Next
            End If
            ' serviceID must be between 0 and NumberOfChildServices; otherwise the indexer throws
            ' and the rest of this update is skipped. For example, services 1 and 2 reporting 600
            ' and 400 give a total of 1000. If service 2 then reports 500 right away, the list is
            ' cleared and the total becomes 500.
            m_ProcessorsCurrentPageSpeed(serviceID) = ratePerHour
            ratePerHour = 0
            For i = 0 To m_ProcessorsCurrentPageSpeed.Count - 1
                ratePerHour = ratePerHour + m_ProcessorsCurrentPageSpeed(i)
            Next
            m_totalPagesPerHr.RawValue = ratePerHour

            ' Same per-service calculation for documents. A single document after 36 seconds gives
            ' 1 * 3600 / 36 = 100 per hour.
            ratePerHour = (m_CurrentDocumentsTotal * 3600) / totalSeconds
            'dump current docs speed
            If m_LastProcessedServiceID = serviceID Then
                'new pass
                For i = 0 To m_ProcessorsCurrentDocumentSpeed.Count - 1
                    m_ProcessorsCurrentDocumentSpeed(i) = 0
                Next
            End If
            m_ProcessorsCurrentDocumentSpeed(serviceID) = ratePerHour
            ratePerHour = 0
            For i = 0 To m_ProcessorsCurrentDocumentSpeed.Count - 1
                ratePerHour = ratePerHour + m_ProcessorsCurrentDocumentSpeed(i)
            Next
            m_totalDocsPerHr.RawValue = ratePerHour

            ' The next event's rate will be measured from here, over only the pages and documents
            ' that arrive after this point.
            m_CurrentSpeedDT = Now
            m_CurrentPagesTotal = 0
            m_CurrentDocumentsTotal = 0

            ' Once more than 60 minutes have passed, the averaging window restarts and the average
            ' counters keep their previous value until the next event.
            m_AvgSpeedTimeSpan = Now.Subtract(m_AverageSpeedDT)
            If (m_AvgSpeedTimeSpan.TotalMinutes > 60) Then
                m_AverageSpeedDT = Now
                m_AveragePagesTotal = 0
                m_AverageDocumentsTotal = 0
            Else
                Dim avgPagesProcessed As Integer
                ' Pages divided by elapsed minutes, times 60, gives pages per hour. For example,
                ' 120 pages over 1800 seconds gives 120 / 30 * 60 = 240.
                avgPagesProcessed = CInt((m_AveragePagesTotal / (m_AvgSpeedTimeSpan.TotalSeconds() / 60)) * 60)
                m_avgPagesPerHr.RawValue = avgPagesProcessed
                Dim avgDocsProcessed As Integer
                avgDocsProcessed = CInt((m_AverageDocumentsTotal / (m_AvgSpeedTimeSpan.TotalSeconds() / 60)) * 60)
                m_avgDocsPerHr.RawValue = avgDocsProcessed
            End If

            'valid fields
            If TotalNumberOfFields <> 0 Then
                ' Percentage of valid fields for this document alone. For example, 8 valid out of
                ' 10 gives 80. Documents without fields leave the counter unchanged.
                m_validFieldsRate.RawValue = (NumberOfValidFields * 100) / TotalNumberOfFields
            End If

            'valid docs
            m_TotalNumberOfDocuments = m_TotalNumberOfDocuments + 1
            If DocumentValid Then m_NumberOfValidDocuments = m_NumberOfValidDocuments + 1

            ' Percentage of valid documents in the current batch. For example, 3 valid out of 4
            ' gives 75.
            m_validDocsRate.RawValue = (m_NumberOfValidDocuments * 100) / m_TotalNumberOfDocuments

            m_LastProcessedServiceID = serviceID
        Catch
            'we do not care if something goes wrong with PerfMon here. i.e. service should keep on running
        End Try
    End Sub

    ''' <summary>
    ''' Publishes the child-service count and rebuilds both speed lists, discarding earlier rates.
    ''' The loop is inclusive, so 3 services produce 4 zero entries and indexes 0 to 3 are valid
    ''' serviceIDs.
    ''' </summary>
    Public Shared Sub m_objMailroom_ChildServices(ByVal NumberOfChildServices As Integer) Handles m_objMailroom.ChildServices
        Dim i As Integer

        Try
            m_childServiceCount.RawValue = NumberOfChildServices
        Catch exc As Exception
        End Try
        m_ProcessorsCurrentPageSpeed = New Collections.Generic.List(Of Integer)(NumberOfChildServices)
        m_ProcessorsCurrentDocumentSpeed = New Collections.Generic.List(Of Integer)(NumberOfChildServices)
        For i = 0 To NumberOfChildServices
            m_ProcessorsCurrentPageSpeed.Add(0)
            m_ProcessorsCurrentDocumentSpeed.Add(0)
        Next
    End Sub

    ''' <summary>
    ''' Subscribed to the NumberOfDocuments event, but the value is not used for any counter.
    ''' </summary>
    Public Shared Sub m_objMailroom_NumberOfDocuments(ByVal NumberOfDocuments As Integer) Handles m_objMailroom.NumberOfDocuments
    End Sub
End Class
