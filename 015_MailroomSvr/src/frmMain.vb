' Drives a status window for the mailroom server that polls for batches and shows what happens
' while each batch runs. On first activation it reads the command line, creates clsMailroom, logs
' in and starts the polling timer. Each polling tick counts m_nNextPoll down; at zero ProcessBatch
' hands control to m_objMailroom.ProcessBatch. The mailroom's events queue ActionInfo records in
' m_oActionInfos under a lock, and tmrActionInfo drains them into the log, the progress bars, the
' field tree and the viewer. The shared flags m_bProcessBatch and m_bTerminate stop re-entry and
' delay closing until a batch run ends, while the polling interval and viewer visibility are read
' from the current-user registry on load and written back when the form closes.
Imports Galtarix.OEM
Imports Microsoft.Win32
Imports Galtarix.AC7.Mailroom.Common
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Shared
Imports Galtarix.Shared
Imports Galtarix.AC7.Server.Mailroom
Imports System.Threading
Imports Infragistics.Win.UltraWinStatusBar
Imports Galtarix.Cascade.Project
Imports Galtarix.Memphis.Viewer
Imports System.ComponentModel

''' <summary>
''' Main form for status.
''' </summary>
''' <remarks></remarks>
Public Class frmMain

#Region "Performance Data"

    ''' <summary>
    ''' The counter is created in frmMain_Load only when this category exists on the machine.
    ''' </summary>
    Private Const PerformanceCounterCategoryName As String = "Server Scheduler"
    Private Const ExtractionProcessesUtilization As String = "ExtractionProcess utilization (%)"
    ''' <summary>
    ''' Stays Nothing when the category is missing, and UpdateCPUUsage then charts 0.
    ''' </summary>
    Private m_ExtractionProcessesUtilization As PerformanceCounter = Nothing

