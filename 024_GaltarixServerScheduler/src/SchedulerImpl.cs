/*
 * Serves the IScheduler contract as a single service object that takes concurrent calls. The
 * constructor resolves the ExtractionProcess.exe and MailroomProcess.exe paths, prepares
 * performance counters and can start the BatchProcessingManager. The first ProcessTask or
 * CreateSession calls the private Initialize, which starts the PartitionManager with this object
 * as its IActivationCodesProvider. Clients register an InitSchedulerObject per client id,
 * CreateSession maps each new session to its client, and ProcessTask follows that mapping to
 * choose dummy and batch mode. Most public methods log failures and rethrow them as
 * FaultException.
 */
using System;
using System.ServiceModel;
using System.Diagnostics;
using System.Reflection;
using System.Threading;
using System.IO;

using Galtarix.Server.Scheduler.Interface;
using System.Collections.Generic;

namespace Galtarix.Server.Scheduler
{
    /// <summary>
    /// One instance handles every call concurrently, which is why the dictionaries and
    /// initialization are guarded by mutexes. Exception details are sent to clients inside faults.
    /// </summary>
    [ServiceBehavior(InstanceContextMode = InstanceContextMode.Single,
                     ConcurrencyMode = ConcurrencyMode.Multiple,
                     IncludeExceptionDetailInFaults = true)]
    public class SchedulerImpl : IScheduler, IDisposable, IActivationCodesProvider
    {


        private SchedulerLogger m_Logger;
        /// <summary>
        /// Static and set by every constructor, so it holds the start time of the most recently
        /// built scheduler.
        /// </summary>
        private static DateTime m_ServerStartTime;

        public static DateTime ServerStartTime
        {
            get { return SchedulerImpl.m_ServerStartTime; }
        }

        #region attributes 

        private string m_ExtractionProcessPath;
        private string m_MailroomProcessPath;
        private BatchProcessingManager m_BatchProcessingManager;

        private PartitionManager m_PartitionManager;

        /// <summary>
        /// Read without a lock by ProcessTask and CreateSession, then checked again under
        /// m_InitializationMutex in Initialize(). PartitionManager.Start therefore runs once even
        /// when calls race.
        /// </summary>
        private bool m_SchedulerInitialized;
        private Mutex m_InitializationMutex;

        /// <summary>
        /// Becomes true only when the registry value parses to 1; any other integer leaves it
        /// false.
        /// </summary>
        bool m_bAutoStartBatchProcessingProcesses = false;

        #endregion attributes


        // every client has exactly one activation codes object. The key is the client id
        private Dictionary<int, InitSchedulerObject> m_ClientActivationCodes = new Dictionary<int, InitSchedulerObject>();

        // the mapping between sessions and the corresponding client
        private Dictionary<int, int> m_SessionClientMapping = new Dictionary<int, int>();

        // synchronizations for the initialization objects because of multiple access because of the multiple-instance server
        private System.Threading.Mutex m_ActivationObjectMutex = new System.Threading.Mutex();


        #region public methods

