/*
 * Keeps a pool of ExtractionProcessProxy objects sized toward TargetExtractionProcessCount and
 * hands them out to partitions. Start stores the collaborators and calls Provide, which queues
 * ControlPool on a thread-pool thread. ControlPool creates or stops proxies under m_ResourceMutex,
 * raises CPUResourceAvailable when idle ids exist, and requeues itself every 500 ms until the pool
 * size matches the target. FetchCPUResources moves ids from m_AvailableList to m_UsedList, and
 * ReleaseCPUResource moves them back, optionally stopping the proxy. Partitions register through
 * OnPartitionAdded and OnPartitionRemoved, which also subscribe them to the event;
 * IsSpaceForNewConsumer caps how many may register.
 */
using System;
using System.Collections.Generic;
using System.Threading;
using Galtarix.Server.Scheduler.Interface;

namespace Galtarix.Server.Scheduler
{
    public class ResourceManager
    {
        #region attributes


        /// <summary>
        /// Raised from ControlPool only, after the pool lock is released. A handler that throws is
        /// unsubscribed in OnCPUResourceAvailable and gets no further notifications.
        /// </summary>
        public event EventHandler CPUResourceAvailable;

        /// <summary>
        /// Overwritten in Start from SchedulerHelperClass.RegistryKeyMaxPartitions.
        /// IsSpaceForNewConsumer replaces a value of zero or less, or one above
        /// LoadBalancer.UsableCPUResources, with UsableCPUResources.
        /// </summary>
        private int m_MaxPartitions = 1;
        /// <summary>
        /// Every proxy the manager owns, keyed by its id. Each pooled id sits in either
        /// m_AvailableList or m_UsedList, and a proxy leaves the pool only through
        /// StopAndRemoveResource.
        /// </summary>
        private Dictionary<int, ExtractionProcessProxy> m_ResourcePool = new Dictionary<int, ExtractionProcessProxy>();
        private List<Partition> m_Partitions = new List<Partition>();
        /// <summary>
        /// Idle ids in the order they became free. Fetching and shrinking both take index 0, so the
        /// longest-idle proxy goes first.
        /// </summary>
        private List<int> m_AvailableList = new List<int>();
        private List<int> m_UsedList = new List<int>();
        /// <summary>
        /// m_ResourceMutex guards the pool and both id lists; m_ConsumerMutex guards m_Partitions
        /// and the event subscriptions. A Mutex can be re-entered by the thread that owns it.
        /// </summary>
        private Mutex m_ResourceMutex = new Mutex(false);
        private Mutex m_ConsumerMutex = new Mutex(false);

        private LoadBalancer m_LoadBalancer;
        private IActivationCodesProvider m_ActivationCodesProvider;
        private string m_ExtractionProcessPath;
        /// <summary>
        /// Set true by Start and false by StopAll. While false, fetches return nothing, released
        /// proxies are stopped, and ControlPool does not resize the pool.
        /// </summary>
        private bool m_bRun;
        private DateTime m_LastPerformanceCounterReporting;
        private SchedulerLogger m_Logger;


        
        /// <summary>
        /// Desired pool size, read by ControlPool. Setting it does not call Provide, so a change
        /// takes effect on the next fetch, release or retry pass.
        /// </summary>
        public int TargetExtractionProcessCount
        {
            get { return m_TargetExtractionProcessCount; }
            set { m_TargetExtractionProcessCount = value; }
        }

        private int m_TargetExtractionProcessCount = 1;
        /// <summary>
        /// Incremented in GetUniqueResourceID, so the first proxy gets id 1.
        /// </summary>
        private int m_Id = 0;


        #endregion attributes


        #region public methods
        public ResourceManager()
        {
            m_Logger = SchedulerLogger.GetInstance();
            m_Logger.LogExtractionManager(LogLevel.Debug, "Create ResourceManager");
            m_LastPerformanceCounterReporting = DateTime.Now;
        }

        /// <summary>
        /// Must run before CanCreateCPUResourceConsumer is read, because IsSpaceForNewConsumer
        /// reads m_LoadBalancer. The pool is filled asynchronously, so no proxy may exist yet when
        /// Start returns.
        /// </summary>
        public void Start(LoadBalancer LoadBalancer, IActivationCodesProvider ActivationCodesProvider, string ExtractionProcessPath)
        {
            m_LoadBalancer = LoadBalancer;
            m_ActivationCodesProvider = ActivationCodesProvider;
            m_ExtractionProcessPath = ExtractionProcessPath;
            m_MaxPartitions = SchedulerHelperClass.RegistryKeyMaxPartitions;
            m_Logger.LogScheduler(LogLevel.Info, String.Format("Start resource manager with MaxPartitions={0}", m_MaxPartitions));

            m_bRun = true;
            Provide();
        }

