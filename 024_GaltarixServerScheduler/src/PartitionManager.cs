/*
 * Maps session ids to partitions and starts and stops the pool of extraction processes that they
 * share. Start sizes the pool by the usable cores and begins a one-second counter timer.
 * CreateSession registers each new partition with the resource manager. The per-session calls are
 * routed by id through GetPartition.
 */
using System;
using System.Collections.Generic;
using System.Threading;
using Galtarix.Server.Scheduler.Interface;

namespace Galtarix.Server.Scheduler
{
    /// <summary>
    /// Keeps one partition a session and the pool of extraction processes that the partitions
    /// share, and reports the pool's performance counters every second.
    /// </summary>
    public class PartitionManager
    {
        private ResourceManager m_ResourceManager = new ResourceManager();
        private Dictionary<int, Partition> m_Partitions = new Dictionary<int, Partition>();
        /// <summary>
        /// Ids come from a pre-increment, so the first session is 1, and ids are never reused
        /// during the manager's life.
        /// </summary>
        private int m_LastSessionId = 0;
        private Timer m_PerformanceCounterTimer;
        private SchedulerLogger m_Logger = SchedulerLogger.GetInstance();

        /// <summary>
        /// The scheduler starts and stops the batch processing itself, so the sessions here do not
        /// depend on it.
        /// </summary>
        public PartitionManager(BatchProcessingManager BatchProcessingManager, bool AutoStartBatchProcessing)
        {
        }

        /// <summary>
        /// Starts one extraction process a usable core.
        /// </summary>
        public void Start(IActivationCodesProvider ActivationCodesProvider, string ExtractionProcessPath)
        {
            LoadBalancer oLoadBalancer = new LoadBalancer();
            // One process for each usable core: with MaxUsedCores unset on an 8-core machine, the
            // target is 8.
            m_ResourceManager.TargetExtractionProcessCount = oLoadBalancer.UsableCPUResources;
            m_ResourceManager.Start(oLoadBalancer, ActivationCodesProvider, ExtractionProcessPath);
            // First runs after one second, then every second, on a thread-pool thread.
            m_PerformanceCounterTimer = new Timer(state => m_ResourceManager.UpdatePerformanceCounter(), null, 1000, 1000);
        }

        public void StopAll()
        {
            // Null when Start never ran.
            if (m_PerformanceCounterTimer != null)
            {
                m_PerformanceCounterTimer.Dispose();
            }
            m_ResourceManager.StopAll();
        }

        /// <summary>
        /// Refused while as many sessions are open as partitions are allowed.
        /// </summary>
        public int CreateSession(string ProjectName, int ProcessId)
        {
            lock (m_Partitions)
            {
                // The check, the add and OnPartitionAdded run under one lock, so concurrent
                // CreateSession calls are handled one after another.
                if (!m_ResourceManager.CanCreateCPUResourceConsumer)
                {
                    throw new Exception("No further session can be served now: every usable core has a session.");
                }
                Partition oPartition = new Partition(m_ResourceManager);
                m_Partitions.Add(++m_LastSessionId, oPartition);
                m_ResourceManager.OnPartitionAdded(oPartition);
                m_Logger.LogExtractionManager(LogLevel.Info, String.Format("Session {0}: project {1}, client process {2}", m_LastSessionId, ProjectName, ProcessId));
                return m_LastSessionId;
            }
        }

        public void SetBatchInfo(BatchStructureInfo oBatchStructureInfo, int SessionID)
        {
            GetPartition(SessionID).BatchStructureInfo = oBatchStructureInfo;
        }

        public void ProcessTask(SchedulerTask oSchedulerTask, int SessionID, bool initDummy, bool initBatchMode)
        {
            // initDummy is passed on as the partition's empty-activation-codes flag.
            GetPartition(SessionID).AddTask(oSchedulerTask, initDummy, initBatchMode);
        }

        public SchedulerTask WaitForTaskCompletion(int SessionID)
        {
            // GetPartition releases the dictionary lock before the partition blocks, so a long
            // wait here does not hold up other sessions.
            return GetPartition(SessionID).WaitForTaskCompletion();
        }

        public void CancelSession(int SessionID)
        {
            GetPartition(SessionID).Cancel();
        }

        public void CloseSession(int SessionID)
        {
            lock (m_Partitions)
            {
                // The nested lock inside GetPartition is taken again by the same thread, which
                // Monitor allows. An unknown id throws before anything is removed.
                Partition oPartition = GetPartition(SessionID);
                m_Partitions.Remove(SessionID);
                m_ResourceManager.OnPartitionRemoved(oPartition);
                // Cancelled last: the waiting tasks are dropped and clients blocked in
                // WaitForTaskCompletion are woken. They still receive the tasks that are running,
                // then null.
                oPartition.Cancel();
            }
        }

        private Partition GetPartition(int SessionID)
        {
            lock (m_Partitions)
            {
                Partition oPartition;
                if (!m_Partitions.TryGetValue(SessionID, out oPartition))
                {
                    // Every per-session call throws this for an id that was never created or is
                    // already closed.
                    throw new Exception(String.Format("Session {0} does not exist.", SessionID));
                }
                return oPartition;
            }
        }
    }
}
