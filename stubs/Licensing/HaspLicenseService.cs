// Stand-in for the HASP licence service (the dongle behind Galtarix.Licensing.LicenseManager).
// There is no dongle here: it always refuses. Dongle id 0 (none attached), no expiry, no feature.
using System;

namespace LicenseServices
{
    public class HaspLicenseService
    {
        public int DongleId { get { return 0; } }

        public DateTime? ExpirationDate { get { return null; } }

        public int[] FeatureIds { get { return new int[0]; } }

        /// <summary>Licensed count of a feature, 0 when not licensed.</summary>
        public int GetFeatureLicense(int id) { return 0; }
    }
}