        /// <summary>
        /// Clears m_bRun under the lock so that concurrent fetch and ControlPool calls see the
        /// stopped state. Only idle proxies stop here; proxies in use are stopped when they come
        /// back through ReleaseCPUResource.
        /// </summary>
        public void StopAll()
        {

            m_ResourceMutex.WaitOne();
            m_bRun = false;

            // Always indexes 0 because StopAndRemoveResource removes that id, which shrinks the
            // list on each pass.
            while (m_AvailableList.Count > 0)
            {
                StopAndRemoveResource(m_ResourcePool[m_AvailableList[0]]);
            }

            m_ResourceMutex.ReleaseMutex();
        }


        public bool CanCreateCPUResourceConsumer
        {
            get { return IsSpaceForNewConsumer(); }
        }



        /// <summary>
        /// Can return fewer than CountNeeded, or an empty array when stopped or when nothing is
        /// idle: with 3 needed and 2 idle, 2 are returned. Fetched proxies stay in m_ResourcePool,
        /// so fetching does not make ControlPool start replacements.
        /// </summary>
        public ExtractionProcessProxy[] FetchCPUResources(int CountNeeded)
        {
            List<ExtractionProcessProxy> oResourceList = new List<ExtractionProcessProxy>();
            m_ResourceMutex.WaitOne();

            if (m_bRun)
            {
                while (oResourceList.Count < CountNeeded && m_AvailableList.Count > 0)
                {
                    ExtractionProcessProxy oResource = m_ResourcePool[m_AvailableList[0]];
                    m_AvailableList.Remove(oResource.Id);
                    m_UsedList.Add(oResource.Id);
                    oResourceList.Add(oResource);
                }
            }

            m_ResourceMutex.ReleaseMutex();
            Provide();
            return oResourceList.ToArray();
        }



        /// <summary>
        /// The id returns to m_AvailableList first because StopAndRemoveResource removes it from
        /// that list and from the pool. If the proxy is disposed while running, the following
        /// Provide lets ControlPool start a replacement up to the target.
        /// </summary>
        public void ReleaseCPUResource(ExtractionProcessProxy CPUResource, bool bDispose)
        {
            m_ResourceMutex.WaitOne();
            m_UsedList.Remove(CPUResource.Id);
            m_AvailableList.Add(CPUResource.Id);
            if (bDispose || !m_bRun)
            {
                StopAndRemoveResource(CPUResource);
            }
            m_ResourceMutex.ReleaseMutex();
            Provide();
        }

        #endregion public methods





        #region private methods

        /// <summary>
        /// With MaxPartitions 0, 4 usable CPUs and 3 partitions, the cap becomes 4 and the result
        /// is true; with 4 partitions it is false. MaxPartitions 8 with 4 usable CPUs also caps at
        /// 4.
        /// </summary>
        private bool IsSpaceForNewConsumer()
        {
            bool result = true;

            m_ConsumerMutex.WaitOne();

            int maxPartitions = m_MaxPartitions;
            if (maxPartitions <= 0 || maxPartitions > m_LoadBalancer.UsableCPUResources)
            {
                maxPartitions = m_LoadBalancer.UsableCPUResources;
            }

            if (m_Partitions.Count >= maxPartitions)
            {
                result = false;
            }

            m_ConsumerMutex.ReleaseMutex();
            return result;
        }

        /// <summary>
        /// Runs ControlPool off the caller's thread, so callers don't wait for process setup. A
        /// failure to queue is only logged.
        /// </summary>
        private void Provide()
        {
            try
            {
                System.Threading.ThreadPool.QueueUserWorkItem
                    (new System.Threading.WaitCallback(ProvideMethod), this);
            }
            catch (System.Exception ex)
            {
                m_Logger.LogResourceManager(LogLevel.Error, ex.Message);
            }
        }

        private static void ProvideMethod(Object state)
        {
            ResourceManager oManager = state as ResourceManager;
            oManager.ControlPool();
        }

