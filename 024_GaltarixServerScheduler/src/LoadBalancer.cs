using System;
using Galtarix.Server.Scheduler.Interface;

namespace Galtarix.Server.Scheduler
{
    /// <summary>
    /// How many cores the extraction processes may use: MaxUsedCores from the service
    /// configuration, or all cores when it is not set.
    /// </summary>
    public class LoadBalancer
    {
        private int m_UsableCPUResources;

        public LoadBalancer()
        {
            m_UsableCPUResources = SchedulerHelperClass.RegistryKeyMaxUsedCores;
            if (m_UsableCPUResources <= 0)
            {
                m_UsableCPUResources = Environment.ProcessorCount;
            }
        }

        public int UsableCPUResources
        {
            get { return m_UsableCPUResources; }
        }
    }
}
