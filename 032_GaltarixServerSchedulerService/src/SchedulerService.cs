using System;
using System.ServiceModel;
using System.ServiceProcess;
using Galtarix.Server.Scheduler;
using Galtarix.Server.Scheduler.Interface;

namespace Galtarix.Server.SchedulerService
{
    /// <summary>
    /// The "Server Scheduler" service: serves the scheduler as IScheduler on the localhost TCP
    /// port of the SchedulerPort setting, at net.tcp://localhost:port/ServerScheduler.
    /// </summary>
    public class SchedulerService : ServiceBase
    {
        private SchedulerImpl m_Scheduler;
        private ServiceHost m_Host;

        public SchedulerService()
        {
            ServiceName = "Server Scheduler";
        }

        public static void Main()
        {
            ServiceBase.Run(new SchedulerService());
        }

        protected override void OnStart(string[] args)
        {
            m_Scheduler = new SchedulerImpl();
            m_Host = new ServiceHost(m_Scheduler);
            NetTcpBinding binding = new NetTcpBinding();
            // WaitForTaskCompletion may wait long for a document, and sessions stay open between batches
            binding.SendTimeout = binding.ReceiveTimeout = new TimeSpan(24, 0, 0);
            m_Host.AddServiceEndpoint(typeof(IScheduler), binding,
                String.Format("net.tcp://localhost:{0}/ServerScheduler", SchedulerHelperClass.RegistryKeySchedulerPort));
            m_Host.Open();
        }

        protected override void OnStop()
        {
            m_Host.Close();
            m_Scheduler.Close();
            m_Scheduler.Dispose();
        }
    }
}
