/*
 * Hosts an extraction engine (clsExtractionServer) behind the IExtractionProcess service contract,
 * so a parent scheduler process can drive it one task at a time. The caller is expected to call
 * InitializeProcess first, which activates licences, sets recognition and availability options,
 * and starts watching the parent process. ProcessTask then runs batch-open, foldering, separation,
 * document and batch-close steps, and returns the same task object carrying modification flags,
 * page counts or an error. Page counts arrive through the server's ProcessedPages event and are
 * held in m_ProcessedInfo until the next document task takes them. QuitProcess shuts the engine
 * down and releases Program's wait, while the parent's exit forces a kill.
 */
using System;
using System.ServiceModel;
using Galtarix.Server.Scheduler.Interface;
using Galtarix.Server.Extraction;
using System.Diagnostics;
using Galtarix.Mailroom.Common;
using Galtarix.Cascade.Project;
using System.Threading;

namespace Galtarix.Server.ExtractionProcess
{
    /// <summary>
    /// WCF uses one shared instance for every call and runs service calls one at a time, which is
    /// what lets the fields below carry state from one call to the next; exception details are also
    /// sent back to the client in faults.
    /// </summary>
    [ServiceBehavior(IncludeExceptionDetailInFaults = true
                    , ConcurrencyMode = ConcurrencyMode.Single
                    , InstanceContextMode = InstanceContextMode.Single)]
    internal class ExtractionProcessImpl: IExtractionProcess
    {
        private ExtractionProcessInfo m_ProcessInfo;
        private clsExtractionServer m_Server;
        private SchedulerLogger m_Logger;
        /// <summary>
        /// Id of this process. It stays 0 until InitializeProcess sets it, so the constructor's
        /// trace entry is logged with 0.
        /// </summary>
        private Int32 m_ProcessId;
        private String m_ParentProcessID;
        /// <summary>
        /// Handle to the parent process, whose Exited event triggers forced termination.
        /// InitializeProcess must set it before QuitProcess runs, because QuitProcess unsubscribes
        /// from it.
        /// </summary>
        private Process m_Process;

        /// <summary>
        /// Pages reported by OnProcessedPages since the last document task; null when none were
        /// reported.
        /// </summary>
        private ProcessedInfo m_ProcessedInfo;

        public ExtractionProcessImpl()
        {
            m_Logger = SchedulerLogger.GetInstance();
            m_Server = new clsExtractionServer();
            // Subscribing in the constructor means page events raised by any later server call are
            // counted.
            m_Server.ProcessedPages += OnProcessedPages;

            m_Logger.LogExtractionProcess(LogLevel.LogLevelTrace, m_ProcessId, "ExtractionProcess started");
        }

        /// <summary>
        /// Runs when the watched parent process exits. It takes the forced path, which kills this
        /// process instead of waiting on Program's quit event.
        /// </summary>
        private void SchedulerImpl_Exited(object sender, EventArgs e)
        {
            QuitProcess(true);
        }

        //IExtractionProcess -------------------------------------------------------------------
        public void InitializeProcess(ExtractionProcessInfo oProcessSettings)
        {
            try
            {
                m_ProcessId = System.Diagnostics.Process.GetCurrentProcess().Id;
                m_ParentProcessID = oProcessSettings.ProcessID.ToString();

                m_Logger.LogExtractionProcess(LogLevel.LogLevelTrace, m_ProcessId, "Start InitializeProcess");

                m_ProcessInfo = oProcessSettings;
                m_Server.ActivateLicense(oProcessSettings.ImageCode, oProcessSettings.XDocCode, oProcessSettings.ProjectCode, oProcessSettings.RecognizerCode);
                m_Server.AssignLicenseStringToProject(oProcessSettings.KnowledgeBaseLicString);
                m_Server.SetMaximumRecognitionProcesses(oProcessSettings.NumberOfRecognitionProcesses);
                m_Server.SupportHighAvailability(oProcessSettings.SupportHighAvailability, oProcessSettings.HAMaxRetrySeconds, oProcessSettings.HAMilliSecondsBetweenTries);

                //watch for Server parent process exiting
                m_Process = System.Diagnostics.Process.GetProcessById(oProcessSettings.ProcessID);
                // Process.Exited is only raised when EnableRaisingEvents is true.
                m_Process.EnableRaisingEvents = true;
                m_Process.Exited += SchedulerImpl_Exited;
                Console.WriteLine("InitializeProcess, Id: {0}", oProcessSettings.ProcessID.ToString());

                m_Logger.LogExtractionProcess(LogLevel.LogLevelTrace, m_ProcessId, "End InitializeProcess");
            }
            catch (Exception ex)
            {
                m_Logger.LogExtractionProcess(LogLevel.LogLevelError, m_ProcessId, ex.Message);
                // Failures are logged and rethrown as a FaultException, so the client receives
                // only the message text.
                throw new FaultException(ex.Message);
            }
        }