        /// <summary>
        /// With target 3 and pool 1, Missing is 2 and two proxies are created. With target 1, pool
        /// 4 and 2 idle, Missing is -3 and ToRemove is min(3,2)=2. Any non-zero Missing causes
        /// another pass 500 ms later, and this repeats until Missing is 0 or m_bRun is false.
        /// </summary>
        private void ControlPool()
        {
            m_ResourceMutex.WaitOne();

            int Missing = 0;

            if (m_bRun)
            {
                Missing = m_TargetExtractionProcessCount - m_ResourcePool.Count;

                if (Missing != 0)
                {
                    if (Missing > 0)
                    {
                        m_Logger.LogResourceManager(LogLevel.Info, String.Format("Start {0} new extraction processes.", Missing));
                        for (int i = 0; i < Missing; ++i)
                        {
                            int UniqueEPPID = GetUniqueResourceID();
                            // The address combines the new id, a fresh Guid and a port from
                            // ExtractionProcessProxy.GetFreeTcpPort into one net.tcp endpoint name
                            // on localhost.
                            string UniqueProcessName = String.Format("net.tcp://localhost:{2}/EPP{0}-{1}", UniqueEPPID, Guid.NewGuid(), ExtractionProcessProxy.GetFreeTcpPort());
                            AddAndStartResource(new ExtractionProcessProxy(UniqueEPPID, this, UniqueProcessName, m_ActivationCodesProvider, m_ExtractionProcessPath));
                        }
                    }
                    else if (Missing < 0)
                    {
                        int ToRemove = -Missing;
                        // Only idle proxies can be stopped, so the pool may stay above target
                        // until used proxies are released.
                        ToRemove = Math.Min(ToRemove, m_AvailableList.Count);
                        m_Logger.LogResourceManager(LogLevel.Info, String.Format("Stop {0} extraction processes.", ToRemove.ToString()));
                        for (int i = 0; i < ToRemove; ++i)
                        {
                            StopAndRemoveResource(m_ResourcePool[m_AvailableList[0]]);
                        }
                    }
                }
            }

            m_ResourceMutex.ReleaseMutex();

            // The event is raised after the mutex is released, so handlers that call
            // FetchCPUResources can take the lock without this method holding it.
            if (m_AvailableList.Count > 0)
            {
                NotifyCPUResourceAvailable();
            }
            if (m_bRun && Missing != 0)
            {
                // Sleeps on the pool thread, then queues a fresh pass instead of looping, so each
                // pass takes the lock anew.
                Thread.Sleep(500);
                Provide();
            }
        }

        private int GetUniqueResourceID()
        {
            Interlocked.Increment(ref m_Id);
            return m_Id;
        }

        /// <summary>
        /// Registers the proxy under its id and makes it idle. The indexer would overwrite an
        /// existing id, which GetUniqueResourceID prevents.
        /// </summary>
        private void AddAndStartResource(ExtractionProcessProxy Resource)
        {
            m_ResourcePool[Resource.Id] = Resource;
            m_AvailableList.Add(Resource.Id);
        }

        /// <summary>
        /// The caller must hold m_ResourceMutex, and the id must be in m_AvailableList, since only
        /// that list is cleaned here.
        /// </summary>
        private void StopAndRemoveResource(ExtractionProcessProxy Resource)
        {
            Resource.Stop(false);
            m_AvailableList.Remove(Resource.Id);
            m_ResourcePool.Remove(Resource.Id);
        }

        /// <summary>
        /// Subscribing and counting happen under the same mutex that IsSpaceForNewConsumer takes,
        /// so the cap check sees a consistent count.
        /// </summary>
        internal void OnPartitionAdded(Partition oNewPartition)
        {
            m_ConsumerMutex.WaitOne();
            CPUResourceAvailable += oNewPartition.OnCPUResourceAvailable;
            m_Partitions.Add(oNewPartition);
            m_ConsumerMutex.ReleaseMutex();
        }

        internal void OnPartitionRemoved(Partition oRemovedPartition)
        {
            m_ConsumerMutex.WaitOne();
            CPUResourceAvailable -= oRemovedPartition.OnCPUResourceAvailable;
            m_Partitions.Remove(oRemovedPartition);
            m_ConsumerMutex.ReleaseMutex();
        }

        private void NotifyCPUResourceAvailable()
        {
            OnCPUResourceAvailable(EventArgs.Empty);
        }

        /// <summary>
        /// Each delegate is called from the invocation list one at a time, so one throwing handler
        /// does not stop the rest; that handler is then unsubscribed.
        /// </summary>
        private void OnCPUResourceAvailable(EventArgs e)
        {
            if (CPUResourceAvailable != null)
            {
                EventHandler handler;
                foreach (Delegate d in CPUResourceAvailable.GetInvocationList())
                {
                    handler = (EventHandler)d;
                    try
                    {
                        handler(this, e);
                    }
                    catch (Exception)
                    {
                        this.CPUResourceAvailable -= handler;
                    }
                }
            }
        }

