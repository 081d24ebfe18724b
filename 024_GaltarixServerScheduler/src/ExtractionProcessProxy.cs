using System;
using System.Diagnostics;
using System.Net;
using System.Net.Sockets;
using System.ServiceModel;
using System.Threading;
using Galtarix.Server.Scheduler.Interface;

namespace Galtarix.Server.Scheduler
{
    /// <summary>
    /// One ExtractionProcess.exe, started with the URI of its endpoint. Before its first task the
    /// process is initialized with the clients' activation codes; then it runs the tasks handed
    /// to it, one at a time, until it is stopped.
    /// </summary>
    public class ExtractionProcessProxy
    {
        private int m_Id;
        private string m_Uri;
        private IActivationCodesProvider m_ActivationCodesProvider;
        private Process m_Process;
        private string m_StartError;
        private ChannelFactory<IExtractionProcess> m_Factory;
        private IExtractionProcess m_Channel;
        private eExtractionProcessState m_State = eExtractionProcessState.ProcessInitialization;
        private bool m_bStopped = false;
        private SchedulerLogger m_Logger = SchedulerLogger.GetInstance();

        // counted since the last ResetTimerAndValues
        private int m_DocumentsServer1, m_DocumentsServer2, m_Pages, m_Tasks;
        private TimeSpan m_BusyTime;
        private DateTime m_TaskStart, m_IntervalStart = DateTime.Now;

        public ExtractionProcessProxy(int Id, ResourceManager ResourceManager, string Uri, IActivationCodesProvider ActivationCodesProvider, string ExtractionProcessPath)
        {
            m_Id = Id;
            m_Uri = Uri;
            m_ActivationCodesProvider = ActivationCodesProvider;
            NetTcpBinding binding = new NetTcpBinding();
            // a document may take long: the same 24 hours the process allows
            binding.SendTimeout = new TimeSpan(24, 0, 0);
            m_Factory = new ChannelFactory<IExtractionProcess>(binding, Uri);
            try
            {
                m_Process = Process.Start(new ProcessStartInfo(ExtractionProcessPath, Uri) { UseShellExecute = false });
            }
            catch (Exception ex)
            {
                m_StartError = ex.Message;
                m_Logger.LogResourceManager(LogLevel.Error, String.Format("ExtractionProcess {0} could not be started: {1}", ExtractionProcessPath, ex.Message));
            }
        }

        public int Id
        {
            get { return m_Id; }
        }

        public bool IsStopped
        {
            get { return m_bStopped; }
        }

        /// <summary>
        /// A fault that the process answers leaves it in use; a process that cannot be reached is
        /// stopped. Either way the task comes back with the error.
        /// </summary>
        public SchedulerTask ProcessTask(SchedulerTask oSchedulerTask, bool bEmptyActivationCodes, bool bBatchMode)
        {
            eExtractionProcessState eStateAfter;
            lock (this)
            {
                eStateAfter = m_State;
                m_State = eExtractionProcessState.ProcessingTask;
                m_TaskStart = DateTime.Now;
            }
            try
            {
                if (eStateAfter == eExtractionProcessState.ProcessInitialization)
                {
                    Initialize();
                }
                eStateAfter = eExtractionProcessState.WaitingForTask;
                oSchedulerTask = m_Channel.ProcessTask(oSchedulerTask, bEmptyActivationCodes);
            }
            catch (Exception ex)
            {
                m_Logger.LogResourceManager(LogLevel.Error, String.Format("ExtractionProcess {0}: {1}", m_Id, ex.Message));
                oSchedulerTask.ErrorCode = eReturnCode.SchedulerReturnError;
                oSchedulerTask.ErrorMessage = ex.Message;
                if (!(ex is FaultException))
                {
                    Stop(true);
                }
            }
            lock (this)
            {
                m_State = eStateAfter;
                m_BusyTime += DateTime.Now - m_TaskStart;
                ++m_Tasks;
                if (oSchedulerTask.TaskState == eTask.SchedulerTaskDocument && oSchedulerTask.ErrorCode == eReturnCode.SchedulerReturnOK)
                {
                    if (bBatchMode) ++m_DocumentsServer1; else ++m_DocumentsServer2;
                }
                if (oSchedulerTask.ProcessedInfo != null)
                {
                    m_Pages += oSchedulerTask.ProcessedInfo.ProcessedPageCount;
                }
            }
            return oSchedulerTask;
        }

