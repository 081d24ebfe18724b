' Hosts document-processing operations as a remoting object: it loads a project and a batch root
' folder from file, then classifies, separates, OCRs, extracts and validates documents, or fires
' batch open and close script events, and saves the results back. Every public operation takes one
' lock shared by all instances and first calls InternalLoadProject, which reloads the project only
' when its filename changes and raises the script-initialize event once per load.
' CheckFireApplicationInitializeBatch then fires batch initialization once per root-folder
' filename before any document work. License codes given to ActivateLicense are Triple-DES
' decrypted part by part and passed to the licensing objects. Recognizer and project events route
' back through the handlers at the end, which use the document stored in m_XDoc and the folder
' held in m_oRootFolder.
#Region " Imports "

Imports system.threading
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Cascade.Image.PDFDocument
Imports Galtarix.Memphis.Forms
Imports Galtarix.Memphis.FR
Imports System.IO.Path
Imports Galtarix.Cascade.Image
Imports Galtarix.Licensing
Imports Galtarix.Mailroom.Common
Imports System.Text
Imports System.Threading.Thread
Imports System.IO
Imports System.Security.Cryptography
Imports Galtarix.Server.Scheduler.[Interface]

#End Region

Public Class clsExtractionServer
    Inherits MarshalByRefObject

    Public Const ENV_Username As String = "Galtarix.Username"
    Public Const ENV_Password As String = "Galtarix.Password"
    Public Const ENV_DisplayName As String = "Galtarix.DisplayName"
    Public Const ENV_Description As String = "Galtarix.Description"
    Public Const ENV_Interactive As String = "Galtarix.Interactive"

    ''' <summary>
    ''' Shared events are raised from instance methods, so a subscriber hears these notifications
    ''' from every instance in the process.
    ''' </summary>
    Shared Event LoadingProject()
    Shared Event ProcessingStarted()
    Shared Event ProcessingFinished()

    Shared Event SeparatingStarted()
    Shared Event SeparatingFinished()

    Shared Event UnloadAllRequested()

    ''' <summary>
    ''' Raised by PerformOCR with the number of pages whose OCR flag it cleared, or 1 for a
    ''' single-page request.
    ''' </summary>
    Public Event ProcessedPages(ByVal ProcessedPageCount As Integer)