        public SchedulerImpl()
        {
            // Assigned before any step below that can throw, so Instance is set even if
            // construction fails later.
            m_Instance = this;

            m_Logger = SchedulerLogger.GetInstance();
            m_Logger.LogScheduler(LogLevel.Debug, "Scheduler Ctor");

            // A failure here is logged and construction continues; later counter use is wrapped in
            // its own try blocks.
            try // create peformance counter, maybe special rights are required
            {
                m_Logger.LogScheduler(LogLevel.Debug, "Scheduler InitPerfromanceCounter Start");
                SchedulerHelperClass.InitPerformanceCounter();
                m_Logger.LogScheduler(LogLevel.Debug, "Scheduler InitPerfromanceCounter End");
            }
            catch (Exception ex)
            {
                m_Logger.LogScheduler(LogLevel.Error, "Creating Performance Counter failes: " + ex.Message);
            }

            m_ServerStartTime = DateTime.Now;

            // GetEntryAssembly is null when no managed entry assembly exists, as under some test
            // hosts.
            if (Assembly.GetEntryAssembly() != null)
            {
                m_Logger.LogScheduler(LogLevel.Always, String.Format("Start Scheduler (Software Version: {0})", Assembly.GetEntryAssembly().GetName().Version));
            }
            else
            {
                m_Logger.LogScheduler(LogLevel.Always, String.Format("Start Scheduler (Unit Test)"));
            }

            // A null value means the key is absent, which leaves auto start off. Text that does
            // not parse aborts construction.
            string sTemp = SchedulerHelperClass.RegistryKeyAutoStartBatchProcessing;
            if (sTemp != null)
            {
                int iTemp;
                if (!Int32.TryParse (sTemp, out iTemp))
                {
                    m_Logger.LogScheduler(LogLevel.Error, "Registry key for AutoStartBatchProcessing can not be parsed!");
                    throw new Exception("Registry key for AutoStartBatchProcessing can not be parsed!");
                }
                if (iTemp == 1)
                {
                    m_bAutoStartBatchProcessingProcesses = true;
                }
                m_Logger.LogScheduler(LogLevel.Info, "AutoStartBatchProcessing = " + m_bAutoStartBatchProcessingProcesses.ToString());
            }

            m_BatchProcessingManager = new BatchProcessingManager();
            m_PartitionManager = new PartitionManager(m_BatchProcessingManager, m_bAutoStartBatchProcessingProcesses);
            m_SchedulerInitialized = false;

            m_InitializationMutex = new Mutex();


            Process oCurrentProcess = Process.GetCurrentProcess();
            oCurrentProcess.EnableRaisingEvents = true;

            // A registry path must name an existing file or construction throws. Without it, the
            // assembly directory is searched, and a directory whose path contains "Test" is
            // redirected, so .../SchedulerTest/bin/Debug becomes .../SchedulerTest/bin.
            string sRegistryPath = SchedulerHelperClass.RegistryKeyExtractionProcessFilePath;
            if (sRegistryPath != null)
            {
                m_Logger.LogScheduler(LogLevel.Info, "Found ExtractionProcess.exe in registry. Path = " + sRegistryPath);
                if (File.Exists(sRegistryPath))
                {
                    m_ExtractionProcessPath = sRegistryPath;
                }
                else
                {
                    m_Logger.LogScheduler(LogLevel.Error, "wrong ExtractionProcess Path in Registry");
                    throw new Exception("Could not find the Extraction Process Path in Registry");
                }
            }
            else // Suche ExtractionProcess.exe im Verzeichnis des Entrypoint
            {
                string sAssemblyDir = SchedulerHelperClass.GetAssemblyPath();
                if (sAssemblyDir != null)
                {
                    string sPath = @"ExtractionProcess.exe";
                    if (sAssemblyDir.Contains("Test"))
                    {
                        sAssemblyDir = Path.Combine(sAssemblyDir, @"../../bin");
                        sAssemblyDir = Path.GetFullPath(sAssemblyDir);
                    }
                    if (File.Exists(Path.Combine(sAssemblyDir, sPath)))
                    {
                        m_ExtractionProcessPath = Path.Combine(sAssemblyDir, sPath);
                        m_Logger.LogScheduler(LogLevel.Info, "Found ExtractionProcessExe with Assembly");
                    }
                    else
                    {
                        m_Logger.LogScheduler(LogLevel.Error, "Extraction Process not found");
                        throw new Exception("Could not find the Extraction Process Path in Registry");
                    }
                }
            }

            // A registry path must exist or construction throws. The fallback looks in a fixed
            // relative folder under the assembly directory, and not finding the file there is not
            // an error by itself.
            string sMailroomRegistryPath = SchedulerHelperClass.RegistryKeyMailroomProcessFilePath;
            if (sMailroomRegistryPath != null)
            {
                if (File.Exists(sMailroomRegistryPath))
                {
                    m_MailroomProcessPath = sMailroomRegistryPath;
                }
                else
                {
                    m_Logger.LogScheduler(LogLevel.Error, "wrong MailroomProcess Path in Registry");
                    throw new Exception("Could not find the Mailroom Process Path in Registry");
                }
                m_Logger.LogScheduler(LogLevel.Info, "MailroomProcessExePath = " + m_MailroomProcessPath);
            }
            else // Suche MailroomProcess.exe im Verzeichnis des Entrypoint
            {
                string sAssemblyDir = SchedulerHelperClass.GetAssemblyPath();
                if (sAssemblyDir.Contains("Test"))
                {
                    sAssemblyDir = Path.Combine(sAssemblyDir, @"../../bin");
                    sAssemblyDir = Path.GetFullPath(sAssemblyDir);
                }
                sAssemblyDir = Path.Combine(sAssemblyDir, @"../../Integration/Ascent7/Tourmalet/MailroomProcess/bin");
                sAssemblyDir = Path.GetFullPath(sAssemblyDir);

                if (sAssemblyDir != null)
                {
                    string sPath = @"MailroomProcess.exe";
                    if (File.Exists(Path.Combine(sAssemblyDir, sPath)))
                    {
                        m_MailroomProcessPath = Path.Combine(sAssemblyDir, sPath);
                        m_Logger.LogScheduler(LogLevel.Info, "Found MailroomProcessExe with Assembly");
                    }
                }
            }


            // start batch processing processes
            if (m_bAutoStartBatchProcessingProcesses)
            {
                // Auto start needs the mailroom path, so construction throws if neither lookup
                // found it.
                if (m_MailroomProcessPath == null)
                {
                    String par = "Cannot start BatchProcessingManager because path for BatchProcessingProcess is not initialized!";
                    m_Logger.LogScheduler(LogLevel.Error, par);
                    throw new Exception(par);
                }

                m_BatchProcessingManager.BatchProcessingProcessPath = m_MailroomProcessPath;
                m_BatchProcessingManager.Start();
            }
        }

