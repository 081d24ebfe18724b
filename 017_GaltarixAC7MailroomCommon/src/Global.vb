' Shared settings and path helpers for the mailroom components. Most of the module is string keys:
' registry paths, batch-class, document, folder and field storage names, xvalue names and format
' patterns. ServerPath, LocalPath and ExePath each read one value under the HKLM root key and
' cache it in a module field. DBPath, PublishPath, LogFilePath and AexPath build on those, so
' PublishPath resolves DBPath, which resolves ServerPath, and the cached values are never reset
' while the process runs. Option Strict Off lets registry values, which arrive as Object, be
' assigned straight to String fields.
Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices
Imports System.IO
Imports Microsoft.Win32
Imports Galtarix.Shared
Imports Galtarix.AC7.BatchDef
Imports Galtarix.Cascade.Project

Public Module [Global]

    Public Const KCSTATIONLICENSEID As Integer = 35

#Region "Modules Registry Root"
    '/////////////////////////////////////////////////////////////
    ' MODULES - Registry 
    '/////////////////////////////////////////////////////////////
    Public Const MODULE_MAILROOM_UNIQUEID_INST1 As String = "MELTEMEX.Mailroom"
    ''' <summary>
    ''' The second mailroom instance gets its own id so both instances can keep separate registry
    ''' settings under different keys.
    ''' </summary>
    Public Const MODULE_MAILROOM_UNIQUEID_INST2 As String = "MELTEMEX.MailroomInst2"
    Public Const MODULE_VALIDATION_UNIQUEID As String = "MELTEMEX.Validation"
    Public Const MODULE_VERIFICATION_UNIQUEID As String = "Galtarix.Verification"
    Public Const MODULE_DOCUMENTREVIEW_UNIQUEID As String = "Galtarix.DocumentReview"
    Public Const MODULE_KBMODULE_UNIQUEID As String = "MELTEMEX.KBModule"
    Public Const MODULE_CORRECTION_UNIQUEID As String = "Galtarix.Correction"
#End Region

#Region "TM project constants"
    ''' <summary>
    ''' Marker strings that separate field lists inside a single stored value; the text must stay
    ''' unchanged, or values already stored will no longer split.
    ''' </summary>
    Public Const FIELD_DELIMITER_1 As String = "__FIELDS1__"
    Public Const FIELD_DELIMITER_2 As String = "__FIELDS2__"

    ''' <summary>
    ''' The numeric values are fixed, so they must stay as they are if they are stored or passed
    ''' across components.
    ''' </summary>
    Public Enum Tasks
        tasknext = 0
        taskAbort = 1
        taskContinuous = 2
    End Enum

    ''' <summary>
    ''' Severity runs from the lowest value, error, to the highest, info.
    ''' </summary>
    Public Enum ErrorTypes
        etError = 0
        etWarning = 1
        etInfo = 2
    End Enum
    Private Structure GUID 
        Public Bytes() As Byte
    End Structure
#End Region

#Region "Registry Keys"
    '/////////////////////////////////////////////////////////////
    ' Registry Keys
    '/////////////////////////////////////////////////////////////
    Public Const HKLM_REG_ROOT_ASCENT As String = "SOFTWARE\Galtarix Image Products\Ascent Capture\3.0"
    ''' <summary>
    ''' Each module's settings key is a child of the versioned Transformation key;
    ''' REG_ROOT_TRANSFORMATION_WITHOUTVERSION is its parent, above any version folder.
    ''' </summary>
    Public Const HKLM_REG_KEY_LOCATOR As String = "SOFTWARE\Galtarix\Transformation\4.0\Locators" ' required for .NET locators
    Public Const HKLM_REG_ROOT_SERVER As String = "SOFTWARE\Galtarix\Transformation\4.0\Server" ' required for server registry
    Public Const REG_ROOT_TRANSFORMATION As String = "SOFTWARE\Galtarix\Transformation\4.0" ' TransformationModule root settings
    Public Const REG_ROOT_TRANSFORMATION_WITHOUTVERSION As String = "SOFTWARE\Galtarix\Transformation" ' TransformationModule root settings
    Public Const REG_ROOT_VALIDATION As String = "SOFTWARE\Galtarix\Transformation\4.0\Validation" ' Validation settings
    Public Const REG_ROOT_VERIFICATION As String = "SOFTWARE\Galtarix\Transformation\4.0\Verification" ' Verification settings
    Public Const REG_ROOT_CORRECTION As String = "SOFTWARE\Galtarix\Transformation\4.0\Correction" ' Correction settings
    Public Const REG_ROOT_DOCUMENTREVIEW As String = "SOFTWARE\Galtarix\Transformation\4.0\DocumentReview" ' DocumentReview settings


    ' Use these for user name and password
    '    REG_SERVER_ROOT$ in HKLM
    '   USERNAME        string "username"
    '   PASSWORD        string "password"
    Public Const REG_UsernameAC As String = "Username"     ' name from AC 3
    ''' <summary>
    ''' Key name under which the password is read from the server root.
    ''' </summary>
    Public Const REG_PasswordAC As String = "PasswordAC"   ' CO 6 does not support password