        /// <summary>
        /// Stopping asks the process to quit and waits five seconds for it; Force, or a process
        /// that was never reached, ends it at once.
        /// </summary>
        public void Stop(bool Force)
        {
            m_bStopped = true;
            try
            {
                if (!Force && m_Channel != null)
                {
                    m_Channel.QuitProcess();
                }
            }
            catch (Exception ex)
            {
                m_Logger.LogResourceManager(LogLevel.Debug, String.Format("QuitProcess {0}: {1}", m_Id, ex.Message));
            }
            try
            {
                if (m_Process != null && !m_Process.WaitForExit(Force || m_Channel == null ? 0 : 5000))
                {
                    m_Process.Kill();
                }
            }
            catch (Exception ex)
            {
                m_Logger.LogResourceManager(LogLevel.Debug, String.Format("Stop {0}: {1}", m_Id, ex.Message));
            }
            if (m_Channel != null)
            {
                ((IClientChannel)m_Channel).Abort();
            }
        }

        /// <summary>
        /// Hands out what was counted since the last call, and starts counting anew. Utilization
        /// is the share of that time spent on tasks; Samples is the number of tasks.
        /// </summary>
        public void ResetTimerAndValues(out int DocumentsServer1, out int DocumentsServer2, out int Pages,
            out double Utilization, out int Samples, out bool Active)
        {
            lock (this)
            {
                DateTime now = DateTime.Now;
                Active = m_State == eExtractionProcessState.ProcessingTask;
                if (Active)
                {
                    m_BusyTime += now - m_TaskStart;
                    m_TaskStart = now;
                }
                double seconds = (now - m_IntervalStart).TotalSeconds;
                Utilization = seconds > 0 ? Math.Min(1.0, m_BusyTime.TotalSeconds / seconds) : 0;
                DocumentsServer1 = m_DocumentsServer1;
                DocumentsServer2 = m_DocumentsServer2;
                Pages = m_Pages;
                Samples = m_Tasks;
                m_DocumentsServer1 = m_DocumentsServer2 = m_Pages = m_Tasks = 0;
                m_BusyTime = TimeSpan.Zero;
                m_IntervalStart = now;
            }
        }

        /// <summary>
        /// A free TCP port of this machine for the endpoint of a new process.
        /// </summary>
        internal static int GetFreeTcpPort()
        {
            TcpListener oListener = new TcpListener(IPAddress.Any, 0);
            oListener.Start();
            int port = ((IPEndPoint)oListener.LocalEndpoint).Port;
            oListener.Stop();
            return port;
        }

        /// <summary>
        /// The process opens its endpoint a moment after it starts, so the first call is tried
        /// again for up to a minute while the process runs.
        /// </summary>
        private void Initialize()
        {
            if (m_Process == null)
            {
                throw new Exception("ExtractionProcess could not be started: " + m_StartError);
            }
            for (DateTime until = DateTime.Now.AddMinutes(1); ; Thread.Sleep(500))
            {
                try
                {
                    if (m_Channel == null)
                    {
                        m_Channel = m_Factory.CreateChannel();
                    }
                    m_Channel.InitializeProcess(GetProcessInfo());
                    return;
                }
                catch (Exception ex)
                {
                    if (ex is FaultException)
                    {
                        throw;
                    }
                    if (m_Channel != null)
                    {
                        ((IClientChannel)m_Channel).Abort();
                        m_Channel = null;
                    }
                    if (m_Process.HasExited || DateTime.Now > until)
                    {
                        throw;
                    }
                }
            }
        }

        private ExtractionProcessInfo GetProcessInfo()
        {
            InitSchedulerObject oCodes = m_ActivationCodesProvider.ActivationCodes ?? new InitSchedulerObject();
            return new ExtractionProcessInfo
            {
                ProcessID = Process.GetCurrentProcess().Id,
                ImageCode = oCodes.ImageCode,
                XDocCode = oCodes.XDocCode,
                ProjectCode = oCodes.ProjectCode,
                RecognizerCode = oCodes.RecognizerCode,
                KnowledgeBaseLicString = oCodes.KnowledgeBaseLicString,
                NumberOfRecognitionProcesses = oCodes.NumberOfRecognitionProcesses,
                SupportHighAvailability = oCodes.SupportHighAvailability,
                HAMaxRetrySeconds = oCodes.HAMaxRetrySeconds,
                HAMilliSecondsBetweenTries = oCodes.HAMilliSecondsBetweenTries
            };
        }
    }
}
