/*
 * Reads the scheduler's settings from one server key under HKEY_LOCAL_MACHINE and holds its
 * performance counters and hour-window counters as static fields. Each setting is read afresh on
 * every access through ServerValue, ServerText and ServerNumber. These turn a missing key, a
 * missing value or an unparsable number into null or a default. The performance counter fields
 * stay null until InitPerformanceCounter runs. FloatingAverageCounter sums the counts inserted
 * during the last hour.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.IO;
using Microsoft.Win32;

namespace Galtarix.Server.Scheduler.Interface
{
    /// <summary>
    /// The scheduler's settings, which the service configuration writes under the server key, and
    /// its "Server Scheduler" performance counters, which the mailroom window reads.
    /// </summary>
    public static class SchedulerHelperClass
    {
        /// <summary>
        /// Relative to HKEY_LOCAL_MACHINE; every setting below is a value of this one key.
        /// </summary>
        private const string ServerRegistryKey = @"SOFTWARE\Galtarix\Transformation\4.0\Server";
        private const string PerformanceCounterCategoryName = "Server Scheduler";

        public static PerformanceCounter NumberOfSessions;
        public static PerformanceCounter NumberOfBatchesProcessed;
        public static PerformanceCounter NumberOfPagesProcessed;
        public static PerformanceCounter NumberOfDocumentsProcessed;
        public static PerformanceCounter NumberOfDocumentsProcessedServer1;
        public static PerformanceCounter NumberOfDocumentsProcessedServer2;
        public static PerformanceCounter AvgNumberOfPagesProcessed;
        public static PerformanceCounter AvgNumberOfDocumentsProcessed;
        public static PerformanceCounter AvgNumberOfDocumentsProcessedServer1;
        public static PerformanceCounter AvgNumberOfDocumentsProcessedServer2;
        public static PerformanceCounter UtilizationOfExtractionProcessInPercent;
        public static PerformanceCounter NumberOfActiveExtractionProcesses;

        /// <summary>
        /// Created with the class, so unlike the performance counters they can be used at once.
        /// </summary>
        public static FloatingAverageCounter FloatAvgNumberOfBatches = new FloatingAverageCounter();
        public static FloatingAverageCounter FloatAvgNumberOfPages = new FloatingAverageCounter();
        public static FloatingAverageCounter FloatAvgNumberOfDocuments = new FloatingAverageCounter();
        public static FloatingAverageCounter FloatAvgNumberOfDocumentsServer1 = new FloatingAverageCounter();
        public static FloatingAverageCounter FloatAvgNumberOfDocumentsServer2 = new FloatingAverageCounter();

        /// <summary>
        /// Creates the counter category when it is missing, so it needs the rights to do so once.
        /// </summary>
        public static void InitPerformanceCounter()
        {
            // Counter names in the order that the assignments below index them; moving a name here
            // changes which field gets which counter.
            string[] names = { "Sessions", "Batches processed", "Pages processed", "Documents processed",
                "Documents processed by server 1", "Documents processed by server 2", "Pages per hour", "Documents per hour",
                "Documents per hour by server 1", "Documents per hour by server 2", "ExtractionProcess utilization (%)",
                "Active extraction processes" };
            // An existing category is used as it stands; its counters are not compared with the
            // names.
            if (!PerformanceCounterCategory.Exists(PerformanceCounterCategoryName))
            {
                CounterCreationDataCollection data = new CounterCreationDataCollection();
                foreach (string name in names)
                {
                    // NumberOfItems32 counters show the raw value that is set, so the per-hour
                    // counters hold whatever number is written, not a rate that Windows computes.
                    data.Add(new CounterCreationData(name, name, PerformanceCounterType.NumberOfItems32));
                }
                // Single-instance, so each counter is opened below by category and name, with no
                // instance name.
                PerformanceCounterCategory.Create(PerformanceCounterCategoryName, PerformanceCounterCategoryName,
                    PerformanceCounterCategoryType.SingleInstance, data);
            }
            // readOnly false opens the counters writable, which needs the category to exist; the
            // step above ensures it does.
            PerformanceCounter[] counters = Array.ConvertAll(names, name => new PerformanceCounter(PerformanceCounterCategoryName, name, false));
            NumberOfSessions = counters[0];
            NumberOfBatchesProcessed = counters[1];
            NumberOfPagesProcessed = counters[2];
            NumberOfDocumentsProcessed = counters[3];
            NumberOfDocumentsProcessedServer1 = counters[4];
            NumberOfDocumentsProcessedServer2 = counters[5];
            AvgNumberOfPagesProcessed = counters[6];
            AvgNumberOfDocumentsProcessed = counters[7];
            AvgNumberOfDocumentsProcessedServer1 = counters[8];
            AvgNumberOfDocumentsProcessedServer2 = counters[9];
            UtilizationOfExtractionProcessInPercent = counters[10];
            NumberOfActiveExtractionProcesses = counters[11];
        }

        /// <summary>
        /// The folder of the scheduler's libraries, where ExtractionProcess.exe is built beside them.
        /// </summary>
        public static string GetAssemblyPath()
        {
            // Directory of the file of the loaded interface assembly.
            return Path.GetDirectoryName(typeof(SchedulerHelperClass).Assembly.Location);
        }

        /// <summary>
        /// The language the server's projects show their texts in; empty for the default.
        /// </summary>
        public static string GetServiceLanguage()
        {
            // Convert.ToString turns a missing value (null) into an empty string.
            return Convert.ToString(ServerValue("ServiceLanguage"));
        }

        /// <summary>
        /// "1" starts the batch processing with the scheduler; null when not set.
        /// </summary>
        public static string RegistryKeyAutoStartBatchProcessing
        {
            // Compared as text; a DWORD value of 1 reads as "1" through ToString.
            get { return ServerText("AutoStartBatchProcessing"); }
        }

        public static string RegistryKeyExtractionProcessFilePath
        {
            get { return ServerText("ExtractionProcessFilePath"); }
        }

        public static string RegistryKeyMailroomProcessFilePath
        {
            get { return ServerText("MailroomProcessFilePath"); }
        }

        /// <summary>
        /// Most sessions served at once; 0 when not set, which means one a usable core.
        /// </summary>
        public static int RegistryKeyMaxPartitions
        {
            get { return ServerNumber("MaxPartitions", 0); }
        }

        /// <summary>
        /// Cores the scheduler may use; 0 when not set, which means all.
        /// </summary>
        public static int RegistryKeyMaxUsedCores
        {
            // Negative values are returned as they are; LoadBalancer treats every value of 0 or
            // less as all cores.
            get { return ServerNumber("MaxUsedCores", 0); }
        }

        /// <summary>
        /// The localhost TCP port the scheduler service listens on.
        /// </summary>
        public static int RegistryKeySchedulerPort
        {
            // 9210 when the value is missing or is not a number.
            get { return ServerNumber("SchedulerPort", 9210); }
        }

        private static object ServerValue(string Name)
        {
            // No writable flag, so the key is opened read-only, and it is closed again after each
            // value is read.
            using (RegistryKey key = Registry.LocalMachine.OpenSubKey(ServerRegistryKey))
            {
                return key == null ? null : key.GetValue(Name);
            }
        }

        private static string ServerText(string Name)
        {
            object value = ServerValue(Name);
            // REG_DWORD values come back as boxed ints and REG_SZ values as strings; ToString
            // makes both text, so ServerNumber can parse either.
            return value == null ? null : value.ToString();
        }

        private static int ServerNumber(string Name, int Default)
        {
            int value;
            // TryParse fails on null, so a missing key or value gives Default; for example "4"
            // gives 4 and "four" gives Default.
            return Int32.TryParse(ServerText(Name), out value) ? value : Default;
        }
    }

    /// <summary>
    /// Counts items over the last hour, for the per-hour counters.
    /// </summary>
    public class FloatingAverageCounter
    {
        /// <summary>
        /// Timestamped counts in insertion order, so the oldest inserted entry is at the head.
        /// </summary>
        private Queue<KeyValuePair<DateTime, int>> m_Items = new Queue<KeyValuePair<DateTime, int>>();

        public void Increment()
        {
            InsertItem(1);
        }

        public void InsertItem(int Count)
        {
            lock (m_Items)
            {
                // Pruning on every insert keeps the queue to about an hour of entries, even if the
                // sum is never read.
                m_Items.Enqueue(new KeyValuePair<DateTime, int>(DateTime.Now, Count));
                RemoveOlderThanAnHour();
            }
        }

        /// <summary>
        /// Returns the total inserted in the last hour, not a mean: inserts of 3 and 5 in the last
        /// hour plus one of 2 from two hours ago give 8.
        /// </summary>
        public double GetFloatingAverageCounterPerHour()
        {
            double sum = 0;
            lock (m_Items)
            {
                RemoveOlderThanAnHour();
                foreach (KeyValuePair<DateTime, int> item in m_Items)
                {
                    sum += item.Value;
                }
            }
            return sum;
        }

        private void RemoveOlderThanAnHour()
        {
            // Stops at the first entry newer than an hour, relying on insertion order; the cut-off
            // is recomputed on each pass.
            while (m_Items.Count > 0 && m_Items.Peek().Key < DateTime.Now.AddHours(-1))
            {
                m_Items.Dequeue();
            }
        }
    }
}
