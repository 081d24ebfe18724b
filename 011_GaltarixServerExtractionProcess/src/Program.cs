/*
 * Runs the extraction process as a WCF service host. Main exposes one shared ExtractionProcessImpl
 * over net.tcp at the URI given in args[0], then blocks until QuitProcess signals QuitEvent.
 */
using System;
using System.ServiceModel;
using Galtarix.Server.Scheduler.Interface;
using Galtarix.Server.Extraction;
using System.Diagnostics;
using System.Threading;

namespace Galtarix.Server.ExtractionProcess
{
    static class Program
    {
        /// <summary>
        /// Auto-reset, so one Set releases the waiting Main once.
        /// </summary>
        public static EventWaitHandle QuitEvent = new EventWaitHandle(false, EventResetMode.AutoReset);
        public static void Main(string[] args)
        {
            ServiceHost host = new ServiceHost(typeof(ExtractionProcessImpl));
            try
            {
                NetTcpBinding binding = new NetTcpBinding();
                // Keeps an idle session open for up to 24 hours between scheduler calls.
                binding.ReceiveTimeout = new TimeSpan(24, 0, 0);

                Uri uri = new Uri(args[0]);
                host.AddServiceEndpoint(typeof(IExtractionProcess), binding, uri);
                host.Open();

                QuitEvent.WaitOne();

            }
            catch (Exception ex)
            {
                Console.WriteLine(ex.Message);
                SchedulerLogger.GetInstance().LogExtractionProcess(LogLevel.LogLevelError, Process.GetCurrentProcess().Id, "Error in Main: " + ex.Message);
            }
            finally
            {
                Console.WriteLine("Terminating...");

                try
                {
                    // Close gets one second to finish; if closing throws, Abort tears the host
                    // down.
                    host.Close(new TimeSpan(0, 0, 1));
                }
                catch
                {
                    host.Abort();
                }
            }
        }
    }
}
