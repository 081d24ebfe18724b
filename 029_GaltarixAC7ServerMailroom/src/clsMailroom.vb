Imports System.IO
Imports System.ServiceModel
Imports DBLiteOpt
Imports Galtarix.AC7.BatchDef
Imports Galtarix.AC7.Mailroom.Common
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Server.Scheduler.[Interface]

''' <summary>
''' Kind of a message that DetailedDescription reports.
''' </summary>
Public Enum ErrorTypes
    ErrError
    ErrWarning
    ErrInfo
End Enum

''' <summary>
''' The mailroom engine of the server: it logs in to the capture host, takes the batches waiting in the mailroom queue,
''' sends their documents and folder through the Server Scheduler to the extraction and writes the extracted fields back
''' to the batch through the field mappings of its document classes.
''' </summary>
Public Class clsMailroom

    Public Enum eBatchMode
        EBatch
        BATCH_MODE_Ascent
        BATCH_MODE_Transformation
    End Enum

    ''' <summary>
    ''' The 0-based instance of the mailroom service; the extraction gets it 1-based as its server instance.
    ''' </summary>
    Public Shared m_ServiceShift As Integer = 0
    ''' <summary>
    ''' Set by StopBatch and read between the documents of a batch; ProcessBatch clears it when it starts.
    ''' </summary>
    Private Shared m_bStopBatch As Boolean = False

    Public Event BatchAvailable()
    Public Event BatchOpen(ByVal batchName As String, ByVal batchClass As String, ByVal projectDescription As String)
    Public Event BatchClosing()
    Public Event BatchClosed(ByVal bTerminate As Boolean, ByVal strDescription As String)
    Public Event ExtractionFinished(ByVal docID As Integer, ByVal serviceID As Integer, ByVal fileName As String, ByVal className As String, ByVal NumberOfPages As Integer, ByVal TotalNumberOfFields As Integer, ByVal NumberOfValidFields As Integer, ByVal DocumentValid As Boolean)
    Public Event ChildServices(ByVal NumberOfChildServices As Integer)
    Public Event NumberOfDocuments(ByVal NumberOfDocuments As Integer)
    Public Event DocumentSkipped(ByVal DocID As Integer)
    Public Event DoEvents()
    Public Event DetailedDescription(ByVal errType As ErrorTypes, ByVal strFunction As String, ByVal strDescription As String)

    Private m_oLogin As ACDB.Login2
    Private m_oScheduler As IScheduler
    ''' <summary>
    ''' The scheduler knows this client, and its sessions, by the process id.
    ''' </summary>
    Private ReadOnly m_nClientId As Integer = Process.GetCurrentProcess().Id

    Public Sub New(ByVal BatchMode As eBatchMode, ByVal oOwner As Object, ByVal sPrivateFolder As String)
    End Sub

    Public ReadOnly Property CaptureAppTitle() As String
        Get
            Return AscentInfo.AppTitle
        End Get
    End Property

    ''' <summary>
    ''' The capture host gives no notice of new batches: the callers poll.
    ''' </summary>
    Public ReadOnly Property BatchNotificationAvailable() As Boolean
        Get
            Return False
        End Get
    End Property

    Public Shared Sub StopBatch()
        m_bStopBatch = True
    End Sub

    ''' <summary>
    ''' Logs in to the capture host, then to the Server Scheduler. False with the reason in strError when either fails.
    ''' </summary>
    Public Function Login(ByRef strError As String, ByVal bInteractive As Boolean, ByVal sUsername As String, ByVal sPassword As String) As Boolean
        Try
            m_oLogin = New ACDB.Login2
            m_oLogin.Login(sUsername, sPassword)
            ConnectScheduler()
            Return True
        Catch ex As Exception
            strError = ex.Message
            Return False
        End Try
    End Function

    Public Sub Logout()
        If m_oScheduler IsNot Nothing Then
            Try
                m_oScheduler.Deinitialize(m_nClientId)
            Catch ex As Exception
            End Try
            CType(m_oScheduler, IClientChannel).Abort()
            m_oScheduler = Nothing
        End If
        If m_oLogin IsNot Nothing Then m_oLogin.Logout()
    End Sub

    ''' <summary>
    ''' The scheduler on this machine, at the port of its SchedulerPort setting.
    ''' </summary>
    Private Sub ConnectScheduler()
        Dim oBinding As New NetTcpBinding
        ' A document may take long; the wait for it must not time out.
        oBinding.SendTimeout = New TimeSpan(24, 0, 0)
        m_oScheduler = New ChannelFactory(Of IScheduler)(oBinding, String.Format("net.tcp://localhost:{0}/ServerScheduler", SchedulerHelperClass.RegistryKeySchedulerPort)).CreateChannel()
        m_oScheduler.Initialize(New InitSchedulerObject, m_nClientId)
    End Sub

    ''' <summary>
    ''' Processes the batch lBatchId, or with 0 the next batch waiting for the mailroom. A failed batch stays in the
    ''' mailroom queue with its error; a processed one goes on to the next module.
    ''' </summary>
    Public Sub ProcessBatch(ByVal lBatchId As Integer, ByVal bShowNoBatchMessage As Boolean, Optional ByVal bSingleStep As Boolean = False, Optional ByVal bRaiseDoEvents As Boolean = False)
        Dim oBatch As ACDB.Batch
        Dim sError As String

        m_bStopBatch = False
        Try
            ' A scheduler that went away faults the channel; the next batch connects anew.
            If CType(m_oScheduler, ICommunicationObject).State <> CommunicationState.Opened Then ConnectScheduler()
            oBatch = m_oLogin.OpenBatch(lBatchId, MODULE_MAILROOM_UNIQUEID_INST1)
        Catch ex As Exception
            RaiseEvent DetailedDescription(ErrorTypes.ErrError, "ProcessBatch", ex.Message)
            Return
        End Try
        If oBatch Is Nothing Then
            If bShowNoBatchMessage Then RaiseEvent DetailedDescription(ErrorTypes.ErrInfo, "ProcessBatch", "No batch is ready for processing.")
            Return
        End If

        Try
            sError = ProcessOpenBatch(oBatch, bRaiseDoEvents)
        Catch ex As Exception
            sError = ex.Message
            If TypeOf ex Is CommunicationException Then CType(m_oScheduler, IClientChannel).Abort()
        End Try
        If sError.Length > 0 Then RaiseEvent DetailedDescription(ErrorTypes.ErrError, "ProcessBatch", sError)

        RaiseEvent BatchClosing()
        oBatch.Close(sError.Length = 0, sError)
        RaiseEvent BatchClosed(sError.Length > 0, If(sError.Length > 0, sError, String.Format("Batch {0} processed.", oBatch.Name)))
    End Sub

    ''' <summary>
    ''' Makes the batch a folder of the document engine, one document a capture document, has the scheduler extract each
    ''' document and then the folder, and writes the fields back. Returns the error that stops the batch, else "".
    ''' </summary>
    Private Function ProcessOpenBatch(ByVal oBatch As ACDB.Batch, ByVal bRaiseDoEvents As Boolean) As String
        Dim oDocuments As ACDataElementCollection = oBatch.ExtractRuntimeACDataElement(0).FindChildElementByName("Documents").FindChildElementsByName("Document")
        Dim sDBPath As String = Path.Combine(AscentInfo.ServerPath, LocalDBFolder)
        Dim sBatchFolder As String = Path.Combine(sDBPath, "Batch" & oBatch.ID)
        Dim sXDocFiles(oDocuments.Count - 1) As String
        Dim sError As String = ""
        Dim oTask As SchedulerTask
        Dim i As Integer

        Using oSetup As New ACSetup(oBatch)
            Dim sProject As String = Path.Combine(sDBPath, PublishFolder, oSetup.GetBatchClassCSSValue(CSS_BC_PROJECT))
            Dim oMapping As New ACBatchMapping(oSetup)

            RaiseEvent BatchOpen(oBatch.Name, oBatch.BatchClassName, Path.GetFileNameWithoutExtension(sProject))
            RaiseEvent ChildServices(UsableCores())
            RaiseEvent NumberOfDocuments(oDocuments.Count)

            Directory.CreateDirectory(sBatchFolder)
            Dim oFolder As New CscXFolder
            For i = 1 To oDocuments.Count
                Dim oXDoc As New CscXDocument
                Dim oPages As ACDataElementCollection = oDocuments(i).FindChildElementsByName("Page")
                For nPage As Integer = 1 To oPages.Count
                    oXDoc.CDoc.SourceFiles.AppendFile(Path.Combine(AscentInfo.ServerPath, oPages(nPage).AttributeValue("ImageFile")), "")
                Next
                oXDoc.Save(Path.Combine(sBatchFolder, "Document" & i & ".xdc"))
                sXDocFiles(i - 1) = oXDoc.FileName
                oFolder.DocInfos.AddByFilename(oXDoc.FileName)
            Next
            oFolder.Save(Path.Combine(sBatchFolder, FOLDER_FILENAME))

            Dim nSession As Integer = m_oScheduler.CreateSession(sProject, m_nClientId, m_nClientId)
            Try
                For i = 0 To oDocuments.Count - 1
                    m_oScheduler.ProcessTask(NewTask(eTask.SchedulerTaskDocument, sProject, oFolder.FileName, i), nSession)
                Next
                For i = 1 To oDocuments.Count
                    If m_bStopBatch Then
                        m_oScheduler.CancelSession(nSession)
                        Return "The batch was stopped."
                    End If
                    oTask = m_oScheduler.WaitForTaskCompletion(nSession)
                    If oTask.ErrorCode = eReturnCode.SchedulerReturnOK Then
                        ReportDocument(oTask.GlobalDocumentID, sXDocFiles(oTask.GlobalDocumentID))
                    Else
                        sError = oTask.ErrorMessage
                        RaiseEvent DocumentSkipped(oTask.GlobalDocumentID + 1)
                    End If
                    If bRaiseDoEvents Then RaiseEvent DoEvents()
                Next
                If sError.Length > 0 Then Return sError

                m_oScheduler.ProcessTask(NewTask(eTask.SchedulerTaskFolder, sProject, oFolder.FileName, 0), nSession)
                oTask = m_oScheduler.WaitForTaskCompletion(nSession)
                If oTask.ErrorCode <> eReturnCode.SchedulerReturnOK Then Return oTask.ErrorMessage
            Finally
                m_oScheduler.CloseSession(nSession)
            End Try

            For i = 1 To oDocuments.Count
                Dim oXDoc As New CscXDocument
                oXDoc.Load(sXDocFiles(i - 1))
                WriteFields(oDocuments(i), oXDoc, oMapping.GetDocClassFieldMapping(oSetup.GetDocClassName(oDocuments(i).AttributeValue("FormTypeName"))))
            Next
        End Using
        Return ""
    End Function

    Private Function NewTask(ByVal eTaskState As eTask, ByVal sProject As String, ByVal sFolder As String, ByVal nDocument As Integer) As SchedulerTask
        Dim oTask As New SchedulerTask
        oTask.ServerInstance = m_ServiceShift + 1
        oTask.TaskState = eTaskState
        oTask.ProjectPath = sProject
        oTask.XFolderPath = sFolder
        oTask.GlobalDocumentID = nDocument
        oTask.Classify = True
        oTask.Extraction = True
        oTask.Validate = True
        Return oTask
    End Function

    ''' <summary>
    ''' Reports a document that the extraction saved: its class, pages and how many of its fields are valid.
    ''' </summary>
    Private Sub ReportDocument(ByVal nDocument As Integer, ByVal sXDocFile As String)
        Dim oXDoc As New CscXDocument
        Dim nValid As Integer = 0

        oXDoc.Load(sXDocFile)
        For nField As Integer = 0 To oXDoc.Fields.Count - 1
            If oXDoc.Fields.ItemByIndex(nField).Valid Then nValid += 1
        Next
        RaiseEvent ExtractionFinished(nDocument + 1, 0, sXDocFile, oXDoc.ExtractionClass, oXDoc.Pages.Count, oXDoc.Fields.Count, nValid, nValid = oXDoc.Fields.Count)
    End Sub

    ''' <summary>
    ''' Each index field of the document class that is mapped to an extraction field gets that field's text.
    ''' </summary>
    Private Sub WriteFields(ByVal oDocument As ACDataElement, ByVal oXDoc As CscXDocument, ByVal oClassMapping As ACDocClassFieldMapping)
        If oClassMapping Is Nothing Then Return
        Dim oIndexFields As ACDataElement = oDocument.FindChildElementByName("IndexFields")
        If oIndexFields Is Nothing Then oIndexFields = oDocument.CreateChildElement("IndexFields")

        For Each oFieldMapping As ACFieldMapping In oClassMapping.FieldMappings.Values
            If Not oFieldMapping.IsTable AndAlso oXDoc.Fields.Exists(oFieldMapping.XDocFieldName) Then
                IndexField(oIndexFields, oFieldMapping.ACFieldName).AttributeValue("Value") = oXDoc.Fields.ItemByName(oFieldMapping.XDocFieldName).Text
            End If
        Next
    End Sub

    Private Function IndexField(ByVal oIndexFields As ACDataElement, ByVal sName As String) As ACDataElement
        Dim oFields As ACDataElementCollection = oIndexFields.FindChildElementsByName("IndexField")
        For i As Integer = 1 To oFields.Count
            If oFields(i).AttributeValue("Name") = sName Then Return oFields(i)
        Next
        IndexField = oIndexFields.CreateChildElement("IndexField")
        IndexField.AttributeValue("Name") = sName
    End Function

    ''' <summary>
    ''' The scheduler runs one extraction process a usable core: MaxUsedCores of them, or all when not set.
    ''' </summary>
    Private Function UsableCores() As Integer
        Dim nCores As Integer = SchedulerHelperClass.RegistryKeyMaxUsedCores
        If nCores <= 0 Then Return Environment.ProcessorCount
        Return Math.Min(nCores, Environment.ProcessorCount)
    End Function

End Class
