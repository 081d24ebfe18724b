using System.Runtime.Serialization;

namespace Galtarix.Server.Scheduler.Interface
{
    public enum eTask
    {
        SchedulerTaskOpenBatch,
        SchedulerTaskFolder,
        SchedulerTaskSeparation,
        SchedulerTaskDocument,
        SchedulerTaskCloseBatch
    }

    public enum eBatchCloseMode
    {
        SchedulerBatchCloseCompleted,
        SchedulerBatchCloseMaxTime,
        SchedulerBatchCloseRequested,
        SchedulerBatchCloseMaxIdle,
        SchedulerBatchCloseException
    }

    public enum eReturnCode
    {
        SchedulerReturnOK,
        SchedulerReturnError
    }

    /// <summary>
    /// One job of a session: what to do with which batch (XFolder) and document of which project,
    /// and, once done, its result.
    /// </summary>
    [DataContract]
    public class SchedulerTask
    {
        [DataMember] public int ServerInstance { get; set; }
        [DataMember] public eTask TaskState { get; set; }
        [DataMember] public string ProjectPath { get; set; }
        [DataMember] public string XFolderPath { get; set; }
        [DataMember] public bool Extraction { get; set; }
        [DataMember] public bool Classify { get; set; }
        [DataMember] public bool Validate { get; set; }
        [DataMember] public int GlobalDocumentID { get; set; }
        [DataMember] public int PageCount { get; set; }
        [DataMember] public eBatchCloseMode BatchModeState { get; set; }

        [DataMember] public ProcessedInfo ProcessedInfo { get; set; }
        [DataMember] public eReturnCode ErrorCode { get; set; }
        [DataMember] public string ErrorMessage { get; set; }
        [DataMember] public bool BatchStructureModified { get; set; }
        [DataMember] public bool FolderFieldsModified { get; set; }
        [DataMember] public bool DocumentStructureModified { get; set; }
        [DataMember] public bool DocumentFieldsModified { get; set; }
        [DataMember] public bool DocumentsClassChanged { get; set; }
    }

    [DataContract]
    public class ProcessedInfo
    {
        [DataMember] public int TotalPageCount { get; set; }
        [DataMember] public int ProcessedPageCount { get; set; }
    }

    /// <summary>
    /// What a client hands the scheduler once: the activation codes and settings that its
    /// extraction processes are initialized with.
    /// </summary>
    [DataContract]
    public class InitSchedulerObject
    {
        [DataMember] public string ImageCode { get; set; }
        [DataMember] public string XDocCode { get; set; }
        [DataMember] public string ProjectCode { get; set; }
        [DataMember] public string RecognizerCode { get; set; }
        [DataMember] public string KnowledgeBaseLicString { get; set; }
        [DataMember] public int NumberOfRecognitionProcesses { get; set; }
        [DataMember] public bool SupportHighAvailability { get; set; }
        [DataMember] public int HAMaxRetrySeconds { get; set; }
        [DataMember] public int HAMilliSecondsBetweenTries { get; set; }

        public bool CodesEmpty
        {
            get
            {
                return string.IsNullOrEmpty(ImageCode) && string.IsNullOrEmpty(XDocCode)
                    && string.IsNullOrEmpty(ProjectCode) && string.IsNullOrEmpty(RecognizerCode);
            }
        }
    }

    /// <summary>
    /// The settings an extraction process is initialized with; ProcessID is the scheduler's
    /// process, which the extraction process watches.
    /// </summary>
    [DataContract]
    public class ExtractionProcessInfo
    {
        [DataMember] public int ProcessID { get; set; }
        [DataMember] public string ImageCode { get; set; }
        [DataMember] public string XDocCode { get; set; }
        [DataMember] public string ProjectCode { get; set; }
        [DataMember] public string RecognizerCode { get; set; }
        [DataMember] public string KnowledgeBaseLicString { get; set; }
        [DataMember] public int NumberOfRecognitionProcesses { get; set; }
        [DataMember] public bool SupportHighAvailability { get; set; }
        [DataMember] public int HAMaxRetrySeconds { get; set; }
        [DataMember] public int HAMilliSecondsBetweenTries { get; set; }
    }

    /// <summary>
    /// The structure of the batch a session works on, as the client reports it.
    /// </summary>
    [DataContract]
    public class BatchStructureInfo
    {
    }
}