#Region " Member variables "
    ''' <summary>
    ''' Shared lock object: every public operation that takes it is serialized across all instances,
    ''' not just within one.
    ''' </summary>
    Shared m_ServiceMutex As New Object
    ''' <summary>
    ''' Declared WithEvents so the PerformOCROnDemand and XDocPageRotated handlers below receive
    ''' this project's events.
    ''' </summary>
    Dim WithEvents m_oProject As CscProject
    ''' <summary>
    ''' Created lazily by PerformOCR; its OnRotate and OnGetRecogProfileByID events are handled
    ''' below.
    ''' </summary>
    Dim WithEvents m_PageRecognizing As MpsPageRecognizing
    ''' <summary>
    ''' Only folders assigned to this field raise FolderAdded into this class; the local root
    ''' folders used for single-document work do not.
    ''' </summary>
    Dim WithEvents m_oRootFolder As Galtarix.Cascade.XDoc.CscXFolder
    Dim m_CurrentProjectFile As String 'holds the filename of the currently loaded project
    ''' <summary>
    ''' Compared by CheckFireApplicationInitializeBatch to decide whether batch initialization must
    ''' run again.
    ''' </summary>
    Dim m_CurrentRootFolderFilename As String 'holds the filename of the currently loaded root folder filename
    ''' <summary>
    ''' Set once batch initialization has run for m_CurrentRootFolderFilename; it is never reset in
    ''' this class.
    ''' </summary>
    Private m_bBatchInitialized As Boolean = False
    ''' <summary>
    ''' True after the ApplicationInitializeScript event has fired for the loaded project; cleared
    ''' on project change or unload so it fires again.
    ''' </summary>
    Private m_bApplicationInitialized As Boolean = False
    ''' <summary>
    ''' Key and IV bytes set by ActivateLicense and consumed once, when Decrypt first creates
    ''' m_decryptor.
    ''' </summary>
    Private m_Chabi As Byte()
    Private m_IV As Byte()
    Public m_Tdes As New TripleDESCryptoServiceProvider
    ''' <summary>
    ''' Cached on the first Decrypt call; later key or IV changes do not affect it.
    ''' </summary>
    Dim m_decryptor As Security.Cryptography.ICryptoTransform
    Dim m_strKnwBaseLicString As String          'holds the Galtarix one font dongle license string
    ''' <summary>
    ''' Duration of the last Recognize call; reset to zero at the start of each document.
    ''' </summary>
    Dim m_OCRTime As TimeSpan
    ''' <summary>
    ''' Updated at the end of each public operation; IdleTime measures from it.
    ''' </summary>
    Dim m_LastOperationTime As Date

    'members for catching FR errors
    Private m_bIsFRError As Boolean = False   '[standard error handling logic loses the OCR error message]
    Private m_sOCRError As String '[standard error handling logic loses the OCR error message]

    ''' <summary>
    ''' Document currently being recognized, stored by PerformOCR so the OnRotate handler can reach
    ''' its pages.
    ''' </summary>
    Dim m_XDoc As Galtarix.Cascade.XDoc.CscXDocument
    ''' <summary>
    ''' Applied to the recognizer when it is created and whenever SetMaximumRecognitionProcesses
    ''' runs.
    ''' </summary>
    Private m_MaxRecognitionProcesses As Integer = 0

    ' used for testing purposes only
    Private m_UnitTestLicenseProvider As ILicenseProvider = Nothing

    ''' <summary>
    ''' Created on the first document processed with empty activation codes and dropped whenever a
    ''' different project is loaded, so validation runs once per loaded project.
    ''' </summary>
    Private m_ToolkitLicensing As ToolkitLicensing = Nothing

#End Region


    '////////////////////////////////////////////////////////////////
    '// Name:constructor
    '// Inputs:none
    '// Outputs:none 
    '// Comments: Initialization of class variables.Read application
    '//           related information from registry.
    '////////////////////////////////////////////////////////////////

    Public Sub New()
        ' Culture setup failures are swallowed so the object is still constructed.
        Try
            Galtarix.Shared.Culture.InitializeCultureForService("SOFTWARE\Galtarix\Transformation\4.0")
        Catch ex As Exception
            ' Ignore
        End Try

        ' Idle time counts from construction until the first operation completes.
        m_LastOperationTime = Now
    End Sub
    Public WriteOnly Property UnitTestLicenseProvider() As ILicenseProvider
        Set(ByVal value As ILicenseProvider)
            m_UnitTestLicenseProvider = value
        End Set
    End Property

    Public Function IsFRError() As Boolean
        Return m_bIsFRError
    End Function

    Public Function IdleTime() As Integer
        ' Whole minutes since the last operation; CInt rounds half to even, so 90 seconds (1.5
        ' minutes) gives 2 and 150 seconds (2.5 minutes) also gives 2.
        Return CInt(Now.Subtract(m_LastOperationTime).TotalMinutes)
    End Function

    ''' <summary>
    ''' Under .NET remoting, returning Nothing gives the object an infinite lease.
    ''' </summary>
    Public Overrides Function InitializeLifetimeService() As Object

        ' prevents the class being unloaded
        Return Nothing
    End Function

    Public Sub AssignLicenseStringToProject(ByVal strKnwBaseLicString As String)

        SyncLock m_ServiceMutex

            ' Stored until the next project object is created, when InternalLoadProject passes it
            ' to SetDongleSerialNumber; a project already created is not updated.
            m_strKnwBaseLicString = strKnwBaseLicString
            m_LastOperationTime = Now

        End SyncLock

    End Sub

    Public Sub SupportHighAvailability(ByVal bHighAvailability As Boolean, ByVal MaxRetrySeconds As Integer, ByVal MilliSecondsBetweenTries As Integer)

        SyncLock m_ServiceMutex

            ' Configures the retry behaviour used by the HAFileOperations load and save calls
            ' throughout this class.
            Galtarix.Mailroom.Common.HAFileOperations.InitializeHAParameters(bHighAvailability, MaxRetrySeconds, MilliSecondsBetweenTries)
            m_LastOperationTime = Now

        End SyncLock

    End Sub

    Public Shared Sub UnloadAll()
        ' Only raises the shared event; any unloading is done by its subscribers.
        RaiseEvent UnloadAllRequested()
    End Sub

    ''' <summary>
    ''' Decrypts four license codes and activates the image, XDoc, project and recognizer licensing
    ''' objects with them.
    ''' </summary>
    Public Function ActivateLicense(ByVal ImageCode As String, ByVal XDocCode As String, ByVal ProjectCode As String, ByVal RecognizerCode As String) As Integer

        SyncLock m_ServiceMutex

            Dim sIV As String = "IV_PLACEHOLDER"
            Dim sKey As String = "KEY_PLACEHOLDER"
            ' Decrypt reads these fields only when it first builds m_decryptor, so the key in
            ' effect is the one from the first activation in this instance.
            m_Chabi = Convert.FromBase64String(sKey)
            m_IV = Convert.FromBase64String(sIV)

            'default activation codes, used when no codes are given
            Dim sDefaultCodePrefix As String = "DEFAULT_CODE_PART1|DEFAULT_CODE_PART2|DEFAULT_CODE_PART3|"
            ' A code that is null, empty or four empty parts ("|||") is replaced by the default
            ' prefix plus the component's default code before decryption.
            If String.IsNullOrEmpty(ImageCode) Or ImageCode = "|||" Then
                ImageCode = sDefaultCodePrefix & "DEFAULT_IMAGE_CODE"
            End If
            If String.IsNullOrEmpty(XDocCode) Or XDocCode = "|||" Then
                XDocCode = sDefaultCodePrefix & "DEFAULT_XDOC_CODE"
            End If
            If String.IsNullOrEmpty(ProjectCode) Or ProjectCode = "|||" Then
                ProjectCode = sDefaultCodePrefix & "DEFAULT_PROJECT_CODE"
            End If
            If String.IsNullOrEmpty(RecognizerCode) Or RecognizerCode = "|||" Then
                RecognizerCode = sDefaultCodePrefix & "DEFAULT_RECOGNIZER_CODE"
            End If

            ' Decrypt keeps the "|" separators and empty parts, so a four-part input stays four
            ' parts for InitGaltarixObjects.
            Dim sImageCode As String = Decrypt(ImageCode)
            Dim sXDocCode As String = Decrypt(XDocCode)
            Dim sProjectCode As String = Decrypt(ProjectCode)
            Dim sRecognizerCode As String = Decrypt(RecognizerCode)

            ' The decrypted codes have to be in the four-part "|" form that InitGaltarixObjects
            ' expects.
            InitGaltarixObjects(sImageCode, sXDocCode, sProjectCode, sRecognizerCode)
            m_LastOperationTime = Now

        End SyncLock

    End Function

    ''' <summary>
    ''' Loads one document of a batch by global index and runs the requested classify, extract and
    ''' validate steps on it; bEmptyActivationCodes switches to toolkit licensing per document.
    ''' </summary>
    Public Sub ProcessFolderDocument(ByVal ProjectFilename As String, ByVal XFolderFilename As String, ByVal GlobalDocumentID As Integer, ByVal bClassify As Boolean, ByVal bExtract As Boolean, ByVal bValidate As Boolean, ByVal bEmptyActivationCodes As Boolean, Optional ByVal nInstance As Integer = 1)

        Dim oRootFolder As Galtarix.Cascade.XDoc.CscXFolder
        Dim oXDoc As Galtarix.Cascade.XDoc.CscXDocument
        Dim pXDocInfo As Galtarix.Cascade.XDoc.CscXDocInfo
        Dim pdf As CscPDFDocument
        Dim ex As Exception
        Dim exB As Exception

        SyncLock m_ServiceMutex

            ' Must run first: it loads the project on demand and sets the script instance used by
            ' every later script event.
            InternalLoadProject(ProjectFilename, nInstance)

            RaiseEvent ProcessingStarted()

            Try
                ' Each load step is wrapped in its own try so the rethrown message names the step
                ' and the file or index that failed.
                oRootFolder = HAFileOperations.HA_LoadRootXFolder(XFolderFilename)
            Catch ex
                Throw New Exception("BeforeInternalLoadXFolder(sFilename:" & XFolderFilename & "): " & ex.Message)
            End Try

            Try
                pXDocInfo = oRootFolder.GetDocInfoByGlobalIndex(GlobalDocumentID)
            Catch exB
                Throw New Exception("BeforeInternalLoadXDocument(GlobalDocumentID:" & GlobalDocumentID & "): " & exB.Message)
            End Try

            Try
                oXDoc = HAFileOperations.HA_LoadXDocFromXDocInfo(pXDocInfo)
            Catch ex
                Throw New Exception("BeforeInternalLoadXDocument(sFilename:" & pXDocInfo.FileName & "): " & ex.Message)
            End Try

            ' Only the first source file's extension decides whether the PDF engine is started
            ' before processing.
            If GetExtension(oXDoc.CDoc.SourceFiles.ItemByIndex(0).FileName).ToLower() = ".pdf" Then
                pdf = New CscPDFDocument
                pdf.StartPDFLibEngine()
            End If

            Try
                ' Batch initialization runs before the document so project batch scripts see an
                ' initialized batch; it is skipped if this root folder was already initialized.
                CheckFireApplicationInitializeBatch(XFolderFilename, oRootFolder)
                InternalProcessDocument(oXDoc, bClassify, bExtract, bValidate, bEmptyActivationCodes, oRootFolder)

            Catch ex
                Throw
            End Try


            RaiseEvent ProcessingFinished()
            m_LastOperationTime = Now

        End SyncLock

        'clean up
        If oXDoc.GetType.IsCOMObject Then System.Runtime.InteropServices.Marshal.ReleaseComObject(oXDoc)

        If pXDocInfo.GetType.IsCOMObject Then System.Runtime.InteropServices.Marshal.ReleaseComObject(pXDocInfo)

        If oRootFolder.GetType.IsCOMObject Then System.Runtime.InteropServices.Marshal.ReleaseComObject(oRootFolder)

        oXDoc = Nothing
        pXDocInfo = Nothing
        oRootFolder = Nothing
    End Sub
    ''' <summary>
    ''' Loads one document by global index, runs page separation on it and saves it, following the
    ''' same load and batch-initialize order as ProcessFolderDocument.
    ''' </summary>
    Public Sub SeparateDocument(ByVal ProjectFilename As String, ByVal XFolderFilename As String, ByVal GlobalDocumentID As Integer, Optional ByVal nInstance As Integer = 1)

        SyncLock m_ServiceMutex
            Dim oRootFolder As Galtarix.Cascade.XDoc.CscXFolder
            Dim oXDoc As Galtarix.Cascade.XDoc.CscXDocument
            Dim pXDocInfo As Galtarix.Cascade.XDoc.CscXDocInfo
            Dim ex As Exception
            Dim exB As Exception

            InternalLoadProject(ProjectFilename, nInstance)

            RaiseEvent SeparatingStarted()

            Try
                oRootFolder = HAFileOperations.HA_LoadRootXFolder(XFolderFilename)
            Catch ex
                Throw New Exception("BeforeInternalLoadXFolder(sFilename:" & XFolderFilename & "): " & ex.Message)
            End Try

            Try
                pXDocInfo = oRootFolder.GetDocInfoByGlobalIndex(GlobalDocumentID)
            Catch exB
                Throw New Exception("BeforeInternalLoadXDocument(GlobalDocumentID:" & GlobalDocumentID & "): " & exB.Message)
            End Try

            Try
                oXDoc = HAFileOperations.HA_LoadXDocFromXDocInfo(pXDocInfo)
            Catch ex
                Throw New Exception("BeforeInternalLoadXDocument(sFilename:" & pXDocInfo.FileName & "): " & ex.Message)
            End Try

            CheckFireApplicationInitializeBatch(XFolderFilename, oRootFolder)
            InternalSeparateDocument(oXDoc, oRootFolder)

            RaiseEvent SeparatingFinished()
            m_LastOperationTime = Now

        End SyncLock

        ' Forces collection after the lock is released so COM wrappers of the folder and document
        ' are finalized promptly.
        GC.Collect()
        GC.WaitForPendingFinalizers()

    End Sub

    ''' <summary>
    ''' Processes a whole batch folder; oModifiedInfo returns what the folder changes added, removed
    ''' or moved.
    ''' </summary>
    Public Sub ProcessFolder(ByVal ProjectFilename As String, ByVal FolderFilename As String, ByRef oModifiedInfo As Galtarix.Mailroom.Common.ModifiedInfo, ByVal nInstance As Integer, ByVal bExtract As Boolean)

        SyncLock m_ServiceMutex

            InternalLoadProject(ProjectFilename, nInstance)

            RaiseEvent ProcessingStarted()

            InternalProcessFolder(FolderFilename, oModifiedInfo, bExtract)


            RaiseEvent ProcessingFinished()
            m_LastOperationTime = Now

        End SyncLock

        GC.Collect()
        GC.WaitForPendingFinalizers()

    End Sub

    ''' <summary>
    ''' Runs without the service lock; the value also applies to a recognizer created later by
    ''' InternalLoadRecognizer.
    ''' </summary>
    Public Sub SetMaximumRecognitionProcesses(ByVal numberOfOCRs As Integer)
        m_MaxRecognitionProcesses = numberOfOCRs
        If Not m_PageRecognizing Is Nothing Then
            m_PageRecognizing.MaxRecognitionProcesses = m_MaxRecognitionProcesses
        End If
    End Sub

    ''' <summary>
    ''' Fires the project's ApplicationInitializeBatch event once per root folder, with the folder
    ''' unlocked and in single-document mode during the call.
    ''' </summary>
    Private Sub CheckFireApplicationInitializeBatch(ByVal NextRootFolderFilename As String, ByVal oRootFolder As Galtarix.Cascade.XDoc.CscXFolder)

        Dim ex As Exception
        Dim nFolderAccessPermissions As UInteger

        ' Skips the event when the same root-folder filename is processed again, e.g. several
        ' documents of one batch in a row.
        If m_bBatchInitialized AndAlso m_CurrentRootFolderFilename = NextRootFolderFilename Then Exit Sub

        Try

            oRootFolder.SetSingleDocumentMode(True)

            'Save and unlock the Folder Permissions.
            nFolderAccessPermissions = oRootFolder.GetFolderAccessPermissions
            oRootFolder.SetFolderAccessPermission(Galtarix.Cascade.XDoc.CscXFolderAccessPermissions.cscXFolderAccessPermissionNone)


            m_oProject.RaiseEventApplicationInitializeBatch(oRootFolder)

        Catch ex

            Throw

        Finally

            oRootFolder.SetFolderAccessPermissions(nFolderAccessPermissions)
            oRootFolder.SetSingleDocumentMode(False)

            ' Set in Finally, so a root folder is marked initialized even when its initialization
            ' event threw.
            m_CurrentRootFolderFilename = NextRootFolderFilename
            m_bBatchInitialized = True

        End Try

    End Sub

    ''' <summary>
    ''' Loads the batch into m_oRootFolder, raises the project's BatchOpen script event and saves
    ''' the batch, returning the structural changes in oModifiedInfo.
    ''' </summary>
    Public Sub FireBatchOpen(ByVal ProjectFilename As String, ByVal XFolderFilename As String, ByRef oModifiedInfo As Galtarix.Mailroom.Common.ModifiedInfo, Optional ByVal nInstance As Integer = 1)

        SyncLock m_ServiceMutex

            InternalLoadProject(ProjectFilename, nInstance)

            Try
                ' Assigned to the WithEvents field so folders added by the batch scripts raise
                ' FolderAdded and get their fields initialized.
                m_oRootFolder = HAFileOperations.HA_LoadRootXFolder(XFolderFilename)
            Catch ex As Exception
                Throw New Exception("FireBatchOpened[InternalLoadXFolder](sFilename:" & XFolderFilename & "): " & ex.Message)
            End Try

            Dim sStep As String = String.Empty

            sStep = "FireBatchOpen[CheckFireBatchInitialize](sFilename:" & XFolderFilename & "): "
            Try
                CheckFireApplicationInitializeBatch(XFolderFilename, m_oRootFolder)
            Catch ex As Exception
                m_oRootFolder = Nothing
                Throw New Exception(sStep & ": " & ex.Message)
            End Try

            Dim oModifiedInfo1 As New XRootFolderInfo
            Try
                sStep = "FireBatchOpen[RaiseEventBatchOpen](sFilename:" & XFolderFilename & "): "

                ' The snapshot is taken before the script event so the ModifiedInfo read
                ' afterwards reflects only changes the event made.
                oModifiedInfo1.Initialize(m_oRootFolder, True, True, True, True)
                m_oProject.RaiseEventBatchOpen(m_oRootFolder)
                oModifiedInfo = oModifiedInfo1.ModifiedInfo

                ' When the project asks for validation after restructuring and the script changed
                ' the batch, the folder is unlocked and the whole batch revalidated before saving.
                If (m_oProject.ValidateAfterBatchRestructuring And (oModifiedInfo.IsSomethingModified)) Then
                    m_oRootFolder.SetFolderAccessPermission(Galtarix.Cascade.XDoc.CscXFolderAccessPermissions.cscXFolderAccessPermissionNone)
                    Galtarix.Mailroom.Common.modMain.ValidateBatch(m_oProject, m_oRootFolder)
                End If

                Galtarix.Mailroom.Common.modMain.SaveBatch(m_oRootFolder, True, True, sStep)

            Catch ex As Exception
                m_oRootFolder = Nothing
                Throw New Exception(sStep & ": " & ex.Message)
            Finally
                oModifiedInfo1.Clear()
                oModifiedInfo1 = Nothing
            End Try

        End SyncLock

    End Sub

    ''' <summary>
    ''' Loads the batch, validates it according to CloseMode, raises the project's BatchClose script
    ''' event and saves the batch.
    ''' </summary>
    Public Sub FireBatchClose(ByVal ProjectFilename As String, ByVal XFolderFilename As String, ByVal CloseMode As CscBatchCloseMode, ByRef oModifiedInfo As Galtarix.Mailroom.Common.ModifiedInfo, Optional ByVal nInstance As Integer = 1)

        SyncLock m_ServiceMutex

            InternalLoadProject(ProjectFilename, nInstance)


            Try
                m_oRootFolder = HAFileOperations.HA_LoadRootXFolder(XFolderFilename)
            Catch ex As Exception
                Throw New Exception("FireBatchClosed[InternalLoadXFolder](sFilename:" & XFolderFilename & "): " & ex.Message)
            End Try

            Dim sStep As String = String.Empty

            sStep = "FireBatchClose[CheckFireBatchInitialize](sFilename:" & XFolderFilename & "): "
            Try
                CheckFireApplicationInitializeBatch(XFolderFilename, m_oRootFolder)

            Catch ex As Exception
                Throw New Exception(sStep & ": " & ex.Message)

            End Try

            Dim oModifiedInfo1 As New XRootFolderInfo

            Try

                sStep = "FireBatchClose[RaiseEventBatchClose](sFilename:" & XFolderFilename & "): "

                ' Full batch validation runs before the snapshot, so changes it makes are not
                ' reported in oModifiedInfo; the parsed-validation mode skips this step.
                If ((CloseMode = CscBatchCloseMode.cscBatchCloseValidateBatch) OrElse (CloseMode = CscBatchCloseMode.cscBatchCloseCloseBatch)) Then Galtarix.Mailroom.Common.modMain.ValidateBatch(m_oProject, m_oRootFolder)

                oModifiedInfo1.Initialize(m_oRootFolder, True, True, True, True)

                Select Case CloseMode
                    ' Folder-level rules run for all three validating close modes, including the
                    ' parsed mode that skipped ValidateBatch above.
                    Case CscBatchCloseMode.cscBatchCloseValidateBatch, CscBatchCloseMode.cscBatchCloseCloseBatch, CscBatchCloseMode.cscBatchCloseValidateBatchParsed
                        m_oProject.RootFolder.ValidateRules(m_oRootFolder)
                End Select
                m_oProject.RaiseEventBatchClose(m_oRootFolder, CloseMode)

                oModifiedInfo = oModifiedInfo1.ModifiedInfo

                ' Same post-restructuring revalidation as in FireBatchOpen, triggered only if the
                ' close script changed the batch structure.
                If (m_oProject.ValidateAfterBatchRestructuring And (oModifiedInfo.IsSomethingModified)) Then
                    m_oRootFolder.SetFolderAccessPermission(Galtarix.Cascade.XDoc.CscXFolderAccessPermissions.cscXFolderAccessPermissionNone)
                    Galtarix.Mailroom.Common.modMain.ValidateBatch(m_oProject, m_oRootFolder)
                End If


                Galtarix.Mailroom.Common.modMain.SaveBatch(m_oRootFolder, True, True, sStep)

            Catch ex As Exception
                ' Drops the folder on failure so later FolderAdded events no longer refer to it.
                m_oRootFolder = Nothing
                Throw New Exception(sStep & ": " & ex.Message)
            Finally

                oModifiedInfo1.Clear()
                oModifiedInfo1 = Nothing

            End Try

        End SyncLock

    End Sub
    ''' <summary>
    ''' Fires the script-deinitialize event if needed, clears the project and drops the recognizer,
    ''' so the next operation reloads the project from file.
    ''' </summary>
    Public Sub UnloadProject()
        SyncLock m_ServiceMutex
            InternalUnloadProject()
            InternalUnloadRecognizer()

            m_LastOperationTime = Now

        End SyncLock

        GC.Collect()
        GC.WaitForPendingFinalizers()

    End Sub
    Public Sub Deinitialize()
        If Not (m_PageRecognizing Is Nothing) Then
            ' The recognizer is deinitialized here before the reference is dropped; UnloadProject
            ' alone only drops the reference.
            m_PageRecognizing.Deinit()
            m_PageRecognizing = Nothing
        End If
        UnloadProject()

    End Sub

    ''' <summary>
    ''' Splits on "|", Base64-decodes and Triple-DES decrypts each non-empty part, and rejoins the
    ''' ASCII results with "|"; empty parts stay empty, so "a||b" gives three parts with an empty
    ''' middle one.
    ''' </summary>
    Private Function Decrypt(ByVal code As String) As String

        ' Null or empty input returns an empty string without creating the decryptor.
        If String.IsNullOrEmpty(code) Then Return String.Empty

        Dim parts() As Byte
        Dim outputPart As String
        Dim sAllCodes As String = Nothing
        Dim key() As String = code.Split(New [Char]() {"|"c})

        If m_decryptor Is Nothing Then
            ' Created once and reused for every later part and call, using the key and IV that
            ' ActivateLicense set.
            m_decryptor = m_Tdes.CreateDecryptor(m_Chabi, m_IV)
        End If
        For i = 0 To (key.Length - 1)
            If String.IsNullOrEmpty(key(i)) Then
                outputPart = String.Empty
            Else
                parts = Convert.FromBase64String(key(i))
                Dim t_Ms As New MemoryStream(parts)
                Dim t_Cs As New CryptoStream(t_Ms, m_decryptor, CryptoStreamMode.Read)
                ' VB array bounds are inclusive, so the buffer is one byte longer than the
                ' ciphertext and a single Read fills it with the decrypted bytes.
                Dim Pre As Byte() = New Byte(parts.Length) {}
                t_Cs.Read(Pre, 0, Pre.Length)
                ' Every zero byte in the buffer is counted, and that many bytes are dropped from
                ' the end; e.g. a 17-byte buffer with 5 zeros keeps its first 12 bytes.
                Dim zeroCount As Integer = 0
                For zero = 0 To (Pre.Length - 1)
                    If Pre(zero) = 0 Then
                        zeroCount = zeroCount + 1
                    End If
                Next
                Dim TrimmedBytes(Pre.Length - zeroCount - 1) As Byte
                For t As Integer = 0 To (TrimmedBytes.Length - 1)
                    TrimmedBytes(t) = Pre(t)
                Next
                outputPart = Encoding.ASCII.GetString(TrimmedBytes)
            End If
            If i = 0 Then
                sAllCodes = outputPart
            Else
                sAllCodes = sAllCodes & "|" & outputPart
            End If
        Next

        Return sAllCodes


    End Function

    ''' <summary>
    ''' Each code is split on "|"; a code with fewer than four parts is ignored, so that component
    ''' is not activated.
    ''' </summary>
    Private Sub InitGaltarixObjects(ByVal ImageCode As String, ByVal XDocCode As String, ByVal ProjectCode As String, ByVal RecognizerCode As String)

        'Activate XDoc license
        Dim oXDocLicensing As New Galtarix.Cascade.XDoc.CscXDocLicensingClass
        Dim arrText As String() = XDocCode.Split(New [Char]() {"|"c})
        If arrText.Length >= 4 Then
            Dim nInternal As Integer = 0
            ' Part 3 becomes the integer argument; if it is not numeric TryParse leaves it at 0.
            Integer.TryParse(arrText(3), nInternal)
            oXDocLicensing.ActivateLicense(arrText(0), arrText(1), arrText(2), nInternal)
        End If

        Dim oImageLicensing As New Galtarix.Cascade.Image.CscImageLicensingClass
        arrText = ImageCode.Split(New [Char]() {"|"c})
        If arrText.Length >= 4 Then
            Dim nInternal As Integer = 0
            Integer.TryParse(arrText(3), nInternal)
            oImageLicensing.ActivateLicense(arrText(0), arrText(1), arrText(2), nInternal)
        End If

        'Activate Project license
        Dim oProjectLicensing As New Galtarix.Cascade.Project.CscProjectLicensingClass
        arrText = ProjectCode.Split(New [Char]() {"|"c})
        If arrText.Length >= 4 Then
            Dim nInternal As Integer = 0
            Integer.TryParse(arrText(3), nInternal)
            oProjectLicensing.ActivateLicense(arrText(0), arrText(1), arrText(2), nInternal)
        End If

        'Activate Recognizer license
        Dim oOCRFRLicensing As New Galtarix.Memphis.FR.MpsOCRFRLicensingClass
        Dim oPageRecognizing As New Galtarix.Memphis.Forms.MpsPageRecognizingClass
        Dim oZoneRecognizing As New Galtarix.Memphis.Forms.MpsZoneRecognizingClass

        ' One recognizer code activates three objects: the FR OCR licensing and both page and zone
        ' recognizers.
        arrText = RecognizerCode.Split(New [Char]() {"|"c})
        If arrText.Length >= 4 Then
            Dim nInternal As Integer = 0
            Integer.TryParse(arrText(3), nInternal)
            oOCRFRLicensing.ActivateLicense(arrText(0), arrText(1), arrText(2), nInternal)
            oPageRecognizing.ActivateLicense(arrText(0), arrText(1), arrText(2), nInternal)
            oZoneRecognizing.ActivateLicense(arrText(0), arrText(1), arrText(2), nInternal)
        End If


    End Sub


    ''' <summary>
    ''' Loads the project only when the filename differs from the loaded one, reusing the existing
    ''' project object by clearing it; it always sets the script instance and raises
    ''' ApplicationInitializeScript once per load.
    ''' </summary>
    Private Sub InternalLoadProject(ByVal ProjectFilename As String, ByVal nInstance As Integer)

        Dim ex As Exception

        If m_CurrentProjectFile <> ProjectFilename Then

            RaiseEvent LoadingProject()
            ' A new project needs its initialize script event again and its own toolkit license
            ' validation.
            m_bApplicationInitialized = False
            m_ToolkitLicensing = Nothing

            '* Create/Clear project object
            If (m_oProject Is Nothing) Then
                'Initialize the project
                Try
                    m_oProject = New Galtarix.Cascade.Project.CscProjectClass
                    m_oProject.SetDongleSerialNumber(m_strKnwBaseLicString)
                    m_oProject.AllowScriptDebugging = False
                    ' Script engine and folder-level execution mode are set only when the project
                    ' object is first created, since Clear keeps the object for reuse.
                    m_oProject.InitScriptEngine(Nothing, 0)
                    m_oProject.ScriptExecutionMode = Galtarix.Cascade.Project.CscScriptExecutionMode.cscScriptExecutionModeNoFrameworkActionsAtFolderLevel
                Catch ex
                    m_oProject = Nothing
                    Throw New Exception("Initialization of Project failed. " & ex.Message)
                End Try
            Else
                Try
                    ' The old project's deinitialize script runs before Clear so its scripts can
                    ' release state; if either step fails the project object is discarded and must
                    ' be recreated.
                    m_oProject.RaiseEventApplicationDeinitializeScript()
                    m_oProject.Clear()
                Catch ex
                    Dim sProjectFilename As String
                    sProjectFilename = System.IO.Path.GetFileName(m_oProject.FileName)

                    m_oProject = Nothing

                    Throw New Exception(String.Format("Deinitialization of Project ""{0}"" failed. {1}", sProjectFilename, ex.Message))
                End Try
            End If

            'Now try to load project
            m_CurrentProjectFile = ProjectFilename

            Dim sStep As String = String.Empty

            ' HA_LoadProject applies the high-availability retry settings from
            ' SupportHighAvailability.
            Galtarix.Mailroom.Common.HAFileOperations.HA_LoadProject(m_oProject, m_CurrentProjectFile, sStep)

            Try
                ' Sets the UI language from the scheduler service language; a failure discards the
                ' project object.
                m_oProject.SetApplicationUILanguage(SchedulerHelperClass.GetServiceLanguage)
            Catch ex
                m_oProject = Nothing
                Throw New Exception("Initialization of Project failed. " & ex.Message)
            End Try
        End If

        ' Runs on every call, so each operation can switch the script execution instance without
        ' reloading.
        m_oProject.SetScriptExecutionInstance(nInstance)

        If m_bApplicationInitialized = False Then
            m_oProject.RaiseEventApplicationInitializeScript()
            m_bApplicationInitialized = True
        End If

    End Sub

    Private Sub InternalUnloadProject()

        ' Deinitialize script fires only if initialize fired; the empty filename forces a full
        ' reload by the next InternalLoadProject.
        If m_oProject Is Nothing Then Exit Sub
        If (m_bApplicationInitialized = True) Then
            m_oProject.RaiseEventApplicationDeinitializeScript()
            m_bApplicationInitialized = False
        End If
        m_oProject.Clear()
        m_CurrentProjectFile = ""

    End Sub

    Private Sub InternalLoadRecognizer()
        m_PageRecognizing = New MpsPageRecognizingClass
        ' Carries over the limit set before the recognizer existed; 0 is the field's default.
        m_PageRecognizing.MaxRecognitionProcesses = m_MaxRecognitionProcesses

    End Sub


    Private Sub InternalUnloadRecognizer()

        If Not m_PageRecognizing Is Nothing Then

            m_PageRecognizing = Nothing
        End If

    End Sub
    ''' <summary>
    ''' Loads the batch into m_oRootFolder, initializes it, then either auto-folders, extracts and
    ''' conditionally revalidates (bExtract) or only validates, and saves; m_oRootFolder is cleared
    ''' on every exit.
    ''' </summary>
    Private Sub InternalProcessFolder(ByVal FolderFilename As String, ByRef oModifiedInfo As Galtarix.Mailroom.Common.ModifiedInfo, ByVal bExtract As Boolean)

        Dim ex As Exception
        Dim sStep As String = Nothing
        Dim oModifiedInfo1 As New XRootFolderInfo

        Try
            sStep = "InternalProcessFolder[InternalLoadXFolder](sFilename:" & FolderFilename & ")"
            m_oRootFolder = Galtarix.Mailroom.Common.HAFileOperations.HA_LoadRootXFolder(FolderFilename)

            sStep = "InternalProcessFolder[CheckFireBatchInitialize](sFilename:" & FolderFilename & ")"
            CheckFireApplicationInitializeBatch(FolderFilename, m_oRootFolder)

            sStep = "InternalProcessFolder[PerformAutoFoldering](sFilename:" & FolderFilename & ")"
            ' Snapshot taken before foldering and extraction so oModifiedInfo reports their
            ' structural changes.
            oModifiedInfo1.Initialize(m_oRootFolder, True, True, True, True)
            If bExtract Then
                m_oProject.PerformAutoFoldering(m_oRootFolder)

                sStep = "InternalProcessFolder[InternalExtractFolder](sFilename:" & FolderFilename & ")"
                Galtarix.Mailroom.Common.modMain.ExtractFolder(m_oProject, m_oRootFolder)

                oModifiedInfo = oModifiedInfo1.ModifiedInfo
                ' In the extract path validation runs only when the project requests it and the
                ' batch structure changed.
                If (m_oProject.ValidateAfterBatchRestructuring And (oModifiedInfo.IsSomethingModified)) Then Galtarix.Mailroom.Common.modMain.ValidateBatch(m_oProject, m_oRootFolder)
            Else
                ' Without extraction the batch is always validated, and the change info is read
                ' after validation.
                Galtarix.Mailroom.Common.modMain.ValidateBatch(m_oProject, m_oRootFolder)
                oModifiedInfo = oModifiedInfo1.ModifiedInfo
            End If

            Galtarix.Mailroom.Common.modMain.SaveBatch(m_oRootFolder, True, True, sStep)

        Catch ex
            m_oRootFolder = Nothing
            Throw New Exception(sStep & ": " & ex.Message)

        Finally
            oModifiedInfo1.Clear()
            oModifiedInfo1 = Nothing
        End Try

        m_oRootFolder = Nothing
    End Sub


    ''' <summary>
    ''' Runs licensing checks, classification, OCR, extraction and validation on one document, with
    ''' the root folder unlocked and in single-document mode; the document is saved in Finally on
    ''' success and failure.
    ''' </summary>
    Private Sub InternalProcessDocument(ByVal oXDoc As Galtarix.Cascade.XDoc.CscXDocument, ByVal bClassify As Boolean, ByVal bExtract As Boolean, ByVal bValidate As Boolean, ByVal bEmptyActivationCodes As Boolean, ByRef oRootFolder As Galtarix.Cascade.XDoc.CscXFolder)

        Dim ex As Exception
        Dim j, ProfileID As Integer
        Dim sProgress As String = Nothing
        Dim bExecuteOCR As Boolean = False
        Dim CurrentFolderAccessPermission As UInteger
        Dim ElapsedTime As TimeSpan
        Dim myExtractionClass As CscClass


        ' Cleared per document so the OCR error flag from an earlier document does not change the
        ' message thrown below.
        m_bIsFRError = False
        m_sOCRError = ""

        Try
            If bEmptyActivationCodes Then

                If m_ToolkitLicensing Is Nothing Then

                    ' The unit-test provider, when set, replaces the default license provider.
                    If (m_UnitTestLicenseProvider Is Nothing) Then
                        m_ToolkitLicensing = New ToolkitLicensing
                    Else
                        m_ToolkitLicensing = New ToolkitLicensing(m_UnitTestLicenseProvider)
                    End If

                    If (m_ToolkitLicensing.Validate(m_oProject) = False) Then

                        Throw New Exception(m_ToolkitLicensing.ErrorMessage)
                    End If
                End If

                ' Each document must pass StartDocumentProcessing; EndDocumentProcessing is
                ' reached only when all steps succeed.
                If (m_ToolkitLicensing.StartDocumentProcessing(oXDoc) = False) Then
                    Throw New Exception(m_ToolkitLicensing.ErrorMessage)
                End If
            End If

            ' Saved before unlocking so Finally restores the caller's permissions.
            CurrentFolderAccessPermission = oRootFolder.GetFolderAccessPermissions

            oRootFolder.SetSingleDocumentMode(True)

            'Unlock the Folder Permissions.
            oRootFolder.SetFolderAccessPermission(Galtarix.Cascade.XDoc.CscXFolderAccessPermissions.cscXFolderAccessPermissionNone)

            ' Subtracting the span from itself resets it to zero for this document's timing.
            m_OCRTime = m_OCRTime.Subtract(m_OCRTime)
            oXDoc.TimeOCR = 0
            Dim StartProcessTime As Date = Now
            If bClassify Then
                sProgress = "BeforeClassifyXDoc"
                m_oProject.ClassifyXDoc(oXDoc)
            End If


            ' Extraction and validation both need an extraction class; a document left without one
            ' after classification skips both.
            If ((bExtract Or bValidate) And (Len(oXDoc.ExtractionClass) > 0)) Then

                sProgress = "BeforeGettingExtractionClass"
                myExtractionClass = m_oProject.ClassByName(oXDoc.ExtractionClass)


                If bExtract Then


                    sProgress = "BeforeMarkPagesForOCR"

                    'Mark all pages in the current document for the OCR
                    myExtractionClass.MarkPagesForOCR(oXDoc)
                    ' The class's page profile is used for OCR; PerformOCR maps -1 to the project
                    ' default.
                    ProfileID = myExtractionClass.PageRecogProfileId

                    sProgress = "BeforePerformingOCR"
                    ' Only pages with LongTag 1 are OCR candidates; when representations exist,
                    ' candidates that already have words are skipped, e.g. tags 1, 0, 1 where the
                    ' third page has words flags just the first page.
                    If oXDoc.Representations.Count = 0 Then
                        For j = 0 To oXDoc.CDoc.Pages.Count - 1
                            If oXDoc.CDoc.Pages.ItemByIndex(j).LongTag = 1 Then
                                oXDoc.CDoc.Pages.ItemByIndex(j).ExecuteOCR = True
                                bExecuteOCR = True
                            End If
                        Next
                    Else ' Representations exist, check word count
                        For j = 0 To oXDoc.Pages.Count - 1
                            If (oXDoc.Pages.ItemByIndex(j).Words.Count = 0) And (oXDoc.CDoc.Pages.ItemByIndex(j).LongTag = 1) Then
                                oXDoc.CDoc.Pages.ItemByIndex(j).ExecuteOCR = True
                                bExecuteOCR = True
                            End If
                        Next
                    End If
                    ' -1 asks PerformOCR to recognize all flagged pages in one call.
                    If bExecuteOCR Then PerformOCR(oXDoc, -1, ProfileID)
                    sProgress = "BeforeExtraction"
                    Dim stepdescription As String = Nothing
                    Try
                        stepdescription = "BeforeExtract"
                        myExtractionClass.Extract(oXDoc)
                        ' Extraction can change the document's class, so the class object is
                        ' fetched again by name for validation.
                        If myExtractionClass.Name <> oXDoc.ExtractionClass Then myExtractionClass = m_oProject.ClassByName(oXDoc.ExtractionClass)
                        ElapsedTime = Now.Subtract(StartProcessTime)
                        ' OCR time is excluded from extraction time: 5000 ms elapsed with 1200 ms
                        ' of OCR records 3800.
                        oXDoc.TimeExtraction = CInt(ElapsedTime.TotalMilliseconds - oXDoc.TimeOCR)
                    Catch ex
                        ElapsedTime = Now.Subtract(StartProcessTime)
                        oXDoc.TimeExtraction = CInt(ElapsedTime.TotalMilliseconds - oXDoc.TimeOCR)
                        ' The partial result is saved before rethrowing so the document on disk
                        ' reflects the work done.
                        Galtarix.Mailroom.Common.HAFileOperations.HA_SaveXDocument(oXDoc)
                        Throw New Exception(stepdescription & ": " & ex.Message)
                    End Try
                Else
                    oXDoc.TimeExtraction = 0
                End If

                If bValidate Then
                    Dim stepdescription As String = Nothing
                    Try
                        stepdescription = "BeforeValidateAll"
                        myExtractionClass.ValidateAll(oXDoc)
                        stepdescription = "BeforeSaveOriginals"
                        Dim i As Integer
                        Dim oField As Galtarix.Cascade.XDoc.CscXDocField
                        ' After validation the current text and valid/verified states of every
                        ' field are copied into their Original properties.
                        For i = 0 To oXDoc.Fields.Count - 1
                            oField = oXDoc.Fields.ItemByIndex(i)
                            oField.OriginalText = oField.Text
                            oField.OriginalValid = oField.Valid
                            oField.OriginalVerified = oField.Verified
                        Next
                    Catch ex
                        Galtarix.Mailroom.Common.HAFileOperations.HA_SaveXDocument(oXDoc)
                        Throw New Exception(stepdescription & ": " & ex.Message)
                    End Try
                Else
                    oXDoc.TimeExtraction = 0
                End If


            End If
            If bEmptyActivationCodes Then
                m_ToolkitLicensing.EndDocumentProcessing(oXDoc)
            End If

        Catch ex
            ' An OCR failure recorded by PerformOCR, including one from an on-demand OCR call,
            ' replaces the step message with the recognizer's own step and message.
            If m_bIsFRError Then
                Throw New Exception(m_sOCRError)
            Else
                Throw New Exception(sProgress & ": " & ex.Message)
            End If


        Finally
            ' Restored in the same order CheckFireApplicationInitializeBatch uses: permissions
            ' first, then single-document mode off.
            oRootFolder.SetFolderAccessPermissions(CurrentFolderAccessPermission)
            oRootFolder.SetSingleDocumentMode(False)
            If Not oXDoc Is Nothing Then Galtarix.Mailroom.Common.HAFileOperations.HA_SaveXDocument(oXDoc)
        End Try

    End Sub


    ''' <summary>
    ''' Recognizes one page (PageNr) or every page flagged ExecuteOCR (PageNr -1) with the given
    ''' profile, adding the elapsed milliseconds to the document's TimeOCR.
    ''' </summary>
    Private Sub PerformOCR(ByVal XDoc As Galtarix.Cascade.XDoc.CscXDocument, ByVal PageNr As Integer, ByVal ProfileID As Integer)
        Dim i As Integer
        Dim StartProcessTime As Date
        Dim PageProfile As Galtarix.Memphis.Forms.IMpsRecogProfile
        Dim sStep As String = Nothing
        Try
            sStep = "BeforeLoadingRecognizer"
            ' The recognizer is created on first use and kept until UnloadProject or Deinitialize.
            If m_PageRecognizing Is Nothing Then InternalLoadRecognizer()

            sStep = "BeforeGettingRecogProfiles"

            If ProfileID = -1 Then ProfileID = m_oProject.RecogProfiles.DefaultProfileIdPr

            PageProfile = m_oProject.RecogProfiles.ItemByID(ProfileID)

            sStep = "BeforeRecognizing"
            StartProcessTime = Now
            ' Stored before Recognize because the OnRotate handler, called during recognition,
            ' works on m_XDoc's pages.
            m_XDoc = XDoc
            m_PageRecognizing.Recognize(XDoc, PageProfile, PageNr)
            m_OCRTime = Now.Subtract(StartProcessTime)

            ' Accumulates, so on-demand OCR calls during extraction add to the total subtracted
            ' from extraction time.
            XDoc.TimeOCR = XDoc.TimeOCR + m_OCRTime.TotalMilliseconds


            sStep = "BeforeUnloadingImages"

            Dim nProcessedPages As Integer = 0
            ' For all-page runs only the flags are cleared and counted, e.g. three flagged pages
            ' report 3; a single page also has its image unloaded.
            If PageNr = -1 Then
                For i = 0 To XDoc.CDoc.Pages.Count - 1
                    If XDoc.CDoc.Pages.ItemByIndex(i).ExecuteOCR Then
                        XDoc.CDoc.Pages.ItemByIndex(i).ExecuteOCR = False
                        nProcessedPages = nProcessedPages + 1
                    End If
                Next
            Else
                XDoc.CDoc.Pages.ItemByIndex(PageNr).UnloadImage()
                XDoc.CDoc.Pages.ItemByIndex(PageNr).ExecuteOCR = False
                nProcessedPages = 1
            End If

            RaiseEvent ProcessedPages(nProcessedPages)

        Catch ex As Exception
            ' Recorded so InternalProcessDocument throws this message instead of its own progress
            ' step.
            m_bIsFRError = True
            m_sOCRError = sStep & ": " & ex.Message
            Throw New Exception(sStep & ", " & ex.Message)

        End Try

    End Sub

    ''' <summary>
    ''' Runs page separation on one document with the root folder unlocked, restores the folder
    ''' state, and saves the document only if separation succeeded.
    ''' </summary>
    Private Sub InternalSeparateDocument(ByVal oXDoc As Galtarix.Cascade.XDoc.CscXDocument, ByRef oRootFolder As Galtarix.Cascade.XDoc.CscXFolder)

        Dim ex As Exception
        Dim nCurrentFolderAccessPermission As UInteger = oRootFolder.GetFolderAccessPermissions()

        Try
            oRootFolder.SetSingleDocumentMode(True)


            'Unlock the Folder Permissions.
            oRootFolder.SetFolderAccessPermission(Galtarix.Cascade.XDoc.CscXFolderAccessPermissions.cscXFolderAccessPermissionNone)

            m_oProject.SeparatePages(oXDoc)

        Catch ex
            Throw New Exception("SeparatePages failed, " & ex.Message)

        Finally
            oRootFolder.SetFolderAccessPermissions(nCurrentFolderAccessPermission)
            oRootFolder.SetSingleDocumentMode(False)

        End Try

        Galtarix.Mailroom.Common.HAFileOperations.HA_SaveXDocument(oXDoc)

    End Sub

    Private Sub m_oProject_PerformOCROnDemand(ByVal pXDoc As Galtarix.Cascade.Project.CscXDocument, ByVal PageNr As Integer) Handles m_oProject.PerformOCROnDemand
        ' Project scripts can request OCR of a single page; it always uses the project's default
        ' page profile.
        PerformOCR(pXDoc, PageNr, m_oProject.RecogProfiles.DefaultProfileIdPr)
    End Sub

