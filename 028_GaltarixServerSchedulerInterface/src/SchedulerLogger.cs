using System;
using System.Diagnostics;
using System.IO;

namespace Galtarix.Server.Scheduler.Interface
{
    /// <summary>
    /// The extraction process writes the LogLevel* names, the scheduler the short ones.
    /// </summary>
    public enum LogLevel
    {
        Always,
        Error,
        Info,
        Debug,
        LogLevelError = Error,
        LogLevelTrace = Info,
        LogLevelDebug = Debug
    }

    /// <summary>
    /// Writes the log lines of the scheduler and its extraction processes, one line each, to
    /// GaltarixScheduler.log in the temporary folder. All processes share that file.
    /// </summary>
    public class SchedulerLogger
    {
        private static SchedulerLogger m_Instance = new SchedulerLogger();
        private string m_FileName = Path.Combine(Path.GetTempPath(), "GaltarixScheduler.log");

        public static SchedulerLogger GetInstance()
        {
            return m_Instance;
        }

        public void LogScheduler(LogLevel Level, string Message)
        {
            Write(Level, "Scheduler", Message);
        }

        public void LogExtractionManager(LogLevel Level, string Message)
        {
            Write(Level, "ExtractionManager", Message);
        }

        public void LogResourceManager(LogLevel Level, string Message)
        {
            Write(Level, "ResourceManager", Message);
        }

        public void LogExtractionProcess(LogLevel Level, int ProcessId, string Message)
        {
            Write(Level, "ExtractionProcess " + ProcessId, Message);
        }

        private void Write(LogLevel Level, string Source, string Message)
        {
            string line = String.Format("{0:yyyy-MM-dd HH:mm:ss.fff} [{1}] {2} {3}: {4}{5}", DateTime.Now,
                Process.GetCurrentProcess().Id, Level, Source, Message, Environment.NewLine);
            lock (this)
            {
                try
                {
                    using (FileStream file = new FileStream(m_FileName, FileMode.Append, FileAccess.Write, FileShare.ReadWrite))
                    {
                        byte[] bytes = System.Text.Encoding.UTF8.GetBytes(line);
                        file.Write(bytes, 0, bytes.Length);
                    }
                }
                catch (IOException)
                {
                    // another process holds the file this moment: the line is lost, the work goes on
                }
            }
        }
    }
}