        public void SetNumberOfOCRProcesses(Int32 NumOfOCRs)
        { 
            try
            {
                m_Logger.LogExtractionProcess(LogLevel.LogLevelDebug, m_ProcessId, "Set number of OCR: " + NumOfOCRs.ToString());
                m_Server.SetMaximumRecognitionProcesses(NumOfOCRs);
            }
            catch (Exception ex)
            {
                m_Logger.LogExtractionProcess(LogLevel.LogLevelError, m_ProcessId, ex.Message);
                throw new FaultException(ex.Message);
            }
        }

        /// <summary>
        /// Copies the five modification flags reported by the server into the task, so the
        /// scheduler learns what changed in the batch.
        /// </summary>
        private void InternalInitializeSchedulerTaskFromModifiedInfo(SchedulerTask oSchedulerTask, ModifiedInfo oModifiedInfo)
        {
            oSchedulerTask.BatchStructureModified = oModifiedInfo.BatchStructureModified;
            oSchedulerTask.FolderFieldsModified = oModifiedInfo.FolderFieldsModified;
            oSchedulerTask.DocumentStructureModified = oModifiedInfo.DocumentsStructureModified;
            oSchedulerTask.DocumentFieldsModified = oModifiedInfo.DocumentFieldsModified;
            oSchedulerTask.DocumentsClassChanged = oModifiedInfo.DocumentClassChanged;
        }

        /// <summary>
        /// Runs one scheduler step chosen by TaskState and returns the same task object. Exceptions
        /// do not propagate: they are logged and stored in ErrorCode and ErrorMessage, unlike the
        /// other operations, which fault. A TaskState that matches no case does nothing and returns
        /// the task unchanged.
        /// </summary>
        public SchedulerTask ProcessTask(SchedulerTask oSchedulerTask, Boolean bEmptyActivationCodes)
        {
            // Server instance number from the scheduler, passed through unchanged to every server
            // call.
            Int32 nInstance = oSchedulerTask.ServerInstance;
            // The server fills this through ref in the open, folder and close cases only; the
            // separation and document steps leave the task's flags untouched.
            ModifiedInfo oModifiedInfo = null;
            try
            {
                m_Logger.LogExtractionProcess(LogLevel.LogLevelTrace, m_ProcessId, "Process Task, Type: " + oSchedulerTask.TaskState.ToString());
                switch (oSchedulerTask.TaskState)
                {
                    case eTask.SchedulerTaskOpenBatch:
                        Console.WriteLine("ProcessTask: OpenBatchProcess");
                        m_Server.FireBatchOpen(oSchedulerTask.ProjectPath, oSchedulerTask.XFolderPath, ref oModifiedInfo, nInstance);
                        InternalInitializeSchedulerTaskFromModifiedInfo(oSchedulerTask, oModifiedInfo);
                        break;

                    case eTask.SchedulerTaskFolder:
                        Console.WriteLine("ProcessTask: DoFoldering");
                        m_Server.ProcessFolder(oSchedulerTask.ProjectPath, oSchedulerTask.XFolderPath, ref oModifiedInfo, nInstance, oSchedulerTask.Extraction);
                        InternalInitializeSchedulerTaskFromModifiedInfo(oSchedulerTask, oModifiedInfo);
                        break;

                    case eTask.SchedulerTaskSeparation:
                        Console.WriteLine("ProcessTask: SeparateDocument");
                        m_Server.SeparateDocument(oSchedulerTask.ProjectPath, oSchedulerTask.XFolderPath, oSchedulerTask.GlobalDocumentID, nInstance);
                        break;

                    case eTask.SchedulerTaskDocument:
                        Console.WriteLine("ProcessTask: ProcessDocument");
                        m_Server.ProcessFolderDocument(oSchedulerTask.ProjectPath, oSchedulerTask.XFolderPath, oSchedulerTask.GlobalDocumentID,
                                                oSchedulerTask.Classify, oSchedulerTask.Extraction, oSchedulerTask.Validate, bEmptyActivationCodes, nInstance);
                        
                        // Counted pages are attached to this task only if at least one event
                        // arrived. Example: events of 3 and 2 pages give 5; with PageCount 4,
                        // TotalPageCount = max(4, 5) = 5 and ProcessedPageCount stays 5.
                        if (m_ProcessedInfo != null)
                        {
                            m_ProcessedInfo.TotalPageCount = Math.Max(oSchedulerTask.PageCount, m_ProcessedInfo.ProcessedPageCount);
                            // Raises a zero count to 1 after the total has been computed from the
                            // raw count. For example, one event with 0 pages and a PageCount of 6
                            // gives a total of 6 and a processed count of 1.
                            m_ProcessedInfo.ProcessedPageCount = Math.Max(1, m_ProcessedInfo.ProcessedPageCount);
                            oSchedulerTask.ProcessedInfo = m_ProcessedInfo;
                            // Clearing the field makes the next document task start counting from
                            // zero; the ProcessedInfo object now belongs to the task.
                            m_ProcessedInfo = null;
                        }
                        
                        break;

                    case eTask.SchedulerTaskCloseBatch:
                        Console.WriteLine("ProcessTask: CloseBatchProcess");
                        // This default is used when BatchModeState matches none of the cases
                        // below.
                        CscBatchCloseMode batchCloseMode = CscBatchCloseMode.cscBatchCompleteNormally;
                        switch (oSchedulerTask.BatchModeState)
                        {
                            case eBatchCloseMode.SchedulerBatchCloseMaxTime:
                                batchCloseMode = CscBatchCloseMode.cscBatchMaxBatchTimeReached;
                                break;
                            case eBatchCloseMode.SchedulerBatchCloseRequested:
                                batchCloseMode = CscBatchCloseMode.cscBatchCloseRequested;
                                break;
                            case eBatchCloseMode.SchedulerBatchCloseMaxIdle:
                                batchCloseMode = CscBatchCloseMode.cscBatchIdleTimeOut;
                                break;
                            case eBatchCloseMode.SchedulerBatchCloseCompleted:
                                batchCloseMode = CscBatchCloseMode.cscBatchCompleteNormally;
                                break;
                            case eBatchCloseMode.SchedulerBatchCloseException:
                                batchCloseMode = CscBatchCloseMode.cscBatchCompleteByException;
                                break;
                        }

                        m_Server.FireBatchClose(oSchedulerTask.ProjectPath, oSchedulerTask.XFolderPath, batchCloseMode, ref oModifiedInfo, nInstance);
                        InternalInitializeSchedulerTaskFromModifiedInfo(oSchedulerTask, oModifiedInfo);
                        break;

                }
            }
            catch (Exception ex) 
            {
                Console.WriteLine("Error in ProcessTask: " + ex.Message);
                m_Logger.LogExtractionProcess(LogLevel.LogLevelError, m_ProcessId, ex.Message);
                // ErrorCode is set only on failure; a successful task keeps whatever ErrorCode it
                // arrived with.
                oSchedulerTask.ErrorCode = eReturnCode.SchedulerReturnError;
                oSchedulerTask.ErrorMessage= ex.Message;
            }
            m_Logger.LogExtractionProcess(LogLevel.LogLevelTrace, m_ProcessId, "Process Task - done");

            Console.WriteLine("ProcessTask: done");
            return oSchedulerTask;
        }