#Region "m_oProject_XDocPageRotated"
    Private Sub m_oProject_XDocPageRotated(ByVal RotationBy As Galtarix.Cascade.Project.CscAutoRotation, ByVal pXDoc As Galtarix.Cascade.Project.CscXDocument, ByVal PageNr As Integer, ByVal RotationType As Galtarix.Cascade.Project.CscXDocRotationTypeEnum, ByRef vbRotatedOnDisk As Boolean) Handles m_oProject.XDocPageRotated
        Dim pCDocPage As Galtarix.Cascade.XDoc.CscCDocPage
        Dim pOriginalImage As Galtarix.Cascade.Image.CscImage = Nothing
        Dim pDisplayImage As Galtarix.Cascade.Image.CscImage = Nothing
        ' With rotation on disk the rotated images are written to their files and the page's
        ' rotation property reset, so the rotation is not applied twice.
        If m_oProject.RotationOnDisk Then
            'When rotation on disk is ON then rotate the original image and delete the display
            'image(If it exists) also set the rotation of the page object to cscXprojXDocRotationNone.

            pCDocPage = pXDoc.CDoc.Pages.ItemByIndex(PageNr)
            pOriginalImage = pCDocPage.GetImage()
            ' The original image is saved over the page's source file through the HA retry
            ' wrapper.
            Galtarix.Mailroom.Common.HAFileOperations.HA_SaveImage(pOriginalImage, pCDocPage.SourceFileName)

            If pCDocPage.HasDisplayImage() = True Then
                pDisplayImage = pCDocPage.GetDisplayImage()
                pDisplayImage.Save(pDisplayImage.Filename, pDisplayImage.FileFormat)
            End If

            pCDocPage.Rotation = Galtarix.Cascade.XDoc.CscXDocRotationTypeEnum.cscXDocRotationNone
            ' Tells the project the rotation was made on disk.
            vbRotatedOnDisk = True

            If Not pOriginalImage Is Nothing Then
                If pOriginalImage.GetType.IsCOMObject Then System.Runtime.InteropServices.Marshal.ReleaseComObject(pOriginalImage)
                pOriginalImage = Nothing
            End If
            If Not pDisplayImage Is Nothing Then
                If pDisplayImage.GetType.IsCOMObject Then System.Runtime.InteropServices.Marshal.ReleaseComObject(pDisplayImage)
                pDisplayImage = Nothing
            End If
        Else
            vbRotatedOnDisk = False
        End If
    End Sub
