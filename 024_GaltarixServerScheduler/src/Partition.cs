/*
 * Queues one session's tasks and runs each on an extraction process lent by the shared resource
 * manager. AddTask and the resource-available handler both try to start waiting tasks. RunTask
 * returns the process and queues the result, which WaitForTaskCompletion hands out. The partition
 * object itself is the lock and the monitor for all of its state.
 */
using System;
using System.Collections.Generic;
using System.Threading;
using Galtarix.Server.Scheduler.Interface;

namespace Galtarix.Server.Scheduler
{
    /// <summary>
    /// One session's share of the extraction processes: it queues the session's tasks, runs each
    /// on a process fetched from the resource manager, and keeps the done tasks until the client
    /// collects them.
    /// </summary>
    public class Partition
    {
        private ResourceManager m_ResourceManager;
        private Queue<SchedulerTask> m_WaitingTasks = new Queue<SchedulerTask>();
        private Queue<SchedulerTask> m_CompletedTasks = new Queue<SchedulerTask>();
        /// <summary>
        /// Counts tasks handed to the thread pool that are not yet in m_CompletedTasks;
        /// WaitForTaskCompletion keeps waiting while this is above zero.
        /// </summary>
        private int m_RunningTasks = 0;
        /// <summary>
        /// Set by the latest AddTask call and applied to every task started after it, not only to
        /// the task it came with.
        /// </summary>
        private bool m_EmptyActivationCodes;
        private bool m_BatchMode;

        public Partition(ResourceManager ResourceManager)
        {
            m_ResourceManager = ResourceManager;
        }

        public BatchStructureInfo BatchStructureInfo { get; set; }

        public void AddTask(SchedulerTask oSchedulerTask, bool EmptyActivationCodes, bool BatchMode)
        {
            lock (this)
            {
                m_EmptyActivationCodes = EmptyActivationCodes;
                m_BatchMode = BatchMode;
                m_WaitingTasks.Enqueue(oSchedulerTask);
            }
            RunWaitingTasks();
        }

        /// <summary>
        /// Retries starting waiting tasks each time it is raised, for tasks that found no free
        /// process when they were added.
        /// </summary>
        public void OnCPUResourceAvailable(object sender, EventArgs e)
        {
            RunWaitingTasks();
        }

        /// <summary>
        /// Blocks until a task is done; null when none is waiting or running.
        /// </summary>
        public SchedulerTask WaitForTaskCompletion()
        {
            lock (this)
            {
                // A loop rather than a single wait, because PulseAll also wakes a caller when
                // another caller took the done task or when Cancel emptied the queue.
                while (m_CompletedTasks.Count == 0 && (m_WaitingTasks.Count > 0 || m_RunningTasks > 0))
                {
                    Monitor.Wait(this);
                }
                return m_CompletedTasks.Count > 0 ? m_CompletedTasks.Dequeue() : null;
            }
        }

        /// <summary>
        /// Drops the tasks not yet started; the running ones still finish.
        /// </summary>
        public void Cancel()
        {
            lock (this)
            {
                m_WaitingTasks.Clear();
                Monitor.PulseAll(this);
            }
        }

        private void RunWaitingTasks()
        {
            lock (this)
            {
                if (m_WaitingTasks.Count == 0)
                {
                    return;
                }
                // One task is dequeued for each process returned. With 3 tasks waiting and 2
                // processes handed out, 2 tasks start and 1 waits for the next call.
                foreach (ExtractionProcessProxy oProxy in m_ResourceManager.FetchCPUResources(m_WaitingTasks.Count))
                {
                    SchedulerTask oTask = m_WaitingTasks.Dequeue();
                    // Copied under the lock so the worker uses the flags of this moment, even if a
                    // later AddTask changes them.
                    bool bEmptyActivationCodes = m_EmptyActivationCodes, bBatchMode = m_BatchMode;
                    ++m_RunningTasks;
                    ThreadPool.QueueUserWorkItem(state => RunTask(oProxy, oTask, bEmptyActivationCodes, bBatchMode));
                }
            }
        }

        private void RunTask(ExtractionProcessProxy oProxy, SchedulerTask oTask, bool bEmptyActivationCodes, bool bBatchMode)
        {
            oTask = oProxy.ProcessTask(oTask, bEmptyActivationCodes, bBatchMode);
            // The process is given back before the result is queued, so it is free again by the
            // time a waiting client sees the task.
            m_ResourceManager.ReleaseCPUResource(oProxy, oProxy.IsStopped);
            lock (this)
            {
                --m_RunningTasks;
                m_CompletedTasks.Enqueue(oTask);
                Monitor.PulseAll(this);
            }
        }
    }
}