#End Region

    ''' <summary>
    ''' Polling interval in countdown ticks, which ShowTimeLeft shows as seconds; it defaults to 60
    ''' and is saved to the registry on close.
    ''' </summary>
    Private m_nInterval As Integer
    ''' <summary>
    ''' Ticks left before the next ProcessBatch; at 0 the next polling tick processes at once.
    ''' </summary>
    Private m_nNextPoll As Integer

    'Documents
    Private WithEvents m_objMailroom As clsMailroom
    ''' <summary>
    ''' Position shown by the batch progress bar. NumberOfDocuments resets it to 0, ProcessBatch
    ''' sets it to 1, and DisplayBatchInformation and ActionDocumentSkipped advance it.
    ''' </summary>
    Private m_currDisplayedDocId As Integer = 0

    'Error management
    Private m_ErrorNumber As Integer = 0
    ''' <summary>
    ''' When True, the next DisplayAndUpdateTree call clears the tree before adding its row, so rows
    ''' from the previous document do not stay.
    ''' </summary>
    Private m_bDisplayDocIDChanged As Boolean = True

    'Current Image display
    Private m_ImageToDisplay As String
    Public Delegate Sub DelegateForDisplayInformation()
    Public Delegate Sub DelegateForUpdateTree(ByVal colName As String, ByVal colText As String, ByVal colorID As Integer)
    Public Delegate Sub DelegateForEnableTimer()
    Public Delegate Sub DelegateForServiceStatus(ByVal ServiceID As Integer, ByVal bRunning As Boolean)

    Private m_fnDisplayInfo As DelegateForDisplayInformation
    Private m_fnEnableTimer As DelegateForEnableTimer
    Private m_fnUpdateTree As DelegateForUpdateTree
    Private m_fnServiceStatus As DelegateForServiceStatus

    Private m_nNumberOfDocuments As Integer = 0
    ''' <summary>
    ''' Kind of queued mailroom event; UpdateGUIActions picks the handler by this value.
    ''' </summary>
    Private Enum ActionInfoType
        DetailedDescription = 0
        ExtractionFinished
        DocumentSkipped
    End Enum

    ''' <summary>
    ''' Copy of one event's arguments, filled in the event handler and consumed later by the UI
    ''' timer; only the fields that matter for its type are set.
    ''' </summary>
    Private Class ActionInfo
        Friend m_eActionInfoType As ActionInfoType
        Friend m_bRunning As Boolean = False
        Friend m_nDocID As Integer

        Friend m_eErrType As ErrorTypes
        Friend m_sFunction As String
        Friend m_sDescription As String
        Friend m_sFilename As String
        Friend m_sClassName As String
    End Class

    ''' <summary>
    ''' Queue shared by the mailroom event handlers, which add to it, and UpdateGUIActions, which
    ''' drains it; every access locks on the list itself.
    ''' </summary>
    Private m_oActionInfos As New List(Of ActionInfo)
    Private m_className As String
    Private m_bDisplayDoc As Boolean
    Private m_OEMMsgBoxTitle As String
    Private m_NumberOfWarnings As Integer = 0
    Private m_NumberOfErrors As Integer = 0


    ''' <summary>
    ''' Batch id from the /B command-line option; when above 0 the form closes after the first
    ''' ProcessBatch.
    ''' </summary>
    Private m_lBatchId As Integer
    ''' <summary>
    ''' Passed to m_objMailroom.ProcessBatch. It is True for the first poll and for a manual Process
    ''' Next Batch, and False after each completed automatic run.
    ''' </summary>
    Private m_bDisplayNoActiveBatchMsg As Boolean = True
    ''' <summary>
    ''' Set only by the BatchOpen event; ProcessBatch clears the display when no batch was opened
    ''' during the run.
    ''' </summary>
    Private m_bDocumentUpdated As Boolean

    Private m_bActivated As Boolean = False
    ''' <summary>
    ''' Re-entry guard shared by the polling tick and the Process Next Batch tool; FormClosing
    ''' checks it to postpone closing.
    ''' </summary>
    Private m_bProcessBatch As Boolean = False
    ''' <summary>
    ''' Close request that is kept until the running batch work ends; both Finally blocks call
    ''' Terminate when it is set.
    ''' </summary>
    Private m_bTerminate As Boolean = False

    ''' <summary>
    ''' Set by the BatchAvailable event so the next polling tick skips the rest of the countdown.
    ''' </summary>
    Private m_bTryToOpenNextBatch As Boolean = False

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

#Region "Actions performed by menus and Tree"

    ''' <summary>
    ''' Setup the Toolbar control.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub InitToolbar()
        ' Tools are looked up by key, so these keys must match those tested in
        ' UltraToolbarsManager1_ToolClick.
        UltraToolbarsManager1.Tools.Item("Batch").SharedProps.Caption = My.Resources.frmMain_lng.TOOL_Batch
        UltraToolbarsManager1.Tools.Item("Options").SharedProps.Caption = My.Resources.frmMain_lng.TOOL_Options
        UltraToolbarsManager1.Tools.Item("Help").SharedProps.Caption = My.Resources.frmMain_lng.TOOL_Help
        UltraToolbarsManager1.Tools.Item("Exit").SharedProps.Caption = My.Resources.frmMain_lng.TOOL_Exit
        UltraToolbarsManager1.Tools.Item("Polling...").SharedProps.Caption = My.Resources.frmMain_lng.TOOL_Polling
        UltraToolbarsManager1.Tools.Item("Process Next Batch").SharedProps.Caption = My.Resources.frmMain_lng.TOOL_ProcessNextBatch
        UltraToolbarsManager1.Tools.Item("About...").SharedProps.Caption = My.Resources.frmMain_lng.TOOL_About
        UltraToolbarsManager1.Tools.Item("Index ...").SharedProps.Caption = My.Resources.frmMain_lng.TOOL_Index

        DefineAcceleratorKeys(UltraToolbarsManager1, "SOFTWARE\Galtarix\Transformation\4.0\Languages")
    End Sub

    ''' <summary>
    ''' Setup the tree grid control.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub InitTree()

        'Init Fields Tree
        With Tree_Fields
            ' Column 0 holds the field name and column 1 its value; DisplayBatchInformation and
            ' DisplayAndUpdateTree write text and colour into column 1.
            .Columns = 2
            .ColumnText(0) = My.Resources.frmMain_lng.Column_Field
            .ColumnText(1) = My.Resources.frmMain_lng.Column_Value
            .RowColHeaderEnabled = False
            .RowHeaderEnabled = False
            .RowHeaderAppearance = 0
            .OpenEnded = True
        End With
    End Sub

    ''' <summary>
    ''' Read last settings saved in registry.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub GetUserSettings()

        Dim oOpenKey As RegistryKey = Microsoft.Win32.Registry.CurrentUser
        Dim oSubKey As RegistryKey
        Dim strVal As String

        ' OpenSubKey returns Nothing when the key does not exist, and the defaults apply then: a
        ' 60-tick interval with the viewer shown.
        oSubKey = oOpenKey.OpenSubKey("SOFTWARE\Galtarix\Transformation\4.0")
        If (oSubKey Is Nothing) Then
            m_nInterval = 60
            m_bDisplayDoc = True
        Else
            ' A missing value comes back as the empty default and falls back to 60.
            strVal = oSubKey.GetValue("PollingInterval", "")
            If strVal = "" Then
                m_nInterval = 60
            Else
                m_nInterval = CInt(strVal)
            End If

            strVal = oSubKey.GetValue("DisplayImage", "")
            ' Only the exact string "0" hides the viewer; any other value, including a missing
            ' one, shows it.
            If strVal = "0" Then
                m_bDisplayDoc = False
            Else
                m_bDisplayDoc = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Init the form.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Init()
        ' Resets labels, tree, viewer, progress bars and document counters. Load, BatchOpen and a
        ' run that opened no batch all call it.
        lblBNameVal.Text = ""
        lblBClassVal.Text = ""
        Tree_Fields.Clear()
        MpsViewer1.Clear()

        prbConfidence.Value = 0
        prbFields.Value = 0
        prbFields.Text = "0 / 0"
        prbConfidence.Text = "0.00%"

        m_currDisplayedDocId = 0
        m_nNumberOfDocuments = 0

        ' With both counters at 0 the batch bar reads "0 / 0".
        UpdateBatchProgress()
    End Sub

    ''' <summary>
    ''' Clear the batch information.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ClearBatchInformation()
        Init()
    End Sub

    ''' <summary>
    ''' Display the batch information(Tree Grid, CscXDocument, and Viewer).
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub DisplayBatchInformation()
        ' Loads the document file named by m_ImageToDisplay, shows its first page, and lists the
        ' class plus one row per field. It marks page-0 fields as zones, sets the field and
        ' confidence bars, and advances the document counter; any failure is logged rather than
        ' thrown.
        Dim objDoc As New Galtarix.Cascade.Project.CscXDocumentClass()
        Dim oZone As Galtarix.Memphis.Viewer.MpsSelectionZone
        Dim nNumberOfExtractedFields As Integer
        Dim lConfidence As Double
        Dim nConfidence As Integer
        Dim lItems As Integer
        Dim nCount As Integer
        Dim t As Integer
        Dim l As Integer
        Dim b As Integer
        Dim r As Integer

        'Clear viewer zones if there is no active document in batch
        MpsViewer1.Zones.Clear()
        ' BulkUpdate holds back tree redraws while rows are added; the Catch block also turns it
        ' off so the tree is not left frozen.
        Tree_Fields.BulkUpdate = True
        Tree_Fields.Clear()
        Try

            ' ActionExtractionFinished sets m_ImageToDisplay just before calling this method.
            objDoc.Load(m_ImageToDisplay)

            If (m_bDisplayDoc) Then

                'Clear selection zone collection
                MpsViewer1.Zones.Clear()
                'Display image associated with field selected
                Dim nSource As Integer = objDoc.CDoc.Pages.ItemByIndex(0).IndexOfSourceFile
                If objDoc.CDoc.SourceFiles.ItemByIndex(nSource).FileType = "PDF" Then
                    MpsViewer1.Document = objDoc.CDoc.SourceFiles.ItemByIndex(nSource).PDFDocument
                Else
                    MpsViewer1.Document = objDoc.CDoc.Pages.ItemByIndex(0).GetImage()
                End If
            End If
            ' Emptied once loaded; the next ExtractionFinished action sets it again.
            m_ImageToDisplay = String.Copy("")
            nCount = Tree_Fields.AddItem("Class")
            Tree_Fields.CellText(nCount, 1) = m_className
            ' The class row is drawn blue, the same colour DisplayAndUpdateTree uses for colorID
            ' 1.
            Tree_Fields.CellForeColor(nCount, 1) = System.Convert.ToUInt32(RGB(0, 0, 255))

            lConfidence = 0
            For lItems = 0 To objDoc.Fields.Count - 1
                ' Only valid fields count toward the numerator of the fields bar.
                If True = objDoc.Fields.ItemByIndex(lItems).Valid Then
                    nNumberOfExtractedFields = nNumberOfExtractedFields + 1
                End If
                nCount = Tree_Fields.AddItem(objDoc.Fields.ItemByIndex(lItems).Name)
                Tree_Fields.CellText(nCount, 1) = objDoc.Fields.ItemByIndex(lItems).Text
                ' nConfidence ends equal to Fields.Count, so the average confidence covers all
                ' fields, valid or not.
                nConfidence = nConfidence + 1
                lConfidence = lConfidence + objDoc.Fields.ItemByIndex(lItems).Confidence

                If m_bDisplayDoc Then
                    If objDoc.Fields.ItemByIndex(lItems).PageIndex = 0 Then
                        ' Only fields on page 0 get zones because the viewer shows just the first
                        ' page; the right and bottom edges are turned back into width and height
                        ' for Append.
                        l = objDoc.Fields.ItemByIndex(lItems).Left
                        r = objDoc.Fields.ItemByIndex(lItems).Width + l
                        t = objDoc.Fields.ItemByIndex(lItems).Top
                        b = objDoc.Fields.ItemByIndex(lItems).Height + t
                        oZone = MpsViewer1.Zones.Append(l, t, r - l, b - t, "")
                        ' Zones get a light blue fill and no border.
                        oZone.BackgroundColor = System.Convert.ToUInt32(RGB(150, 150, 255))
                        oZone.BorderVisible = False

                    End If
                End If
            Next
            Tree_Fields.BulkUpdate = False
            prbFields.Maximum = objDoc.Fields.Count
            prbFields.Value = nNumberOfExtractedFields
            prbFields.Text = nNumberOfExtractedFields.ToString + " / " + objDoc.Fields.Count.ToString

            If (nConfidence = 0) Then
                prbConfidence.Value = 0
            Else
                ' Example: confidences 0.9 and 0.6 give a sum of 1.5 over 2 fields, an average of
                ' 0.75, a bar value of 75 and the text "75.00%"; the value is capped at the bar's
                ' Maximum.
                prbConfidence.Value = Math.Min(CInt(lConfidence / nConfidence * 100), prbConfidence.Maximum)
            End If

            If nConfidence = 0 Then
                prbConfidence.Text = "0.00%"
            Else
                prbConfidence.Text = Format(lConfidence / nConfidence, "0.00%")
            End If

            ' The counter wraps. With 3 documents it goes 1, 2, 3, and at 3 it returns to 0 and
            ' the countdown restarts from the full interval; otherwise the tree is flagged to
            ' clear for the next document.
            If (m_currDisplayedDocId >= m_nNumberOfDocuments) Then
                m_currDisplayedDocId = 0
                m_nNextPoll = m_nInterval
            Else
                m_currDisplayedDocId = m_currDisplayedDocId + 1
                m_bDisplayDocIDChanged = True
            End If

            UpdateBatchProgress()

        Catch ex As Exception
            Tree_Fields.BulkUpdate = False
            ' Load or display errors are logged only, so the drain in UpdateGUIActions goes on
            ' with the next action.
            Log(ErrorTypes.ErrError, "DisplayBatchInformation", ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Update the tree grid control.
    ''' </summary>
    ''' <param name="colName"></param>
    ''' <param name="colText"></param>
    ''' <param name="colorID"></param>
    ''' <remarks></remarks>
    Private Sub DisplayAndUpdateTree(ByVal colName As String, ByVal colText As String, ByVal colorID As Integer)
        ' Adds one name and text row. colorID 100 paints the value red, 1 paints it blue, and any
        ' other value keeps the default colour.
        Dim nIndex As Integer

        If m_bDisplayDocIDChanged Then
            Tree_Fields.BulkUpdate = True
            Tree_Fields.Clear()
            Tree_Fields.BulkUpdate = False
        End If
        ' Cleared after the first row so later rows for the same document build up instead of
        ' replacing each other.
        m_bDisplayDocIDChanged = False

        nIndex = Tree_Fields.AddItem(colName)
        Tree_Fields.CellText(nIndex, 1) = colText

        If colorID = 100 Then
            Tree_Fields.CellForeColor(nIndex, 1) = System.Convert.ToUInt32(RGB(255, 0, 0))
        ElseIf colorID = 1 Then
            Tree_Fields.CellForeColor(nIndex, 1) = System.Convert.ToUInt32(RGB(0, 0, 255))
        End If
    End Sub

    ''' <summary>
    ''' Code which is executed after the system has started.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ResumeStartUp()
        If m_IOEM Is Nothing = False Then
            m_IOEM.HideSplash()
        End If
    End Sub

    ''' <summary>
    ''' Create a time variable.
    ''' </summary>
    ''' <param name="secs">Seconds</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function MyTimeSerial(ByVal secs As Integer) As Date
        ' Splits the seconds into whole 8-hour blocks and passes the rest as seconds for
        ' TimeSerial to carry into minutes and hours. Example: 30000 becomes TimeSerial(8, 0,
        ' 1200), which is 08:20:00, and 4000 becomes TimeSerial(0, 0, 4000), which is 01:06:40.
        If secs > 57600 Then
            MyTimeSerial = TimeSerial(16, 0, secs - 57600)
        ElseIf secs > 28800 Then
            MyTimeSerial = TimeSerial(8, 0, secs - 28800)
        Else
            MyTimeSerial = TimeSerial(0, 0, secs)
        End If
    End Function

    ''' <summary>
    ''' Display the help.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub InternalShowHelp()
        ShowHelp(0, 1, Reflection.Assembly.GetExecutingAssembly(), m_OEMMsgBoxTitle, m_OEMPrivateFolder)
    End Sub