        /// <summary>
        /// Double-checked initialization: m_SchedulerInitialized is set only after Start succeeds,
        /// so a failed start is retried on the next call. The finally block releases the mutex on
        /// every path.
        /// </summary>
        private void Initialize()
        {
            try
            {
                m_InitializationMutex.WaitOne();

                if (!m_SchedulerInitialized)
                {
                    m_PartitionManager.Start(this, m_ExtractionProcessPath);

                    m_SchedulerInitialized = true;
                }
            }
            catch (Exception ex)
            {
                m_Logger.LogScheduler(LogLevel.Error, ex.Message);
                throw new FaultException(ex.Message);
            }
            finally
            {
                m_InitializationMutex.ReleaseMutex();
            }
        }

        /// <summary>
        /// Stops batch processing proxies before partitions. Any failure is logged and rethrown as
        /// FaultException.
        /// </summary>
        public void Close()
        {
            try
            {
                m_Logger.LogScheduler(LogLevel.Debug, "Close - Begin Stop all");
                Console.WriteLine("Finalize...");

                m_BatchProcessingManager.StopAllBatchProcessingProxies();
                m_PartitionManager.StopAll();

                m_Logger.LogScheduler(LogLevel.Debug, "Close - End Stop all");
            }
            catch (Exception ex)
            {
                m_Logger.LogScheduler(LogLevel.Error, ex.Message);
                throw new FaultException(ex.Message);
            }
        }

        private static SchedulerImpl m_Instance = null;

        public static SchedulerImpl Instance
        {
            get
            {
                return m_Instance;
            }
        }

        /// <summary>
        /// Registers the client's activation object. A second call with the same ClientId keeps the
        /// first object without an error.
        /// </summary>
        public void Initialize(InitSchedulerObject InitSchedulerObject, int ClientId)
        {
            try
            {
                AddActivationObject (ClientId, InitSchedulerObject);
            }
            catch (Exception ex)
            {
                m_Logger.LogScheduler(LogLevel.Error, "Initialize: " + ex.Message);
                throw new FaultException(ex.Message);
            }
        }

        public void Deinitialize(int ClientId)
        {
            try
            {
                RemoveActivationObject(ClientId);
            }
            catch (Exception ex)
            {
                m_Logger.LogScheduler(LogLevel.Error, "Deinitialize: " + ex.Message);
                throw new FaultException(ex.Message);
            }            
        }
        
        /// <summary>
        /// A null batch info is ignored. Failures are rethrown as faults without being logged.
        /// </summary>
        public void SetBatchInfo(BatchStructureInfo oBatchStructureInfo, int SessionID)
        {
            try
            {
                if (oBatchStructureInfo != null)
                {
                    m_PartitionManager.SetBatchInfo(oBatchStructureInfo, SessionID);
                }
            }
            catch (Exception ex)
            {
                throw new FaultException(ex.Message);
            }
        }


