// Stand-in for the capture licence client's clustered connection (loaded from <capture ExePath>\ACLicClnt.dll by the station licence
// provider). There is no capture licence server here: every request for a clustered feature licence is refused
// (a count of 0 gives licences back and succeeds).
using System;

namespace Galtarix.ASBU.ACLicClnt
{
    public class LicClientClusteredConnection
    {
        private readonly string clusterId;

        public LicClientClusteredConnection(string clusterId) { this.clusterId = clusterId; }

        public void Init() { }

        public void RequestClusteredFeatureLicenses(int featureId, int count, ref int available)
        {
            available = 0;
            if (count > 0) throw new InvalidOperationException("Feature " + featureId + " is not licensed for " + clusterId + ".");
        }
    }
}
