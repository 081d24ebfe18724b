/*
 * Host keeps one server's connection settings (hostname, port, instance name), its execution mode,
 * a measured ping, a dead flag and a cached query proxy. GetProxy builds the proxy lazily through
 * InitProxy and reuses it while its channel is still live. Changing the hostname or port to a new
 * value calls Reset, which closes the proxy, clears the ping to -1 and marks the host alive again.
 * Demote closes the proxy and marks the host dead. CompareByPingTime orders hosts fastest first
 * with unmeasured ones last, and GetContext builds a semicolon-separated key whose fourth field
 * GetDatabasenameFromContext reads back.
 */
using System;
using System.ServiceModel;
using Galtarix.KSMS.ClientInterface;

namespace FoX.KSMS
{
	public partial class Host : IDisposable
	{

        /// <summary>
        /// Hosts matches this against a requested mode with a bitwise AND, so a host is only a
        /// candidate when the two share at least one bit.
        /// </summary>
        private eDBExecutionMode m_eDBExecutionMode;
		private bool m_bIsDead;
		/// <summary>
		/// A value of -1 means not yet measured; selection pings only hosts at -1, and
		/// CompareByPingTime puts them last.
		/// </summary>
		private int m_nPing;
        //Host variables:
        private string m_sHostname;
        private int m_nPort;
        private string m_sInstanceName;
        /// <summary>
        /// Stays null until the first GetProxy call, and is rebuilt whenever its state is no longer
        /// usable.
        /// </summary>
        private KSMSQueryProxy m_pCachedProxy;

        private void InitProxy()
        {
            string sHostname = this.GetHostname();
            if (sHostname == string.Empty)
            {
                throw new Exception("No hostname defined.");
            }
            string sInstance = this.GetInstanceName();
            if (sInstance == string.Empty)
            {
                throw new Exception("No instance defined.");
            }
            int nPort = this.GetPort();
            // Zero and negative ports are rejected as undefined.
            if (nPort < 1)
            {
                throw new Exception("No port defined.");
            }
            // Any exception thrown here reaches the caller of GetProxy, and the previously cached
            // proxy stays in the field.
            m_pCachedProxy = Galtarix.KSMS.ClientInterface.ConnectionHelper.Connect(sHostname, sInstance, nPort);
        }
        //
		public Host(string sHostname, int nPort, eDBExecutionMode eMode, string sInstanceName)
		{
            // The dead flag keeps its default of false here, so a host built this way counts as
            // alive at once.
            this.m_nPing = -1;
            this.m_sHostname = sHostname;
            this.m_nPort = nPort;
            this.m_sInstanceName = sInstanceName;
            this.m_eDBExecutionMode = eMode;
            this.m_pCachedProxy = null;
		} 

        public Host(string sHostname, int nPort, string sInstanceName)
        {
            this.m_nPing = -1;
            this.m_sHostname = sHostname;
            this.m_nPort = nPort;
            this.m_sInstanceName = sInstanceName;
            this.m_eDBExecutionMode = eDBExecutionMode.eDBExecutionModeAny;
            this.m_pCachedProxy = null;
        } 

        public Host(string sHostname, int nPort)
        {
            this.m_nPing = -1;
            this.m_sHostname = sHostname;
            this.m_nPort = nPort;
            this.m_sInstanceName = "Default";
            this.m_eDBExecutionMode = eDBExecutionMode.eDBExecutionModeAny;
            this.m_pCachedProxy = null;
        } 

        public Host()
        {
            this.m_nPing = -1;
            this.m_sHostname = "";
            // Unlike the other constructors, this one marks the host dead, so selection skips it
            // until Reset or a changed hostname or port clears the flag.
            this.m_nPort = 22000;
            this.m_sInstanceName = "Default";
            this.m_eDBExecutionMode = eDBExecutionMode.eDBExecutionModeAny;
            this.m_bIsDead = true;
            this.m_pCachedProxy = null;
        }

        //-----------------------------------------------------------
        //@cmember 
        /* 
		* Get state of host
		*/
        public bool IsDead()
        {
            return this.m_bIsDead;
        }

        //-----------------------------------------------------------
        //@cmember Sets the IsDead flag
        public void SetIsDead(bool bIsDead) 
		{
			this.m_bIsDead = bIsDead;
		}

		/// <summary>
		/// Example: pings 30 and 50 give -1, so the 30 ms host sorts first; -1 against 20 gives 1,
		/// so the unmeasured host goes last; two hosts both at -1 give 0.
		/// </summary>
		public static int CompareByPingTime(Host pLeftHost, Host pRightHost)
		{
			if (pLeftHost.GetPing() == pRightHost.GetPing())
			{
				return 0;
			}
			// Unreachable hosts last.
			if (pLeftHost.GetPing() == -1)
			{
				return 1;
			}
			if (pRightHost.GetPing() == -1)
			{
				return -1;
			}

			if (pLeftHost.GetPing() < pRightHost.GetPing())
			{
				return -1;
			}
			else
			{
				return 1;
			}
		}