#End Region

#Region "m_PageRecognizing_OnRotate"
    ''' <summary>
    ''' Called by the recognizer when it detects page Index of m_XDoc needs rotating; it rotates the
    ''' page, lets project scripts cancel via RotateXDocPage, and reports the outcome in bRotated.
    ''' </summary>
    Private Sub m_PageRecognizing_OnRotate(ByVal Index As Integer, ByVal Rotation As Galtarix.Memphis.Forms.MpsRotationType, ByRef bRotated As Boolean, ByRef bCancel As Boolean) Handles m_PageRecognizing.OnRotate

        ' No rotation detected: returns without touching bRotated or bCancel.
        If Rotation = Galtarix.Memphis.Forms.MpsRotationType.mpsRotationNone Then Exit Sub

        Dim bIsPropertyRotated As Boolean
        Dim bValue As Boolean

        Dim CurrRotation As Galtarix.Cascade.XDoc.CscXDocRotationTypeEnum
        Dim ToRotation As Galtarix.Cascade.XDoc.CscXDocRotationTypeEnum
        Dim ReverseRotation As Galtarix.Cascade.XDoc.CscXDocRotationTypeEnum

        'Get the current rotation of the page
        CurrRotation = m_XDoc.CDoc.Pages.ItemByIndex(Index).Rotation
        bIsPropertyRotated = False

        Select Case Rotation
            Case Galtarix.Memphis.Forms.MpsRotationType.mpsRotation90
                bIsPropertyRotated = True
                ToRotation = Galtarix.Cascade.XDoc.CscXDocRotationTypeEnum.cscXDocRotationBy90
                ' Each rotation is paired with its inverse so a cancel can undo it: 90 is undone
                ' by 270 and 180 by 180.
                ReverseRotation = Galtarix.Cascade.XDoc.CscXDocRotationTypeEnum.cscXDocRotationBy270
            Case Galtarix.Memphis.Forms.MpsRotationType.mpsRotation270
                bIsPropertyRotated = True
                ToRotation = Galtarix.Cascade.XDoc.CscXDocRotationTypeEnum.cscXDocRotationBy270
                ReverseRotation = Galtarix.Cascade.XDoc.CscXDocRotationTypeEnum.cscXDocRotationBy90
            Case Galtarix.Memphis.Forms.MpsRotationType.mpsRotation180
                bIsPropertyRotated = True
                ToRotation = Galtarix.Cascade.XDoc.CscXDocRotationTypeEnum.cscXDocRotationBy180
                ReverseRotation = Galtarix.Cascade.XDoc.CscXDocRotationTypeEnum.cscXDocRotationBy180
        End Select

        If bIsPropertyRotated = True Then
            m_XDoc.CDoc.Pages.ItemByIndex(Index).Rotate(ToRotation)
        End If

        'Fire the OnPageRotate Event 
        m_oProject.RaiseEventRotateXDocPage(Galtarix.Cascade.Project.CscAutoRotation.cscAutoRotationNone, m_XDoc, Index, Rotation, bCancel, bValue)
        If bCancel = True Then
            'reset the Page rotation back to the original state.
            If bIsPropertyRotated = True Then
                m_XDoc.CDoc.Pages.ItemByIndex(Index).Rotate(ReverseRotation)
                'Reset the rotation property of the page in the XDocument.
                m_XDoc.CDoc.Pages.ItemByIndex(Index).Rotation = CurrRotation
            End If
            bRotated = False
        Else
            'reset the IscmBaseXDocPage's rotation property to None , since rotation on scanned image has already been done.
            If bValue = True Then
                ' The image already holds the rotation, so the property is cleared to avoid a
                ' second rotation on display.
                m_XDoc.CDoc.Pages.ItemByIndex(Index).Rotation = Galtarix.Cascade.XDoc.CscXDocRotationTypeEnum.cscXDocRotationNone
            End If
            bRotated = True
        End If

    End Sub