        /// <summary>
        /// Initializes lazily on the first call. A session whose client object has CodesEmpty gets
        /// both flags true; an unmapped session, a removed client or non-empty codes give both
        /// false.
        /// </summary>
        public void ProcessTask(SchedulerTask oSchedulerTask, int SessionID)
        {
            try
            {
                if (!m_SchedulerInitialized)
                {
                    Initialize();
                }

                bool initDummy = false;
                bool initBatchMode = false;

                InitSchedulerObject activationObject = GetActivationCodes(SessionID);

                // Is EP created from Single document processing (dummy mode)?
                if (activationObject != null)
                {
                    if (activationObject.CodesEmpty)
                    {
                        initDummy = true;
                        initBatchMode = true;
                    }
                }

                m_PartitionManager.ProcessTask(oSchedulerTask, SessionID, initDummy, initBatchMode);

            }
            catch (Exception ex)
            {
                m_Logger.LogScheduler(LogLevel.Error, "Process Task: " + ex.Message);
                throw new FaultException(ex.Message);
            }
        }

        /// <summary>
        /// Returns whatever PartitionManager.WaitForTaskCompletion yields for the session; failures
        /// become faults.
        /// </summary>
        public SchedulerTask WaitForTaskCompletion(int SessionID)
        {
            SchedulerTask oSchedulerTask = null;
            try
            {
                oSchedulerTask = m_PartitionManager.WaitForTaskCompletion(SessionID);
            }
            catch (Exception ex)
            {
                m_Logger.LogScheduler(LogLevel.Error, "Process Task: " + ex.Message);
                throw new FaultException(ex.Message);
            }
            return oSchedulerTask;
        }

        /// <summary>
        /// Session and batch counters are incremented before the session exists, so they count even
        /// if PartitionManager.CreateSession then throws. The new id is mapped to ClientId so that
        /// ProcessTask can find the client's codes.
        /// </summary>
        public int CreateSession(string ProjectName, int ProcessId, int ClientId)
        {
            try
            {
                m_Logger.LogScheduler(LogLevel.Debug, "Begin CreateSession");

                if (! m_SchedulerInitialized) // asynchronios Initialize during the call of CreateSession
                {
                    Initialize();
                }

                try // increment performance counters
                {

                    SchedulerHelperClass.NumberOfSessions.Increment();
                    SchedulerHelperClass.NumberOfBatchesProcessed.Increment();
                    SchedulerHelperClass.FloatAvgNumberOfBatches.Increment();

                }
                catch
                {
                    // Fehlerbehandlung if perfCounter not working
                }

                int newSessionId = m_PartitionManager.CreateSession(ProjectName, ProcessId);
                m_Logger.LogScheduler(LogLevel.Debug, "End CreateSession: ID = " + newSessionId.ToString());

                Map(newSessionId, ClientId);

                return newSessionId;
            }
            catch (Exception ex)
            {
                m_Logger.LogScheduler(LogLevel.Error, "Create Session: " + ex.Message);
                throw new FaultException(ex.Message);
            }
        }

        public void CancelSession(int SessionID)
        {
            try
            {
                m_PartitionManager.CancelSession(SessionID);
            }
            catch (Exception ex)
            {
                m_Logger.LogScheduler(LogLevel.Error, "Cancel Session: " + ex.Message);
                throw new FaultException(ex.Message);
            }
        }

        /// <summary>
        /// The session counter is decremented before closing. Unmap runs only after
        /// PartitionManager.CloseSession succeeds, so a failed close leaves the mapping in place.
        /// </summary>
        public void CloseSession(int SessionID)
        {
            try // decrement performance counters
            {
                SchedulerHelperClass.NumberOfSessions.Decrement();
            }
            catch
            {
                // Fehlerbehandlung if perfCounter not working
            }

            try
            {
                m_PartitionManager.CloseSession(SessionID);
                Unmap(SessionID);
            }
            catch (Exception ex)
            {
                m_Logger.LogScheduler(LogLevel.Error, "Close Session: " + ex.Message);
                throw new FaultException(ex.Message);
            }
        }

        /// <summary>
        /// Read only by Initialize when it first starts the PartitionManager, so a change after
        /// that has no effect here.
        /// </summary>
        public void SetExtractionProcessPath(string EPPath)
        {
            m_ExtractionProcessPath = EPPath;
        }