#End Region '"Actions performed by menus and Tree"

#Region "Activate/Desactivate timer"

    ''' <summary>
    ''' Init form
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Kept False here so frmMain_Activated logs in only once, on the first activation after
        ' load.
        m_bActivated = False

        ResumeStartUp()
        InitToolbar()
        InitTree()

        ' Reads the saved settings and leaves the polling timer off; it starts only after a
        ' successful login in frmMain_Activated.
        InitializePolling()

        Me.Text = m_IOEM.MsgBoxTitle


        ' When the viewer is off, the hide handler is called directly so the form also shrinks by
        ' the viewer's width.
        If (Not m_bDisplayDoc) Then
            picShowViewer.Visible = True
            picHideViewer.Visible = False
            picHideViewer_Click(picHideViewer, New System.EventArgs())
        Else
            picShowViewer.Visible = False
            picHideViewer.Visible = True
        End If


        Init()

        ' The third argument opens the counter read-only.
        If PerformanceCounterCategory.Exists(PerformanceCounterCategoryName) Then
            m_ExtractionProcessesUtilization = New PerformanceCounter(PerformanceCounterCategoryName, ExtractionProcessesUtilization, True)
        End If

        ' UpdateTimer samples CPU usage for the chart independently of polling.
        UpdateTimer.Enabled = True
    End Sub

    ''' <summary>
    ''' Runs one batch pass through m_objMailroom.ProcessBatch. tmrActionInfo is enabled first so
    ''' queued events can be drawn during the call, when the mailroom's DoEvents event pumps
    ''' messages.
    ''' </summary>
    Private Sub ProcessBatch()

        tmrActionInfo.Enabled = True

        m_bDocumentUpdated = False
        ' The document counter starts at 1 for the new pass.
        m_currDisplayedDocId = 1

        stbMain.Panels.Item("State").Text = My.Resources.frmMain_lng.StatusInfo_CheckingBatchList
        m_objMailroom.ProcessBatch(m_lBatchId, m_bDisplayNoActiveBatchMsg, False, True)

        ' Single-batch mode: the caller's Finally sees m_bTerminate and closes the form, so the
        ' steps below are skipped.
        If m_lBatchId > 0 Then
            m_bTerminate = True
            Return
        End If

        ' No BatchOpen event fired during the run, so the previous batch's display is cleared.
        If Not m_bDocumentUpdated Then
            ClearBatchInformation()
        End If

        ' The timer is stopped and then one last drain runs, so events queued at the end of the
        ' run still reach the screen.
        tmrActionInfo.Enabled = False
        UpdateGUIActions()

        m_nNextPoll = m_nInterval
        m_bDisplayNoActiveBatchMsg = False
    End Sub

    ''' <summary>
    ''' Polling is stopped before Close so no tick arrives while closing; FormClosing still cancels
    ''' while m_bProcessBatch is True.
    ''' </summary>
    Private Sub Terminate()
        DisableTimer()
        Me.Close()
    End Sub

    Private Sub InitializePolling()
        GetUserSettings()
        ' Zero makes the first tick after the timer is enabled process a batch at once.
        m_nNextPoll = 0
        DisableTimer()
    End Sub

    ''' <summary>
    ''' Procedure executed by the timer. This executes the script for the current
    ''' activity.
    ''' </summary>
    ''' <param name="eventSender"></param>
    ''' <param name="eventArgs"></param>
    ''' <remarks></remarks>
    Private Sub tmrPolling_Tick(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles tmrPolling.Tick

        ' Shared guard with the Process Next Batch tool, whose click can be dispatched through
        ' DoEvents while a batch is running.
        If m_bProcessBatch Then
            Return
        End If

        m_bProcessBatch = True

        Try
            ' A BatchAvailable notification cuts the countdown short and triggers processing on
            ' this tick.
            If m_bTryToOpenNextBatch = True Then
                m_nNextPoll = 0
                m_bTryToOpenNextBatch = False
            End If
            If (m_nNextPoll > 0) Then
                m_nNextPoll = m_nNextPoll - 1
                ' While idle, a full garbage collection is forced on every countdown tick.
                System.GC.Collect()
            Else
                ' Polling stays off during the whole ProcessBatch call so no further ticks pile up
                ' while a long batch runs, and it is enabled again afterwards.
                DisableTimer()
                ProcessBatch()
                EnableTimer()
                m_nNextPoll = m_nInterval
            End If

            ShowTimeLeft(m_nNextPoll)

            ' While minimized, the caption shows the countdown; frmMain_Resize restores the normal
            ' caption when the window is restored.
            If Me.WindowState = System.Windows.Forms.FormWindowState.Minimized Then
                Me.Text = String.Format(My.Resources.frmMain_lng.CaptionMinimized_Polling, stbMain.Panels.Item("Time").Text)
            End If
        Catch ex As System.ServiceModel.CommunicationObjectFaultedException
            ' The next batch connects to the scheduler anew, so polling goes on.
            EnableTimer()
            ' DisableTimer already ran before the fault, so the timer has to be enabled again
            ' here; the Finally block still runs after Exit Sub.
            m_nNextPoll = m_nInterval
            Exit Sub
        Catch ex As Exception
            ' Other exceptions are rethrown after the Finally block has cleared m_bProcessBatch.
            Throw
        Finally
            m_bProcessBatch = False

            ' Close requests made during the run are carried out here, after the guard is cleared,
            ' so FormClosing no longer cancels them.
            If m_bTerminate Then
                Terminate()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Formats a tick count as minutes and seconds. Example: 125 gives sec 5 and min 2, shown as
    ''' "02:05"; 3600 shows as "60:00" because minutes are not wrapped into hours.
    ''' </summary>
    Private Sub ShowTimeLeft(ByVal TimeVal As Integer)
        Dim min As Integer
        Dim sec As Integer

        If TimeVal < 60 Then
            sec = TimeVal
            min = 0
        Else
            sec = TimeVal Mod 60
            ' Removing the remainder first makes the division exact, so the conversion back to
            ' Integer does not round.
            min = (TimeVal - sec) / 60
        End If

        stbMain.Panels.Item("Time").Text = String.Format("{0}:{1}", min.ToString("00"), sec.ToString("00"))
    End Sub

    ''' <summary>
    ''' The timer is stopped during the drain so no second tick can run until this one finishes.
    ''' </summary>
    Private Sub tmrActionInfo_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrActionInfo.Tick
        tmrActionInfo.Enabled = False

        UpdateGUIActions()

        tmrActionInfo.Enabled = True
    End Sub

    ''' <summary>
    ''' Renders every queued action on the UI thread while holding the lock, so event handlers that
    ''' try to queue more wait until the drain ends. An exception from one action is swallowed so
    ''' the rest still run, and the list is cleared afterwards, so a failed action is dropped.
    ''' </summary>
    Private Sub UpdateGUIActions()
        Dim i As Integer

        SyncLock m_oActionInfos
            For i = 0 To m_oActionInfos.Count - 1
                Try
                    Select Case m_oActionInfos(i).m_eActionInfoType
                        Case ActionInfoType.DetailedDescription
                            ActionDetailedDescription(m_oActionInfos(i))
                        Case ActionInfoType.DocumentSkipped
                            ActionDocumentSkipped(m_oActionInfos(i))
                        Case ActionInfoType.ExtractionFinished
                            ActionExtractionFinished(m_oActionInfos(i))
                    End Select
                Catch ex As Exception
                End Try
            Next i

            m_oActionInfos.Clear()
        End SyncLock
    End Sub

    ''' <summary>
    ''' Disable the polling timer so that it is not triggered again when a script is
    ''' already running for some activity.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub DisableTimer()
        tmrPolling.Enabled = False
    End Sub

    ''' <summary>
    ''' Enable the polling timer once the script for a given activity has completed.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub EnableTimer()
        ' Also sets the status panel back to idle; any exception while doing so is swallowed.
        Try
            tmrPolling.Enabled = True
            stbMain.Panels.Item("State").Text = My.Resources.frmMain_lng.StatusInfo_Idle
        Catch e As Exception
        End Try
    End Sub

#End Region '"Activate/Desactivate timer"

#Region "Document Display"

    ''' <summary>
    ''' The value is capped at Maximum because the counter can pass the document count. Example: 4
    ''' documents with the counter at 5 show a full bar with the text "5 / 4".
    ''' </summary>
    Private Sub UpdateBatchProgress()
        prbBatchProgress.Minimum = 0
        prbBatchProgress.Maximum = m_nNumberOfDocuments
        prbBatchProgress.Value = Math.Min(m_currDisplayedDocId, prbBatchProgress.Maximum)
        prbBatchProgress.Text = String.Format("{0} / {1}", m_currDisplayedDocId, m_nNumberOfDocuments)
    End Sub

    Private Sub UpdateCPUUsage()
        Dim nCPUUsage As Long = 0

        If (Not m_ExtractionProcessesUtilization Is Nothing) Then
            ' The counter's raw value is capped at 100 for the bar, and the same value is added to
            ' the chart on each UpdateTimer tick.
            nCPUUsage = m_ExtractionProcessesUtilization.RawValue
        End If

        prbCPUUsage.Value = CType(Math.Min(100, nCPUUsage), Integer)
        prbCPUUsage.Update()

        PerformanceChart.AddValue(CDec(prbCPUUsage.Value))
    End Sub

#End Region '"Document Display"

#Region "Toolbar"

    Private Sub UltraToolbarsManager1_BeforeDisplayCustomizeDialog(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.BeforeDisplayCustomizeDialogEventArgs) Handles UltraToolbarsManager1.BeforeDisplayCustomizeDialog
        ' Cancelling here means the toolbar customize dialog never opens.
        e.Cancel = True
    End Sub

    ''' <summary>
    ''' Respond to toolbar clicks.
    ''' </summary>
    ''' <param name="sender">The toolbar manager.</param>
    ''' <param name="e">Additional arguments.</param>
    ''' <remarks></remarks>
    Private Sub UltraToolbarsManager1_ToolClick(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles UltraToolbarsManager1.ToolClick
        Dim bEnabled As Boolean
        Dim objDlg As dlgPolling
        Dim nOut As Integer
        Select Case e.Tool.Key
            Case "Index ..."
                ShowHelp(0, 1, Reflection.Assembly.GetExecutingAssembly(), m_IOEM.MsgBoxTitle, m_OEMPrivateFolder)

            Case "Exit"
                Terminate()

            Case "Process Next Batch"
                ' The same guard the polling tick uses; a click during a running batch does
                ' nothing.
                If m_bProcessBatch Then
                    Return
                End If

                m_bProcessBatch = True

                Try
                    bEnabled = tmrPolling.Enabled
                    ' Runs only while the polling timer is enabled, which means after login and
                    ' outside a running ProcessBatch.
                    If bEnabled Then
                        m_bDisplayNoActiveBatchMsg = True
                        DisableTimer()
                        ProcessBatch()
                        EnableTimer()
                    End If
                Catch
                    Throw
                Finally
                    m_bProcessBatch = False

                    If m_bTerminate Then
                        Terminate()
                    End If
                End Try

            Case "Polling..."
                objDlg = New dlgPolling

                ' A result equal to the current interval, or 0 or below, changes nothing. Values
                ' from 1 to 86400 become the new interval and restart the countdown, and larger
                ' values show a range message instead.
                nOut = objDlg.Start(m_nInterval, m_IOEM, m_OEMPrivateFolder, Not (m_objMailroom.BatchNotificationAvailable))
                If (nOut = m_nInterval) Then
                ElseIf (nOut > 0) Then
                    If (nOut > 0 And nOut < 86401) Then
                        m_nInterval = nOut
                        m_nNextPoll = m_nInterval
                        ' From one hour up the countdown is shown as hh:mm:ss, below that as mm:ss
                        ' by ShowTimeLeft.
                        If m_nNextPoll >= 3600 Then
                            stbMain.Panels.Item("Time").Text = Format(MyTimeSerial(m_nNextPoll), "hh:mm:ss")
                        Else
                            ShowTimeLeft(m_nNextPoll)
                        End If
                    Else
                        MessageBox.Show(My.Resources.frmMain_lng.MsgError_PollingIntervalOutOfRange, m_IOEM.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If

                    ' Logged for every positive result that differs from the old interval,
                    ' including an out-of-range one, which logs the unchanged interval.
                    Log(ErrorTypes.ErrInfo, "", String.Format(My.Resources.frmMain_lng.LogInfo_PollingIntervalChangedTo, m_nInterval.ToString))
                End If
            Case "About..."
                If Not m_IOEM Is Nothing Then
                    m_IOEM.ShowAbout(Me, CStr(FileVersionInfo.GetVersionInfo(Reflection.Assembly.GetExecutingAssembly.Location).FileVersion))
                End If
        End Select
    End Sub

#End Region '"Toolbar"

#Region "Log"

    ''' <summary>
    ''' Numbers every call in sequence and builds "time type number text" for the log list. The type
    ''' labels are padded to the same width so the columns line up, and the number is padded to
    ''' eight digits, for example 00000042.
    ''' </summary>
    Private Sub Log(ByVal eType As ErrorTypes, ByVal strFunction As String, Optional ByVal strError As String = "", Optional ByVal lErrNumber As Integer = 0)
        Dim sType As String = ""
        Dim strDate As String
        Dim strDescription As String
        m_ErrorNumber += 1

        strDate = Format(Now, "T")
        Select Case eType
            Case ErrorTypes.ErrError
                sType = "[Error]  "
                If Len(strError) = 0 Then
                    ' An error logged without text takes its description from the Visual Basic Err
                    ' object and Erl.
                    strError = "Error #" & Err.Number & " occurred in " & Err.Source & " in line " & Erl() & ": " & Err.Description
                ElseIf Len(strFunction) > 0 Then
                    strError = String.Format(My.Resources.frmMain_lng.ErrorPrefix_ErrorInFunction, strFunction) & " " & strError
                End If
            Case ErrorTypes.ErrWarning
                sType = "[Warning]"
            Case ErrorTypes.ErrInfo
                sType = "[Info]   "
        End Select

        strDescription = strDate + " " + sType + " " + Format(m_ErrorNumber, "00000000") + " " + strError
        LogToWindow(strDescription)
    End Sub

    ''' <summary>
    ''' MaximumLogDisplay
    ''' </summary>
    ''' <remarks></remarks>
    Private Const MAX_LOGDISPLAY As Short = 100

    Private Sub LogToWindow(ByVal strLog As String)
        Dim nIndex As Integer

        ' An item is removed only when the count is over 100 before the add, so the list holds at
        ' most 101 entries.
        If lstEventLog.Items.Count > MAX_LOGDISPLAY Then
            lstEventLog.Items.RemoveAt(0)
        End If

        nIndex = lstEventLog.Items.Add(strLog)
        ' Selecting the new entry scrolls the list to the latest message.
        lstEventLog.SelectedIndex = nIndex
    End Sub

#End Region '"Log"

#Region "Event from OEMMailroom"

    ''' <summary>
    ''' This overload only refreshes the counter labels; UpdateGUIActions calls the overload that
    ''' takes an ActionInfo.
    ''' </summary>
    Private Sub ActionDetailedDescription()
        lblNumberOfWarnings.Text = m_NumberOfWarnings.ToString
        lblNumberOfErrors.Text = m_NumberOfErrors.ToString
    End Sub

    Private Sub ActionDocumentSkipped(ByVal oActionInfo As ActionInfo)
        UpdateBatchProgress()
        ' The bar is refreshed before the counter moves, so it shows the previous position until
        ' the next update.
        m_currDisplayedDocId = m_currDisplayedDocId + 1
    End Sub

    Private Sub ActionExtractionFinished(ByVal oActionInfo As ActionInfo)
        ' The file and class reach DisplayBatchInformation through these fields instead of
        ' parameters.
        m_ImageToDisplay = oActionInfo.m_sFilename
        m_className = oActionInfo.m_sClassName
        DisplayBatchInformation()
    End Sub

    Private Sub ActionDetailedDescription(ByVal oActionInfo As ActionInfo)
        Log(oActionInfo.m_eErrType, oActionInfo.m_sFunction, oActionInfo.m_sDescription)

        ' Only errors and warnings are counted; btnReset_Click sets both counters back to zero.
        If oActionInfo.m_eErrType = ErrorTypes.ErrError Then
            m_NumberOfErrors = m_NumberOfErrors + 1
        ElseIf oActionInfo.m_eErrType = ErrorTypes.ErrWarning Then
            m_NumberOfWarnings = m_NumberOfWarnings + 1
        End If
        lblNumberOfWarnings.Text = m_NumberOfWarnings.ToString
        lblNumberOfErrors.Text = m_NumberOfErrors.ToString

    End Sub

    Private Sub m_objMailroom_BatchAvailable() Handles m_objMailroom.BatchAvailable
        ' Nothing is processed here; the next polling tick reads the flag.
        m_bTryToOpenNextBatch = True
    End Sub

    ''' <summary>
    ''' Queues the result instead of drawing it, and the DoEvents call lets a pending tmrActionInfo
    ''' tick drain the queue.
    ''' </summary>
    Private Sub m_objMailroom_ExtractionFinished(ByVal docID As Integer, ByVal serviceID As Integer, ByVal fileName As String, ByVal className As String, ByVal NumberOfPages As Integer, ByVal TotalNumberOfFields As Integer, ByVal NumberOfValidFields As Integer, ByVal DocumentValid As Boolean) Handles m_objMailroom.ExtractionFinished

        Dim objActionInfo As New ActionInfo

        objActionInfo.m_eActionInfoType = ActionInfoType.ExtractionFinished
        objActionInfo.m_nDocID = docID
        objActionInfo.m_sFilename = fileName

        objActionInfo.m_sClassName = className

        SyncLock m_oActionInfos
            m_oActionInfos.Add(objActionInfo)
        End SyncLock

        Application.DoEvents()
    End Sub

    Private Sub m_objMailroom_BatchOpen(ByVal batchName As String, ByVal batchClass As String, ByVal projectDescription As String) Handles m_objMailroom.BatchOpen
        ' Init clears the previous batch before the new names are shown.
        Init()
        lblPrjDesc.Text = projectDescription
        ' "&" is doubled so the label shows it literally instead of treating it as a mnemonic
        ' marker.
        lblBClassVal.Text = batchClass.Replace("&", "&&")
        lblBNameVal.Text = batchName.Replace("&", "&&")

        stbMain.Panels.Item("State").Text = My.Resources.frmMain_lng.StatusInfo_Processing
        ' Tells ProcessBatch that a batch opened, so its display is kept after the run.
        m_bDocumentUpdated = True
    End Sub

    Private Sub m_objMailroom_BatchClosing() Handles m_objMailroom.BatchClosing
        'Clear viewer if there is no active document in batch
        MpsViewer1.Document = Nothing
    End Sub


    Private Sub m_objMailroom_DoEvents() Handles m_objMailroom.DoEvents
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Unlike the queued events, this handler updates the counter and progress bar directly.
    ''' </summary>
    Private Sub m_objMailroom_NumberOfDocuments(ByVal NumberOfDocuments As Integer) Handles m_objMailroom.NumberOfDocuments
        m_nNumberOfDocuments = NumberOfDocuments

        Me.m_currDisplayedDocId = 0
        UpdateBatchProgress()
    End Sub

    ''' <summary>
    ''' Only the document id is recorded; UpdateGUIActions later advances the progress counter.
    ''' </summary>
    Private Sub m_objMailroom_DocumentSkipped(ByVal DocID As Integer) Handles m_objMailroom.DocumentSkipped
        Dim objActionInfo As New ActionInfo

        objActionInfo.m_eActionInfoType = ActionInfoType.DocumentSkipped
        objActionInfo.m_nDocID = DocID

        SyncLock m_oActionInfos
            m_oActionInfos.Add(objActionInfo)
        End SyncLock
    End Sub

    Private Sub m_objMailroom_DetailedDescription(ByVal errType As ErrorTypes, ByVal strFunction As String, ByVal strDescription As String) Handles m_objMailroom.DetailedDescription
        Dim objActionInfo As New ActionInfo

        objActionInfo.m_eActionInfoType = ActionInfoType.DetailedDescription
        objActionInfo.m_eErrType = errType
        objActionInfo.m_sFunction = strFunction
        objActionInfo.m_sDescription = strDescription

        SyncLock m_oActionInfos
            m_oActionInfos.Add(objActionInfo)
        End SyncLock
    End Sub

#End Region '"Event from OEMMailroom"

#Region "GUI"

    ''' <summary>
    ''' Display the image of the current batch.
    ''' </summary>
    ''' <param name="eventSender"></param>
    ''' <param name="eventArgs"></param>
    ''' <remarks></remarks>
    Private Sub picShowViewer_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles picShowViewer.Click

        ' Widens the form by the viewer panel's width plus 6; this and picHideViewer_Click must
        ' alternate or the width drifts, and the swapped picture boxes keep them alternating.
        m_bDisplayDoc = True
        Me.Width = Me.Width + frmCurrentImage.Width + 6
        picShowViewer.Visible = False
        picHideViewer.Visible = True

    End Sub

    ''' <summary>
    ''' Hide the image of the current batch.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub picHideViewer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles picHideViewer.Click

        ' Reverses exactly the width change made by picShowViewer_Click.
        m_bDisplayDoc = False
        Me.Width = Me.Width - frmCurrentImage.Width - 6
        picShowViewer.Visible = True
        picHideViewer.Visible = False

    End Sub

    ''' <summary>
    ''' Display log message in a message box.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub lstEventLog_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstEventLog.DoubleClick
        ' Shows the full text of the selected log line, which may be too long for the list.
        If lstEventLog.SelectedItem IsNot Nothing Then
            MsgBox(lstEventLog.SelectedItem, MsgBoxStyle.OkOnly, m_IOEM.MsgBoxTitle)
        End If
    End Sub

    ''' <summary>
    ''' Reset the number of errors to and the number of warning to zero.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReset.Click
        m_NumberOfErrors = 0
        m_NumberOfWarnings = 0
        lblNumberOfWarnings.Text = m_NumberOfWarnings.ToString
        lblNumberOfErrors.Text = m_NumberOfErrors.ToString
    End Sub

#End Region '"GUI"

#Region "Start/stop Mailroom thread"

    ''' <summary>
    ''' Activate the server.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub frmMain_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Activated

        ' Activated fires every time the form gets focus; m_bActivated limits setup and login to
        ' the first time.
        Application.DoEvents()
        If (Not m_bActivated) Then
            Dim strError As String = ""
            Dim osCmdLine As clsCmdLine
            Dim lBatchMode As Long

            osCmdLine = New clsCmdLine
            'Initialize user name. It provides assignment user on the batch if settings key will
            'enable user assignment.
            Dim userName As String = ""
            'Initialize user batch mode. It provides switch of batch manager if settings key will
            'enable user assignment.
            Dim userBatchMode As clsMailroom.eBatchMode = Nothing
            'Get password for user name.
            Dim password As String = ""

            'Read Options
            If osCmdLine.IsOption("B") Then
                ' The /B parameter becomes the batch id; a positive id makes the form close after
                ' that one batch.
                m_lBatchId = osCmdLine.GetOptionParameter("B")
            End If

            If osCmdLine.IsOption("U") Then
                'Is used for batch assignment to user. This value will be set to the batch only if
                'SettingsKey.eSwitchOnOneBatchServerOption ConfigurationType key will be set to protected mode.
                'Otherwise logging execution of the server will be stopped and the next batch wll be executed.
                userName = osCmdLine.GetOptionParameter("U")
            End If

            If osCmdLine.IsOption("P") Then
                'Is used for batch assignment to user. This value will be read had only if
                'SettingsKey.eSwitchOnOneBatchServerOption ConfigurationType key will be set to protected mode.
                'This command line option may be processed only if U option is set.
                password = osCmdLine.GetOptionParameter("P")
            End If

            If osCmdLine.IsOption("I") Then
                ' Only 1 and 2 select a batch mode and add a suffix to the caption; any other
                ' value leaves the mode as Nothing.
                lBatchMode = CInt(osCmdLine.GetOptionParameter("I"))
                Select Case lBatchMode
                    Case 1
                        userBatchMode = clsMailroom.eBatchMode.BATCH_MODE_Ascent
                        Me.Text = m_IOEM.MsgBoxTitle + String.Format(My.Resources.frmMain_lng.SwitchActiveBatchManager, 1)
                    Case 2
                        userBatchMode = clsMailroom.eBatchMode.BATCH_MODE_Transformation
                        Me.Text = m_IOEM.MsgBoxTitle + String.Format(My.Resources.frmMain_lng.SwitchActiveBatchManager, 2)
                    Case Else
                        userBatchMode = Nothing
                        Exit Select
                End Select
            End If

            ' Assigning the WithEvents field attaches every Handles m_objMailroom handler in this
            ' form.
            m_objMailroom = New clsMailroom(userBatchMode, Nothing, "")
            Log(ErrorTypes.ErrInfo, "", String.Format(My.Resources.frmMain_lng.LogInfo_LoginToAscent, m_objMailroom.CaptureAppTitle))
            ' Set before Login so that reactivation caused by the error message box does not start
            ' a second login.
            m_bActivated = True
            ' If login fails, the message is shown, polling stops and the form closes without
            ' processing anything.
            If Not m_objMailroom.Login(strError, True, userName, password) Then
                MsgBox(strError, MsgBoxStyle.Exclamation, m_IOEM.MsgBoxTitle)
                tmrPolling.Stop()
                Terminate()
                Return
            End If
            If (m_objMailroom.BatchNotificationAvailable) Then
                ' When batch notifications are available, the saved interval is overridden with
                ' 60.
                m_nInterval = 60
            End If
            EnableTimer()
        End If
    End Sub

    ''' <summary>
    ''' Terminate the server.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub frmMain_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Saves the interval and viewer flag to the same key GetUserSettings reads; CreateSubKey
        ' also creates the key if it is missing.
        Dim oOpenKey As RegistryKey = Microsoft.Win32.Registry.CurrentUser
        Dim oSubKey As RegistryKey

        Try
            oSubKey = oOpenKey.CreateSubKey("SOFTWARE\Galtarix\Transformation\4.0")
        Catch
            Exit Sub
        End Try
        oSubKey.SetValue("PollingInterval", m_nInterval.ToString)
        If Not m_bDisplayDoc Then
            oSubKey.SetValue("DisplayImage", "0")
        Else
            oSubKey.SetValue("DisplayImage", "1")
        End If
        oSubKey.Close()

        ' --- Close the DB, the MM_LIB and the JOB_LIB
        m_objMailroom.Logout()
    End Sub

    ''' <summary>
    ''' Prevent from closing the server while script is running.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub frmMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' clsMailroom.StopBatch is called on every close attempt. During a run the close is
        ' cancelled and m_bTerminate is set, and the running handler's Finally block closes the
        ' form once its guard is cleared.
        clsMailroom.StopBatch()

        If m_bProcessBatch Then
            m_bTerminate = True
            stbMain.Panels.Item("State").Text = My.Resources.frmMain_lng.StatusInfo_Closing
            e.Cancel = True
            Return
        End If

    End Sub

#End Region '"Start/stop Mailroom thread"

#Region "Form Spec"

    ''' <summary>
    ''' Reset caption.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub frmMain_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' Replaces the countdown caption set while minimized with the product and module names, or
        ' the module name alone when the product name is empty.
        If (Not Me.WindowState = FormWindowState.Minimized) Then
            If Len(m_IOEM.ProductName) > 0 Then
                Me.Text = m_IOEM.ProductName + " - " + m_IOEM.ModuleName
            Else
                Me.Text = m_IOEM.ModuleName
            End If
        End If
    End Sub

    ''' <summary>
    ''' Update CPU usage value.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub OnUpdateTimer(ByVal sender As Object, ByVal e As System.EventArgs) Handles UpdateTimer.Tick
        ' Adds one CPU sample to the bar and chart on each UpdateTimer tick.
        UpdateCPUUsage()
    End Sub

#End Region '"Form spec"

End Class
