using System.ServiceModel;

namespace Galtarix.Server.Scheduler.Interface
{
    /// <summary>
    /// The scheduler service: clients open a session per batch, send its tasks and collect them
    /// again when they are done.
    /// </summary>
    [ServiceContract]
    public interface IScheduler
    {
        [OperationContract]
        void Initialize(InitSchedulerObject InitSchedulerObject, int ClientId);

        [OperationContract]
        void Deinitialize(int ClientId);

        [OperationContract]
        void SetBatchInfo(BatchStructureInfo oBatchStructureInfo, int SessionID);

        [OperationContract]
        void ProcessTask(SchedulerTask oSchedulerTask, int SessionID);

        /// <summary>
        /// Blocks until a task of the session is done and returns it; null when none is left.
        /// </summary>
        [OperationContract]
        SchedulerTask WaitForTaskCompletion(int SessionID);

        [OperationContract]
        int CreateSession(string ProjectName, int ProcessId, int ClientId);

        [OperationContract]
        void CancelSession(int SessionID);

        [OperationContract]
        void CloseSession(int SessionID);
    }

    /// <summary>
    /// One extraction process, started by the scheduler, that runs the tasks on the extraction server.
    /// </summary>
    [ServiceContract]
    public interface IExtractionProcess
    {
        [OperationContract]
        void InitializeProcess(ExtractionProcessInfo oProcessSettings);

        [OperationContract]
        void SetNumberOfOCRProcesses(int NumOfOCRs);

        [OperationContract]
        SchedulerTask ProcessTask(SchedulerTask oSchedulerTask, bool bEmptyActivationCodes);

        [OperationContract]
        void UnloadProject();

        [OperationContract]
        void QuitProcess();
    }
}