        /// <summary>
        /// m_MailroomProcessPath is read only by the constructor, so this assignment does not reach
        /// BatchProcessingManager.
        /// </summary>
        public void SetBatchProcessingProcessPath(string BPPPath)
        {
            m_MailroomProcessPath = BPPPath;
        }

        /// <summary>
        /// Only logs; stopping processes is done by Close.
        /// </summary>
        public void Dispose()
        {
            if (Assembly.GetEntryAssembly() != null)
            {
                m_Logger.LogScheduler(LogLevel.Always, String.Format("Dispose Scheduler (Software Version: {0})", Assembly.GetEntryAssembly().GetName().Version));
            }
            else
            {
                m_Logger.LogScheduler(LogLevel.Always, String.Format("Dispose Scheduler (Unit Test)"));
            }
        }

        #endregion public methods


        #region IActivationCodesProvider

        /// <summary>
        /// In dictionary enumeration order, null entries are skipped and the first entry with
        /// non-empty codes is returned at once. Otherwise the last entry with empty codes is
        /// returned, and null if the dictionary is empty. For example, {A empty, B data} yields B,
        /// and {A empty, C empty} yields C.
        /// </summary>
        public InitSchedulerObject ActivationCodes
        {
            get
            {
                // Search and return the first with empty Activation codes. If no one is found, the first
                // initialization object is returned. If nothing is in the List, null is returned.
                // This method is called during ProcessTask. At this point in time, the client is already initialized.
                InitSchedulerObject firstWithData = null;
                InitSchedulerObject first = null;
                m_ActivationObjectMutex.WaitOne();
                foreach (KeyValuePair<int, InitSchedulerObject> entry in m_ClientActivationCodes)
                {
                    if (entry.Value != null)
                    {
                        if (entry.Value.CodesEmpty)
                        {
                            first = entry.Value;
                        }
                        else
                        {
                            firstWithData = entry.Value;
                            break;
                        }
                    }
                }

                m_ActivationObjectMutex.ReleaseMutex();     
                if (firstWithData != null)
                {
                    return firstWithData;
                }
                return first;
            }
        }

        /// <summary>
        /// A duplicate ClientId keeps the existing object.
        /// </summary>
        private void AddActivationObject(int ClientId, InitSchedulerObject ActivationObject)
        {
            m_ActivationObjectMutex.WaitOne();
            if (!m_ClientActivationCodes.ContainsKey(ClientId))
            {
                m_ClientActivationCodes.Add(ClientId, ActivationObject);
            }
            m_ActivationObjectMutex.ReleaseMutex();
        }

        private void RemoveActivationObject(int ClientId)
        {
            m_ActivationObjectMutex.WaitOne();
            if (m_ClientActivationCodes.ContainsKey(ClientId))
            {
                m_ClientActivationCodes.Remove(ClientId);
            }
            m_ActivationObjectMutex.ReleaseMutex();
        }

        /// <summary>
        /// A duplicate SessionId keeps its first client.
        /// </summary>
        private void Map(int SessionId, int ClientId)
        {
            m_ActivationObjectMutex.WaitOne();
            if (!m_SessionClientMapping.ContainsKey(SessionId))
            {
                m_SessionClientMapping.Add(SessionId, ClientId);
            }
            m_ActivationObjectMutex.ReleaseMutex();
        }

        private void Unmap(int SessionId)
        {
            m_ActivationObjectMutex.WaitOne();
            if (m_SessionClientMapping.ContainsKey(SessionId))
            {
                m_SessionClientMapping.Remove(SessionId);
            }
            m_ActivationObjectMutex.ReleaseMutex();
        }

        /// <summary>
        /// Returns null when the session has no mapping or its client has been deinitialized. Both
        /// lookups run under one lock so they read a consistent pair of dictionaries.
        /// </summary>
        private InitSchedulerObject GetActivationCodes(int SessionId)
        {
            InitSchedulerObject activationObject = null;

            m_ActivationObjectMutex.WaitOne();
            if (m_SessionClientMapping.ContainsKey(SessionId))
            {
                int clientID = m_SessionClientMapping[SessionId];
                if (m_ClientActivationCodes.ContainsKey(clientID))
                {
                    activationObject = m_ClientActivationCodes[clientID];
                }
            }
            m_ActivationObjectMutex.ReleaseMutex();
            return activationObject;
        }



        #endregion IActivationCodesProvider


    }
}
