// Stand-in for the capture licence client (ProgID "ACLicClnt.LicClientConnection"), reached through CreateObject.
// There is no capture licence server here: it always refuses. No serial number (asking for it throws), no evaluation mode, and every feature check throws.
using System;
using System.Runtime.InteropServices;

namespace ACLicClnt
{
    [ProgId("ACLicClnt.LicClientConnection")]
    public class LicClientConnection
    {
        public void Init() { }

        public void ClientDispose() { }

        public bool IsEvaluationMode { get { return false; } }

        /// <summary>No hardware key is present: there is no serial number to match a licence file with.</summary>
        public string GetDisplayAscentSerialNumber()
        {
            throw new InvalidOperationException("No hardware key was found.");
        }

        public void CheckFeatureLicense(int featureId, int count)
        {
            throw new InvalidOperationException("Feature " + featureId + " is not licensed.");
        }

        /// <summary>No licence is installed, so there is no licence info.</summary>
        public object GetLicenseInfoFromID(int id) { return null; }
    }
}
