/*
 * Enumerates four named states for an extraction process.
 */
namespace Galtarix.Server.Scheduler
{
    public enum eExtractionProcessState
    {
        WaitingForTask,
        ProcessingTask,
           
        ProcessInitialization,
        InternalManagement
    }
}