        //-----------------------------------------------------------
        //@cmember Generate unique context string.
        public string GetContext(string sDatabaseName)
        {
            int nPort = this.m_nPort;
			// Example: host "srv", port 22000, instance "Default" and database "db" give
			// "srv;22000;Default;db".
			string sContext = this.m_sHostname + ";" + nPort.ToString() + ";" + this.m_sInstanceName + ";" + sDatabaseName;
			// This context is also used in the multi-user table in server for Galtarix TDA. 
			// Ull result in a FORMAT_ERROR when setting connection.
			return sContext;
        }

		static public String GetDatabasenameFromContext(String sContext)
		{
            // Context format:
            // "host;port;instance;database"
            return sContext.Split(';')[3];
        }

        //-----------------------------------------------------------
        //@cmember Sets the hostname.
        public void SetHostname(String sHostname) 
		{
			// The comparison means that setting the same hostname keeps the cached proxy and the
			// measured ping.
			if (sHostname != this.m_sHostname) 
			{
				this.m_sHostname = sHostname;
				this.Reset();
			}
		}

        //-----------------------------------------------------------
        //@cmember Gets the hostname.
        public string GetHostname() 
		{
			return this.m_sHostname;
		}

        //-----------------------------------------------------------
        //@cmember Sets the instance name.
		public void SetInstanceName(String sInstanceName) 
		{
			// Unlike the hostname and port setters, this one does not call Reset, so a proxy that
			// is already cached stays in use.
			this.m_sInstanceName = sInstanceName;
		}

        //-----------------------------------------------------------
        //@cmember Gets the instance.
        public string GetInstanceName() 
		{
			return this.m_sInstanceName;
		}

        //-----------------------------------------------------------
        //@cmember Sets the port.
        public void SetPortW(int nPort) 
		{
			if (nPort != this.m_nPort) 
			{
				this.m_nPort = nPort;
				this.Reset();
			}
		}

        //-----------------------------------------------------------
        //@cmember Gets the port.
        public int GetPort() 
		{
			return this.m_nPort;
		}

        //-----------------------------------------------------------
        //@cmember Sets the ping.
        public void SetPing(int nPing) 
		{
			this.m_nPing = nPing;
		}

        //-----------------------------------------------------------
        //@cmember Gets the ping.
        public int GetPing() 
		{
			return this.m_nPing;
		}

        //-----------------------------------------------------------
        //@cmember Sets the mode this server operates in.
		public void SetDBExecutionMode(eDBExecutionMode eMode) 
		{
			this.m_eDBExecutionMode = eMode;
		}

        //-----------------------------------------------------------
        //@cmember Gets the mode this server operates in.
        public eDBExecutionMode GetDBExecutionMode() 
		{
			return this.m_eDBExecutionMode;
		}
        

		//-----------------------------------------------------------
		//@cmember Resets the host.
		//set the ping to default, set not dead
		public void Reset()
		{
			// The ping goes back to -1 so that the next selection measures this host again, and
			// the dead flag is cleared so the host can be chosen.
			this.CloseProxy();
			this.SetPing(-1);
			this.SetIsDead(false);
		}

        public KSMSQueryProxy GetProxy()
        {
            if (this.m_pCachedProxy != null)
            {
                // A proxy in any of these three states is reused; any other state, such as
                // Created, Closed or Faulted, leads to a new proxy from InitProxy.
                if (this.m_pCachedProxy.State == CommunicationState.Opening ||
                    this.m_pCachedProxy.State == CommunicationState.Opened ||
                    this.m_pCachedProxy.State == CommunicationState.Closing)
                {
                    // Reuse
                }
                else
                {
                    InitProxy();
                }
            }
            else
            {
                InitProxy();
            }
            return this.m_pCachedProxy;
        }

        public void Demote()
		{
			this.CloseProxy();
			// A dead host is skipped by selection until Reset clears the flag.
			this.m_bIsDead = true;
		}      

        /// <summary>
        /// CloseProxy runs whatever the value of disposing.
        /// </summary>
        protected virtual void Dispose(bool disposing)
        {
            // The proxy is closed on both the dispose and the finalize path.
            this.CloseProxy();
        } 

        public void Dispose()
        {
            Dispose(true);
            // Take yourself off the Finalization queue 
            GC.SuppressFinalize(this);
        } 
    }
}