#End Region

#Region "Format Constants"

    ''' <summary>
    ''' These use VB Format-style patterns, where "nn" means minutes; "T" is the .NET standard
    ''' pattern for the local long time.
    ''' </summary>
    Public Const FORMAT_MIN_SEC As String = "nn:ss"
    Public Const FORMAT_HOUR_MIN_SEC As String = "hh:mm:ss"
    Public Const FORMAT_LOCAL_HOUR_MIN_SEC As String = "T"

    ''' <summary>
    ''' Zero-padding masks for numbers: Format(7, FORMAT_4) gives "0007", and a value with more
    ''' digits than the mask is printed in full.
    ''' </summary>
    Public Const FORMAT_8 As String = "00000000"
    Public Const FORMAT_4 As String = "0000"
    Public Const FORMAT_2 As String = "00"

    Public Const FORMAT_PERCENT As String = "Percent"
    ''' <summary>
    ''' Alias with the same text as FORMAT_PERCENT, so either name gives identical output.
    ''' </summary>
    Public Const FORMAT_PERCENT2 As String = FORMAT_PERCENT

    Public Const FORMAT_SEC As String = "s"
#End Region

#Region "File extensions"

    Public Const SOURCE_TYPE_PDF As String = "PDF"
    Public Const SOURCE_TYPE_PDF_EXTENSION As String = ".pdf"
    Public Const SOURCE_TYPE_TIFF As String = "TIFF"

    ' Batch classes known file extenions
    Public Const LOGFILEEXTENSION As String = ".txt" ' The output log file extension
    ''' <summary>
    ''' Prefixes for the log file names, which end in LOGFILEEXTENSION.
    ''' </summary>
    Public Const LOGFILEPREFIX As String = "ktm_log"
    Public Const KBMLOGFILEPREFIX As String = "kbmodule_log"
    Public Const LOGFILEFOLDER As String = "Logs"

#End Region

#Region "Document properies"
    Public Const TOURMALET_FIELDTYPE As String = "ExtractionFieldType"
#End Region

#Region "Variables"
    Public Const AEX_FILE As String = "Mailroom.aex"
#End Region

#Region "Flags"
    Private m_bAllowAddDocument As Boolean
    Private m_bAllowCopyDocument As Boolean
    Private m_bAllowAutoFoldering As Boolean
#End Region

