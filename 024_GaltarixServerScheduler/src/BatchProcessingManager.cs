/*
 * Starts the configured executable as a child process on each Start and kills every one still
 * running on StopAllBatchProcessingProxies. Both lock the shared process list, so a start cannot
 * interleave with a stop, and a stop empties the list.
 */
using System.Collections.Generic;
using System.Diagnostics;
using Galtarix.Server.Scheduler.Interface;

namespace Galtarix.Server.Scheduler
{
    /// <summary>
    /// Starts the batch-processing program (MailroomProcess.exe) with the scheduler and stops it
    /// with the scheduler.
    /// </summary>
    public class BatchProcessingManager
    {
        private List<Process> m_Processes = new List<Process>();

        public string BatchProcessingProcessPath { get; set; }

        public void Start()
        {
            SchedulerLogger.GetInstance().LogScheduler(LogLevel.Info, "Start batch processing: " + BatchProcessingProcessPath);
            lock (m_Processes)
            {
                m_Processes.Add(Process.Start(new ProcessStartInfo(BatchProcessingProcessPath) { UseShellExecute = false }));
            }
        }

        public void StopAllBatchProcessingProxies()
        {
            lock (m_Processes)
            {
                foreach (Process process in m_Processes)
                {
                    // Processes that already exited are not killed, only dropped by the Clear
                    // below.
                    if (!process.HasExited)
                    {
                        process.Kill();
                    }
                }
                m_Processes.Clear();
            }
        }
    }
}