        public void UnloadProject()
        {
            try
            {
                 // Failures are not logged here; they are turned into a FaultException that
                 // carries only the message.
                 m_Server.UnloadProject();
            }
            catch (Exception ex)
            {
                throw new FaultException(ex.Message);
            }
        }

        /// <summary>
        /// Graceful shutdown requested by the client over the service contract.
        /// </summary>
        public void QuitProcess()
        {
            QuitProcess(false);
        }
        //END -IExtractionProcess -------------------------------------------------------------------

        private void QuitProcess(Boolean bForceTermination)
        {
            // Both paths first detach the page and parent-exit handlers, so neither handler runs
            // again during teardown.
            Int32 dwProcessId = Process.GetCurrentProcess().Id;

            //Unregister event
            m_Server.ProcessedPages -= OnProcessedPages;
            m_Process.Exited -= SchedulerImpl_Exited;

            if (bForceTermination)
            {
                // Deinitialize runs on its own thread so the kill is never held up by it. The join
                // waits at most 5 seconds, and the process is killed whether or not
                // deinitialization finished.
                Thread t = new Thread(ServerDeinitialize);
                t.Name = "ServerDeinitialize";
                t.Start(this);
                t.Join(new TimeSpan(0, 0, 5));

                m_Logger.LogExtractionProcess(LogLevel.LogLevelTrace, dwProcessId, "Terminating... ");
                System.Diagnostics.Process p = Process.GetProcessById(dwProcessId);
                p.Kill();
            }
            else
            {
                // Deinitialize runs inline here. Setting QuitEvent afterwards lets Program.Main
                // leave its wait and close the service host.
                m_Server.Deinitialize();
                m_Logger.LogExtractionProcess(LogLevel.LogLevelTrace, dwProcessId, "Terminating... ");
                Program.QuitEvent.Set();
            }
        }

        private static void ServerDeinitialize(object parameter)
        {
            // The method is static to fit ParameterizedThreadStart, so the instance arrives as the
            // thread argument.
            ExtractionProcessImpl impl = parameter as ExtractionProcessImpl;
            impl.m_Server.Deinitialize();
        }

        /// <summary>
        /// Adds each reported page count to m_ProcessedInfo, creating the object on the first
        /// report after a document task last cleared it.
        /// </summary>
        private void OnProcessedPages(int ProcessedPageCount)
        {
            if (m_ProcessedInfo == null)
            {
                m_ProcessedInfo = new ProcessedInfo();
            }
            m_ProcessedInfo.ProcessedPageCount += ProcessedPageCount;
        }
    }
}
