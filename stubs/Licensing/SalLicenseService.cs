// Stand-in for the SAL licence service behind Galtarix.Licensing.clsSALLicenseProvider and GetLicDataSAL.
// There is no licence server here: it always refuses. No licence, no volume, not in evaluation.
using System;

namespace LicenseServices
{
    public class SalLicenseService
    {
        public bool IsEvaluationMode { get { return false; } }

        public string GetSerialNumber()
        {
            throw new InvalidOperationException("No licence is installed on this machine.");
        }

        /// <summary>Expiry as "yyyy-MM-dd", "" for none. No licence is installed, so it throws.</summary>
        public string GetExpirationDate()
        {
            throw new InvalidOperationException("No licence is installed on this machine.");
        }

        public int[] GetLicensedFeatureIds() { return new int[0]; }

        public bool VolumeLicenseExists(int id) { return false; }

        /// <summary>Books count units of volume id and gives the volume left: no volume exists, so none is left.</summary>
        public int UseVolumeLicense(int id, int count) { return 0; }
    }
}