#Region "CSS BC Constants"
    '  Transformation module constant
    Public Const CSS_BC_PROJECT As String = "TM.Project"
    ''' <summary>
    ''' The keys below name values kept in batch-class storage; the text is the lookup key, so
    ''' renaming one orphans values already saved.
    ''' </summary>
    Public Const CSS_BC_PROJECT_TMP As String = "TM.ProjectTemp"
    Public Const CSS_BC_PROJECTIMPORTED As String = "TM.ProjectImported"
    Public Const CSS_BC_PROJECTEXPORTED As String = "TM.ProjectExported"
    Public Const CSS_BC_PUBLISHFOLDER As String = "TM.PublishFolder"
    Public Const CSS_BC_SYNC_TIMESTAMP As String = "TM.SyncTimeStamp"
    Public Const CSS_BC_PROJECT_LASTTIMESAVED As String = "TM.ProjectLastSaved"
    Public Const CSS_BC_PROJECTCHECKSUM As String = "TM.ProjectCheckSum"
    Public Const CSS_BC_GUID As String = "TM.GUID"
    Public Const CSS_BC_COPYPROJECT As String = "TM.COPYPROJECT"

    Public Const CSS_BC_CREATEFIELDXVALUES As String = "TM.CreateFieldXValues"
    Public Const CSS_BC_EXPOSEUNIQUEID As String = "TM.ExposeUniqueID"

    Public Const CSS_BC_ALLOWBATCHEDITING As String = "TM.AllowBatchEditing"
    Public Const CSS_BC_ALLOWDELETE As String = "TM.AllowDelete"
    Public Const CSS_BC_DRALLOWDELETE As String = "TM.DRAllowDelete"
    Public Const CSS_BC_DRALLOWSCRIPTING As String = "TM.DRAllowScripting"
    Public Const CSS_BC_DRALLOWCOPYPASTE As String = "TM.AllowCopyPaste"
    Public Const CSS_BC_ALLOWANNOTATIONS As String = "TM.AllowAnnotations"
    Public Const CSS_BC_DRALLOWANNOTATIONS As String = "TM.DRAllowAnnotations"
    Public Const CSS_BC_VERALLOWANNOTATIONS As String = "TM.VERAllowAnnotations"
    Public Const CSS_BC_ALLOWADD As String = "TM.AllowAddDoc"
    Public Const CSS_BC_ALLOWCOPY As String = "TM.AllowCopyDoc"
    Public Const CSS_BC_ALLOWAUTOFOLDERING As String = "TM.AllowAutoFoldering"
    Public Const CSS_BC_ALLOWONLINELEARNING As String = "TM.AllowOnlineLearning"
    Public Const CSS_BC_ALLOWSCRIPTING As String = "TM.AllowScripting"
    Public Const CSS_BC_SUPPORTACIS As String = "TM.SupportACIS"

    Public Const CSS_BC_VERALLOWSCRIPTING As String = "TM.VERAllowScripting"

    ''' <summary>
    ''' Key for the delimiter setting; the value stored under it is read elsewhere.
    ''' </summary>
    Public Const CSS_BC_DELIMITERVER As String = "TM.DELVER"

    ''' <summary>
    ''' Key for the flag that EncodeCSS and DecodeCSS depend on, through GetUseUTF7Encoding.
    ''' </summary>
    Public Const CSS_BC_USEUTF7ENCODING As String = "TM.UseUTF7"

    Public Const CSS_BC_MAXFOLDERLEVEL As String = "TM.MaxFolderLevel"

    Public Const CSS_BC_ASSIGNEDFOLDERS As String = "TM.AssignedFolders"

    Public Const CSS_BC_BATCHFIELDS As String = "TM.BatchFields"
    Public Const CSS_BC_BATCHDISPLAYFIELDS As String = "TM.BatchDisplayFields"

    Public Const CSS_BC_CAPTUREVERSION As String = "TM.PublishCaptureVersion"

    ''' <summary>
    ''' Per-server switches: whether the first server runs extraction and whether the second repeats
    ''' auto-foldering.
    ''' </summary>
    Public Const CSS_BC_1ST_SERVER_DO_EXTRACTION As String = "TM.1stServer.DoExtraction"
    Public Const CSS_BC_2ND_SERVER_REPEAT_AUTO_FOLDERING As String = "TM.2ndServer.RepeatAutoFoldering"

    Public Const CSS_IMPORT_PDF As String = "TM.ImportPDF"
    Public Const FLAG_BATCH_SEPARATED As String = "BatchSeparated.Flag"
    Public Const FOLDER_FILENAME As String = "Folder.xfd"
#End Region