        /// <summary>
        /// Sums per-proxy values from ResetTimerAndValues under the pool lock, then pushes them to
        /// counters outside it. Utilization is weighted by activeSpeedCounterCount: A at 0.5 with
        /// count 2 and B at 0.8 with count 0 (treated as 1) give (1.0+0.8)/3 = 0.6.
        /// </summary>
        public void UpdatePerformanceCounter()
        {
            int totalPages = 0;
            int totalBatchDocs = 0;
            int totalSingleDocs = 0;
            double totalUtilization = 0;
            int countUtilization = 0;
            int totalActiveEPPs = 0;

            int documentsProcessedServer1 = 0;
            int documentsProcessedServer2 = 0;
            int pagesProcessed = 0;
            int activeSpeedCounterCount = 0;
            double activeSpeedCounterUtilization = 0.0;
            bool activeExtractionProcess = false;

            m_ResourceMutex.WaitOne();

            try
            {
                foreach (KeyValuePair<int, ExtractionProcessProxy> entry in m_ResourcePool)
                {
                    entry.Value.ResetTimerAndValues(
                        out documentsProcessedServer1,
                        out documentsProcessedServer2,
                        out pagesProcessed,
                        out activeSpeedCounterUtilization,
                        out activeSpeedCounterCount,
                        out activeExtractionProcess);
                    // A zero count is raised to 1 so that a proxy with no samples still weighs in
                    // with its reported utilization and does not drop out of the average.
                    if (activeSpeedCounterCount == 0)
                    {
                        activeSpeedCounterCount = 1;
                    }

                    totalBatchDocs += documentsProcessedServer1;
                    totalSingleDocs += documentsProcessedServer2;
                    totalPages += pagesProcessed;
                    totalUtilization += (activeSpeedCounterUtilization * activeSpeedCounterCount);
                    countUtilization += activeSpeedCounterCount;

                    if (activeExtractionProcess)
                    {
                        ++totalActiveEPPs;
                    }
                }
                if (countUtilization > 0)
                {
                    totalUtilization = totalUtilization / countUtilization;
                }
                m_LastPerformanceCounterReporting = DateTime.Now;
            }
            catch
            {
                // exception if addition of element is happen in the mean time
                // should never happen because resource pool should not change in the mean time
            }

            m_ResourceMutex.ReleaseMutex();

            // Counter updates happen without the lock, and any failure in them is swallowed.
            try
            {
                // update total number counter
                SchedulerHelperClass.NumberOfPagesProcessed.IncrementBy(totalPages);
                SchedulerHelperClass.NumberOfDocumentsProcessed.IncrementBy(totalBatchDocs + totalSingleDocs);
                SchedulerHelperClass.NumberOfDocumentsProcessedServer1.IncrementBy(totalBatchDocs);
                SchedulerHelperClass.NumberOfDocumentsProcessedServer2.IncrementBy(totalSingleDocs);

                // update float average 
                SchedulerHelperClass.FloatAvgNumberOfPages.InsertItem(totalPages);
                SchedulerHelperClass.FloatAvgNumberOfDocuments.InsertItem(totalBatchDocs + totalSingleDocs);
                SchedulerHelperClass.FloatAvgNumberOfDocumentsServer1.InsertItem(totalBatchDocs);
                SchedulerHelperClass.FloatAvgNumberOfDocumentsServer2.InsertItem(totalSingleDocs);
                double countValue = SchedulerHelperClass.FloatAvgNumberOfPages.GetFloatingAverageCounterPerHour();
                SchedulerHelperClass.AvgNumberOfPagesProcessed.RawValue = Convert.ToInt32(Math.Round(countValue));
                countValue = SchedulerHelperClass.FloatAvgNumberOfDocuments.GetFloatingAverageCounterPerHour();
                SchedulerHelperClass.AvgNumberOfDocumentsProcessed.RawValue = Convert.ToInt32(Math.Round(countValue));
                countValue = SchedulerHelperClass.FloatAvgNumberOfDocumentsServer1.GetFloatingAverageCounterPerHour();
                SchedulerHelperClass.AvgNumberOfDocumentsProcessedServer1.RawValue = Convert.ToInt32(Math.Round(countValue));
                countValue = SchedulerHelperClass.FloatAvgNumberOfDocumentsServer2.GetFloatingAverageCounterPerHour();
                SchedulerHelperClass.AvgNumberOfDocumentsProcessedServer2.RawValue = Convert.ToInt32(Math.Round(countValue));

                // The fraction is scaled and truncated, so 0.604 becomes 60.
                SchedulerHelperClass.UtilizationOfExtractionProcessInPercent.RawValue = (int)(totalUtilization * 100.0);    // in percent
                SchedulerHelperClass.NumberOfActiveExtractionProcesses.RawValue = totalActiveEPPs;                          // in number of EPPs currently used by a BP
            }
            catch
            {
            }
        }

        #endregion private methods

    }
}