#End Region

#Region "m_oPageRecognizing_OnGetRecogProfileByID"
    Private Sub m_oPageRecognizing_OnGetRecogProfileByID(ByVal ID As Integer, ByRef ppProfile As Galtarix.Memphis.Forms.IMpsRecogProfile) Handles m_PageRecognizing.OnGetRecogProfileByID
        ' Returns Nothing when there is no project, no profile collection, or no profile with this
        ' ID.
        ppProfile = Nothing
        If Not m_oProject Is Nothing Then
            If m_oProject.RecogProfiles Is Nothing Then Exit Sub
            If Not m_oProject.RecogProfiles.ItemExistsById(ID) Then Exit Sub
            ppProfile = m_oProject.RecogProfiles.ItemById(ID)
        End If

    End Sub
#End Region

#Region "m_oRootFolder_FolderAdded"
    ''' <summary>
    ''' Raised when scripts or foldering add a folder to m_oRootFolder; the new folder and its
    ''' subfolders get their field definitions initialized from the project.
    ''' </summary>
    Private Sub m_oRootFolder_FolderAdded(ByVal GlobalParentFolderIndex As Integer, ByVal GlobalFolderIndex As Integer) Handles m_oRootFolder.FolderAdded
        Dim pAddedFolder As Galtarix.Cascade.XDoc.CscXFolder
        pAddedFolder = m_oRootFolder.GetFolderByGlobalIndex(GlobalFolderIndex)
        m_oProject.InitializeFolderFieldsRecursive(pAddedFolder)
    End Sub
#End Region

End Class