#Region "CSS Doc Class constants"
    '  Transformation module constant 
    Public Const CSS_DC_CLASSES As String = "TM.DocClass_Classes"
    Public Const CSS_DC_EXTRACTIONFIELDS As String = "TM.ExtractionFields"
    Public Const CSS_DC_TABLES As String = "TM.Tables"
    ''' <summary>
    ''' Key naming the index field that receives the classification result for a document class.
    ''' </summary>
    Public Const CSS_DC_CLASSIFICATIONRESULT_INDEXFIELD As String = "TM.ClassificationResultIndexField"
    Public Const CSS_DC_DISPLAYFIELDS As String = "TM.DocumentClassDisplayFields"

#End Region

#Region "CSS Folder Class constants"
    '  Transformation module constant 
    Public Const CSS_FC_DISPLAYFIELDS As String = "TM.FolderClassDisplayFields"
    Public Const CSS_FC_FOLDERLEVEL As String = "TM.FolderLevel"
    Public Const CSS_FC_FOLDERFIELDS As String = "TM.FolderFields"
#End Region

#Region "CSS Field Type constants"
    '  Transformation module constant 
    Public Const CSS_FT_TMCLASS As String = "TM.Class"
#End Region

#Region "Field CSS Constants"
    ' Transformation field constants
    Public Const CSS_FLD_XGUID As String = "TM.XGUID"
#End Region

#Region "Field IsValid CSS States"
    '// Field CSS
    Public Const CSS_FLD_VALID As String = "TM.Valid"
    Public Const CSS_FLD_VERIFIED As String = "TM.Verified"
#End Region

#Region "Document constants"
    ' Transformation document constants
    Public Const CSS_DOC_CLASSIFIED As String = "TM.Classified"
    Public Const CSS_DOC_EXTRACTED As String = "TM.Extracted"
    ''' <summary>
    ''' CSS_DOC_ISVALID and CSS_FLD_VALID share the text "TM.Valid", and the two verified keys share
    ''' "TM.Verified"; the document and field constants are kept apart only by the object they are
    ''' stored on.
    ''' </summary>
    Public Const CSS_DOC_ISVALID As String = "TM.Valid"
    Public Const CSS_DOC_VERIFIED As String = "TM.Verified"
    Public Const CSS_DOC_MUSTBESEPARATED As String = "TM.MustBeSeparated"
    Public Const CSS_DOC_XGUID As String = "TM.XGUID"
#End Region

#Region "Free form recognition constants"
    ' Free form recognition constants 
    Public Const XVALUE_DOCGUID As String = "__DOCGUID"
    Public Const XVALUE_FLDGUID As String = "__FLDGUID"
    ''' <summary>
    ''' Xvalue names whose presence tells the server step to skip classification or extraction for a
    ''' document.
    ''' </summary>
    Public Const XVALUE_SKIPCLASSIFICATION As String = "KTM.Server.SkipClassification"
    Public Const XVALUE_SKIPEXTRACTION As String = "KTM.Server.SkipExtraction"

#End Region

#Region "XValue constants"

    Public Const XVALUE_AC_FORMTYPE As String = "AC_FORMTYPE"

    ''' <summary>
    ''' Prefixes that are joined with a field, storage or table name to form one xvalue key per
    ''' item.
    ''' </summary>
    Public Const XVALUE_AC_FIELD_PREFIX As String = "AC_FIELD_"
    Public Const XVALUE_AC_CSS_PREFIX As String = "AC_CSS_"

    Public Const XVALUE_AC_CSS_PAGE As String = "PAGE" ' 1 based page index
    ''' <summary>
    ''' A String.Format pattern: page 3 gives "PAGE3_". The index is 1-based, so the first page is
    ''' "PAGE1_", not "PAGE0_".
    ''' </summary>
    Public Const XVALUE_AC_CSS_PAGE_SUFFIX As String = "PAGE{0}_" ' 1 based page index

    Public Const XVALUE_AC_TABLE_PREFIX As String = "AC_TABLE_"
    ''' <summary>
    ''' Inserted between a table key and a row number to address one table row.
    ''' </summary>
    Public Const XVALUE_AC_ROW_PREFIX As String = "_ROW_"

    Public Const XVALUE_AC_REJECTED_PREFIX As String = "AC_REJECTED_"

    Public Const XVALUE_AC_REJECTED_DOCUMENT As String = "AC_REJECTED_DOCUMENT"
    Public Const XVALUE_AC_REJECTED_DOCUMENT_NOTE As String = "AC_REJECTED_DOCUMENT_NOTE"
    Public Const XVALUE_AC_REJECTED_PAGE As String = "AC_REJECTED_PAGE"
    Public Const XVALUE_AC_REJECTED_PAGE_NOTE As String = "AC_REJECTED_PAGE_NOTE"

    Public Const XVALUE_AC_BATCHNAME As String = "AC_BATCH_NAME"
    Public Const XVALUE_AC_BATCHCLASSNAME As String = "AC_BATCH_CLASS_NAME"
    Public Const XVALUE_AC_BATCHPRIORITY As String = "AC_BATCH_PRIORITY"
    Public Const XVALUE_AC_BATCHIMAGEDIRECTORY As String = "AC_IMAGE_DIRECTORY"
    Public Const XVALUE_AC_EXTERNALBATCHID As String = "AC_EXTERNAL_BATCHID"
    Public Const XVALUE_AC_BATCHGUID As String = "AC_BATCH_GUID"
    Public Const XVALUE_AC_BATCHCREATIONDATETIME As String = "AC_BATCH_CREATIONDATETIME"
    Public Const XVALUE_AC_BATCHCREATIONSITENAME As String = "AC_BATCH_CREATIONSITENAME"
    Public Const XVALUE_AC_BATCHCREATIONUSERID As String = "AC_BATCH_CREATIONUSERID"
    Public Const XVALUE_AC_BATCHOPERATORUSERID As String = "AC_BATCH_OPERATORUSERID"
    Public Const XVALUE_AC_BATCHWINDOWSUSERNAME As String = "AC_BATCH_WINDOWSUSERNAME"
    Public Const XVALUE_AC_BATCHUSERNAME As String = "AC_BATCH_USERNAME"
    Public Const XVALUE_AC_BATCHUSERID As String = "AC_BATCH_USERID"

    Public Const XVALUE_AC_UNIQUEID As String = "AC_UNIQUEID"

#Region "Document routing xvalues"
    Public Const XVALUE_DOCROUTING As String = "KTM_DOCUMENTROUTING"
    ''' <summary>
    ''' Prefixes ending in an underscore, with a suffix appended to form the full routing key; the
    ''' THISBATCH form is one fixed key.
    ''' </summary>
    Public Const XVALUE_DOCROUTING_QUEUE As String = "KTM_DOCUMENTROUTING_QUEUE_"
    Public Const XVALUE_DOCROUTING_QUEUE_THISBATCH As String = "KTM_DOCUMENTROUTING_QUEUE_THISBATCH"
    Public Const XVALUE_DOCROUTING_BATCHNAME As String = "KTM_DOCUMENTROUTING_BATCHNAME_"
    Public Const XVALUE_DOCROUTING_NEWBATCHCLASS As String = "KTM_DOCUMENTROUTING_NEWBATCHCLASS_"
#End Region

#Region "RootFolder reinitialisation for correct Web-Correction user experience"
    ''' <summary>
    ''' Xvalue key named for the root folder not yet being initialized.
    ''' </summary>
    Public Const XVALUE_ROOTFOLDER_NOT_INITIALIZED As String = "KTM_ROOTFOLDER_NOT_INITIALIZED"
#End Region

    ' contains the ProjectCheckSum - is set when the Project is written or a batchclass is refreshed
    Public Const XVALUE_AC_CSS_PROJECTCHECKSUM_FOR_BATCHCLASS_REFRESH As String = "AC_CSS_PROJECTCHECKSUM"
#End Region

#Region "Web Constants"
    Public Const CSS_BATCH_WEBVALIDATION As String = "TM.WebValidation"
    ''' <summary>
    ''' The text is matched exactly against stored batch values, so it must stay as written.
    ''' </summary>
    Public Const CSS_BATCH_WEBVERIFICATION As String = "TM.WebVerfication"
    Public Const CSS_BATCH_WEBCORRECTION As String = "TM.WebCorrection"
    Public Const CSS_BATCH_WEBDOCUMENTREVIEW As String = "TM.WebDocumentReview"
#End Region

#Region "Batch constants"
    ' Batch opened by indcius
    Public Const CSS_BATCH_INDICIUS As String = "Dralaza.Global.BatchOpenedByINDICIUS"
    Public Const INDICIUS_RECOGNITION As String = "Dralaza.IForm"

    ' Batch constants
    Public Const CSS_BATCH_PROJECTCHECKSUM As String = "TM.ProjectCheckSum"

    ' Batch xvalues
    Public Const CSS_BATCH_ENCODING As String = "TM.Encoding"
#End Region

#Region "Indicius Documenttype"
    ' Batch CSS for Document Type
    Public Const CSS_DOC_INDICIUS_SYSTEM_DOCUMENT_TYPE As String = "Dralaza.Global.DocumentType"
#End Region

#Region "Local DB Folders"
    ''' <summary>
    ''' Folder names joined under ServerPath to form ServerPath\TransformationDB\Projects.
    ''' </summary>
    Public Const LocalDBFolder As String = "TransformationDB"
    Public Const PublishFolder As String = "Projects"
#End Region

    ''' <summary>
    ''' Caches for the path functions below. An empty or Nothing field means "not yet resolved";
    ''' VB's Len gives 0 for both. If the registry value is empty, each call reads it again.
    ''' </summary>
    Private m_AexPath As String
    Private m_DBPath As String
    Private m_ExePath As String
    Private m_ServerPath As String
    Private m_PublishPath As String
    Private m_LocalPath As String
    Private m_LogFilePath As String


#Region "API Import"
    'API required to set an environment variable
    Private Declare Function SetEnvironmentVariable Lib "kernel32.dll" Alias "SetEnvironmentVariableA" (ByVal lpName As String, ByVal lpValue As String) As Integer
    Private Declare Function CoCreateGuid Lib "OLE32.dll" (ByVal tGUID As GUID) As Integer 'create a new guid
    'this will convert the GUID structure to a string and return the lenght of the string including the terminating 00 char
    'this function should only be called from the CreateGUIDStr function, as any other usage without creating a string buffer first would result in a memory violation.
    Private Declare Function StringFromGUID2 Lib "OLE32.dll" (ByVal tGUID As GUID, ByVal lpszString As String, ByVal lMax As Integer) As Integer

#End Region


    ''' <summary>
    ''' Produces a new value on each call and caches nothing, unlike the path functions.
    ''' </summary>
    Public Function CreateGUIDStr() As String
        ' The braced upper-case text that StringFromGUID2 gives, 38 characters, from the framework (no ole32 here).
        CreateGUIDStr = System.Guid.NewGuid().ToString("B").ToUpper()
    End Function

    ''' <summary>
    ''' Reads "ServerPath" from the HKLM root key on the first call that finds the cache empty, then
    ''' serves the cached string. DBPath and PublishPath both depend on it.
    ''' </summary>
    Public Function ServerPath() As String
        Dim Registry As Microsoft.Win32.RegistryKey

        If Len(m_ServerPath) = 0 Then
            Registry = Microsoft.Win32.Registry.LocalMachine
            Registry = Registry.OpenSubKey(HKLM_REG_ROOT_ASCENT)
            m_ServerPath = Registry.GetValue("ServerPath")
        End If

        ServerPath = m_ServerPath
    End Function

    ''' <summary>
    ''' Same lazy pattern as ServerPath, reading "LocalPath"; LogFilePath is built from it.
    ''' </summary>
    Public Function LocalPath() As String
        Dim Registry As Microsoft.Win32.RegistryKey

        If Len(m_LocalPath) = 0 Then
            Registry = Microsoft.Win32.Registry.LocalMachine
            Registry = Registry.OpenSubKey(HKLM_REG_ROOT_ASCENT)
            m_LocalPath = Registry.GetValue("LocalPath")
        End If

        LocalPath = m_LocalPath
    End Function

    ''' <summary>
    ''' Same lazy pattern, reading "ExePath"; AexPath is built from it.
    ''' </summary>
    Public Function ExePath() As String
        Dim Registry As Microsoft.Win32.RegistryKey

        If Len(m_ExePath) = 0 Then
            Registry = Microsoft.Win32.Registry.LocalMachine
            Registry = Registry.OpenSubKey(HKLM_REG_ROOT_ASCENT)
            m_ExePath = Registry.GetValue("ExePath")
        End If

        ExePath = m_ExePath
    End Function

    ''' <summary>
    ''' Appends LocalDBFolder to ServerPath, so a server path of "C:\Srv" gives
    ''' "C:\Srv\TransformationDB". The folder is created only when the path is first built. Because
    ''' of the cache, a folder removed later is not recreated by later calls.
    ''' </summary>
    Public Function DBPath() As String
        If Len(m_DBPath) = 0 Then
            m_DBPath = ServerPath() & "\" & LocalDBFolder
            If Not Directory.Exists(m_DBPath) Then
                FileFunctions.RecursiveCreatePath(m_DBPath)
            End If
        End If

        DBPath = m_DBPath
    End Function

    ''' <summary>
    ''' Uses the literal "\Logs", which has the same text as LOGFILEFOLDER. It only builds the path
    ''' and does not create the folder.
    ''' </summary>
    Public Function LogFilePath() As String
        If Len(m_LogFilePath) = 0 Then
            m_LogFilePath = LocalPath() & "\Logs"
        End If

        LogFilePath = m_LogFilePath
    End Function

    ''' <summary>
    ''' Joins ExePath with AEX_FILE without checking that the file exists.
    ''' </summary>
    Public Function AexPath() As String
        If Len(m_AexPath) = 0 Then
            m_AexPath = ExePath() & "\" & AEX_FILE
        End If

        AexPath = m_AexPath
    End Function

    ''' <summary>
    ''' Resolves DBPath first, which may create the database folder, then appends PublishFolder and
    ''' creates that folder on first use. For example, "C:\Srv" gives
    ''' "C:\Srv\TransformationDB\Projects".
    ''' </summary>
    Public Function PublishPath() As String
        If Len(m_PublishPath) = 0 Then
            m_PublishPath = DBPath() & "\" & PublishFolder
            If Not Directory.Exists(m_PublishPath) Then
                FileFunctions.RecursiveCreatePath(m_PublishPath)
            End If
        End If

        PublishPath = m_PublishPath
    End Function

    'Function to load the project
    Public Function LoadProject(Optional ByVal sProjectFilename As String = "", Optional ByRef sError As String = "") As CscProject

        ' An empty file name makes the user pick an .fpr file. Cancelling returns Nothing and
        ' leaves sError untouched, while a load failure returns Nothing with sError set. Callers
        ' can tell the two apart by checking sError.
        Dim dlgResult As DialogResult
        Dim objOpen As New OpenFileDialog

        If Len(sProjectFilename) = 0 Then
            With objOpen
                .CheckFileExists = True
                .DefaultExt = "fpr"
                .Filter = Galtarix.Mailroom.Common.modMain.ProjectFileFilter
                .FilterIndex = 1
                .Multiselect = False
                .Title = My.Resources.modGlobal_lng.OpenProjectDlgTitle
                dlgResult = .ShowDialog()
                If dlgResult = DialogResult.OK Then
                    sProjectFilename = .FileName
                Else
                    Return Nothing
                End If
            End With
        End If

        Try
            Dim p As CscProject

            p = New CscProjectClass()

            ' The load option is set before Load so that it applies to this load.
            p.LoadOptions = CscLoadOptions.cscLoadFast
            p.Load(sProjectFilename)

            Return p
        Catch ex As Exception
            ' Only the exception message reaches the caller, and the exception itself is swallowed
            ' here.
            sError = ex.Message
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Returns the file's last write time as a Windows FILETIME count in UTC ticks since 1601.
    ''' FileInfo does not require the file to exist; for a missing file the framework reports a
    ''' fixed 1601 timestamp instead of failing.
    ''' </summary>
    Public Function GetTimeStampAsFileTime(ByVal Path As String) As Long
        Dim FileInfo As FileInfo = New FileInfo(Path)
        If Not (FileInfo Is Nothing) Then
            Return FileInfo.LastWriteTime.ToFileTime
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' GetUseUTF7Encoding is checked on every call, so a value must be decoded while the same
    ''' setting is in force as when it was encoded. Otherwise UTF-7 text is returned still encoded,
    ''' or plain text is run through the decoder.
    ''' </summary>
    Public Function EncodeCSS(ByVal sInput As String) As String
        If GetUseUTF7Encoding() Then
            EncodeCSS = DoUTF7Encoding(sInput)
        Else
            EncodeCSS = sInput
        End If
    End Function

    ''' <summary>
    ''' Mirror of EncodeCSS: when the setting is off, the input passes through unchanged.
    ''' </summary>
    Public Function DecodeCSS(ByVal sInput As String) As String
        If GetUseUTF7Encoding() Then
            DecodeCSS = DoUTF7Decoding(sInput)
        Else
            DecodeCSS = sInput
        End If
    End Function


End Module
