using System;
using System.Collections.Generic;
using System.Threading;
using System.Diagnostics;
using System.ServiceModel;
using Galtarix.KSMS.ClientInterface;

namespace FoX.KSMS
{
	public partial class Hosts : IDisposable
	{
		/// <summary>
		/// Hosts in the order they were added; GetHost(int), RemoveHost and MoveHost index into
		/// this list, while GetHost(mode) sorts a copy and leaves this order alone.
		/// </summary>
		private List<Host> m_plHosts;
		private int m_nTry;
		private int m_PingTimeOut;

		public Hosts() 
		{
			this.m_plHosts = new List<Host>();
			const string sTimeOutRegValueName = "PingTimeOut";
			const string sKeyName = "HKEY_LOCAL_MACHINE\\SOFTWARE\\Galtarix\\Transformation\\4.0\\RemoteFuzzyDatabaseServer";
			// Milliseconds allowed for one whole round of pings, shared by all threads rather than
			// given to each one; 10000 is used when the registry value is not read.
			this.m_PingTimeOut = GetRegistryValue(sKeyName, sTimeOutRegValueName, 10000);
		}

	   /// <summary>
	   /// Starts one thread per host that matches eMode, is alive and has no ping yet (-1), then
	   /// waits for all of them together within m_PingTimeOut. Hosts that already have a ping keep
	   /// it until Reset.
	   /// </summary>
	   private void MeasureHosts(eDBExecutionMode eMode)
		{
			Host pHost = null;
			
			List<Thread> PingThreadList = new List<Thread>();
			
			// Ping all hosts, and store pings in Hosts[i].nPing
			 for (int i = 0; i < this.m_plHosts.Count; i++)
			{
				pHost = this.m_plHosts[i];
				// Ping any hosts that aren't already pinged	
				// and don't ping hosts that are dead
				if ((pHost.GetDBExecutionMode() & eMode) > 0 && !pHost.IsDead() && pHost.GetPing() == -1)
				{
					//keep track of each ping
                    ParameterizedThreadStart threadStart = new ParameterizedThreadStart(PingThread);
					Thread pingThread = new Thread(threadStart);
					//Name this thread so that we can see it in the debugger
					pingThread.Name = "Ping: " + pHost.GetHostname() + ":" + pHost.GetPort();
					// Only started threads are listed, so the wait loop below joins exactly the
					// threads that are running.
					PingThreadList.Add(pingThread);
					pingThread.Start(pHost);
				}      
			}

			// Get absolute wait time for us to allow the threads to run
			int threadWaitTimeLeftRegistry = m_PingTimeOut;

			// Wait for all threads to get their answer.
            Stopwatch threadTimer = new Stopwatch();
			threadTimer.Start();

            // Every join uses whatever is left of one shared budget. With a 10000 ms budget, if
            // the first thread takes 7000 ms the second gets 3000 ms, and once the budget is spent
            // the later joins get 0 and only succeed if their thread has already finished.
            for (int i = 0; i < PingThreadList.Count; i++)
			{
				// if we don't get and answer from the thread within
				// threadWaitTimeLeftRegistry milliseconds, kill it;
				if (PingThreadList[i].Join(threadWaitTimeLeftRegistry) == false)
				{
					// A thread that is aborted here never records its ping, so its host stays at
					// -1.
					PingThreadList[i].Abort();
				}
				// Calculate a new timout to use to see how much time is left a 
				// synchronized wait.
				threadWaitTimeLeftRegistry = Math.Max((int)(m_PingTimeOut - threadTimer.ElapsedMilliseconds), 0);
			}
		}

  
		/// <summary>
		/// Disposes every host, and so closes every cached proxy. The list is not cleared, so these
		/// Host objects remain reachable through GetHost after Dispose.
		/// </summary>
		protected virtual void Dispose(bool disposing)
		{
			// The hosts are released on both the dispose and the finalize path.
			if (m_plHosts != null)
			{
				for (int i = 0; i < m_plHosts.Count; i++)
				{
					Host pHost = m_plHosts[i];
					if (pHost != null)
					{
						pHost.Dispose();
					} 
				}
			}
		} 

		public void Dispose()
		{
			Dispose(true);
            // Take yourself off the Finalization queue 
            GC.SuppressFinalize(this);
		} 



        //--------------------------------------------------------------
        //@cmember Gets the first host that isn't unresponsive.
        //@parm - none
        //@rdesc - the Host
        public KSMSQueryProxy GetProxy()
        {
            return this.GetProxy(eDBExecutionMode.eDBExecutionModeAny);
        }

        public KSMSQueryProxy GetProxy(eDBExecutionMode eMode)
        {
            // May connect, or reconnect, through Host.GetProxy; GetHost throws when no live host
            // supports eMode.
            return this.GetHost(eMode).GetProxy();
        }

        //--------------------------------------------------------------
        //@cmember Gets the host type from the collection.
        //@parm int|nIndex|the index of the host you want.
        //@rdesc Returns the host that you requested.
        public Host GetHost(int nIndex) 
		{
			return (Host)this.m_plHosts[nIndex];
		}

        //--------------------------------------------------------------
        //@cmember Gets the first host that isn't unresponsive.
        //@parm - none
        //@rdesc - the Host
        public Host GetHost(eDBExecutionMode eMode) 
		{
			// -1 means pick the fastest live host instead of taking a fixed index.
			return this.GetHost(eMode,-1);
		}

		//--------------------------------------------------------------
		//@cmember Gets the first host that isn't unresponsive.
		//@parm - none
		//@rdesc - the Host
		public Host GetHost(eDBExecutionMode eMode, int nHostIndex) 
		{
			// Any other value is taken as a plain list index, with no check on mode or dead state.
			if (nHostIndex == -1)
			{
				// Pinging is skipped when every candidate already has a ping, so the cost of
				// MeasureHosts only comes up after Reset or for hosts added later.
				bool bMeasureHosts = false;
                Host pHost;

				// See if we have to measure hosts
                for (int i = 0; i < this.GetHostCount(); i++)
				{
                    pHost = (Host)this.m_plHosts[i];
                    if ((pHost.GetDBExecutionMode() & eMode) > 0 && !pHost.IsDead() && pHost.GetPing() == -1)
					{
						bMeasureHosts = true;
						break;
					}
				}
				if (bMeasureHosts)
				{
					// Measure pings of all hosts
					this.MeasureHosts(eMode);
				}

                // Remove dead hosts
                List<Host> plHosts = new List<Host>();
                for (int i = 0; i < this.GetHostCount(); i++)
                {
                    pHost = (Host)this.m_plHosts[i];
                    // This filter does not look at the ping. A host whose ping timed out and is
                    // still -1 stays a candidate, but CompareByPingTime puts it after every host
                    // with a measured ping.
                    if ((pHost.GetDBExecutionMode() & eMode) > 0 && !pHost.IsDead())
                    {
                        plHosts.Add(pHost);
                    }
                }
                if (plHosts.Count == 0)
                {
                    Exception pEx = new Exception("TODO: No KSMS available that is configured for that mode, or none exists or is unreachable");
                    // Callers read the failure type from Data["KSMS_eExceptionType"]; 3 here
                    // matches the type set by CanTry when no host is available.
                    pEx.Data.Add("KSMS_eExceptionType", 3);
                    throw pEx;
                }
                // Sort out all hosts
                plHosts.Sort(Host.CompareByPingTime);


				//Return the first in the list that isn't dead - they are now sorted by ping
				return plHosts[0];
			}
			else
			{
				//Return the first in the list that matches nHostIndex

				return (Host)this.m_plHosts[nHostIndex];
			}
		}

		//--------------------------------------------------------------
		//@cmember Resets All Hosts
		//@parm - none
		//@rdesc - none
		public void ResetAll() 
		{
			for (int i = 0; i < this.GetHostCount(); i++)
			{
				Host pHost = (Host)this.m_plHosts[i];
				pHost.Reset();
			}
			// Clears the dead flag and the ping of every host, so the next GetHost(mode) pings
			// them all again.
			return;
		}

		//--------------------------------------------------------------
		//@cmember Resets a specific host
		//@parm int|nHostIndex|index of host to reset
		//@rdesc - none
		public void Reset(int nHostIndex) 
		{
			this.m_plHosts[nHostIndex].Reset();
		}

		//--------------------------------------------------------------
		//@cmember Gets the count of hosts.
		//@parm - none
		//@rdesc - the count of hosts.
		public int GetHostCount() 
		{
			return this.m_plHosts.Count;
		}

		//--------------------------------------------------------------
		//@cmember Add a host to the collection. 
		//@parm string|sHostname|the name of the host to add.
		//@parm int|nPort|the port that the host runs on.
		//@parm eDBExecutionMode eMode|the mode this host runs in.
		//@rdesc - String containing a chunk of Host
		public void AddHost(string sHostname, int nPort, eDBExecutionMode eMode, string sInstance)
		{
			this.m_plHosts.Add(new Host(sHostname, nPort, eMode, sInstance));
		}

		//--------------------------------------------------------------
		//@cmember Remove the host from the collection.
		//@parm int|nIndex|the index of the host to remove.
		//@rdesc - none.
		public void RemoveHost(int nIndex)
		{
			this.m_plHosts.RemoveAt(nIndex);
		}

		//--------------------------------------------------------------
		//@cmember Moves a host.
		//@parm int|nFrom|the index of the host you want to move.
		//@parm int|nTo|the new index of the host after the move.
		//@rdesc - none.
		public void MoveHost(int nFrom, int nTo) 
		{
			Host temp = (Host)this.GetHost(nFrom);
			this.RemoveHost(nFrom);
			// Inserts after the removal, so nTo is an index into the list that is one shorter.
			// Moving 0 to 2 in [A,B,C] gives [B,C,A].
			this.m_plHosts.Insert(nTo, temp);
		}

		//--------------------------------------------------------------
		//@cmember
		/* 
		* See if it's at all possible to try, that we have at least one working
		* host.
		*/
		public bool CanTry(eDBExecutionMode eMode) 
		{
			// Only checks for a live host with a matching mode; ping state is not looked at.
			if (this.m_plHosts.Count == 0)
			{
				return false;
			}

			Host pHost = null;
			for (int i = 0; i < this.GetHostCount(); i++)
			{
				pHost = (Host)this.m_plHosts[i];
				if ((pHost.GetDBExecutionMode() & eMode) > 0)
				{
					if (!pHost.IsDead()) 
					{
						return true;
					}
				}
			}

			return false;
		}

		/// <summary>
		/// rfEx goes in as the last error, if any, and comes out tagged when false is returned. It
		/// is left unchanged when true is returned.
		/// </summary>
		public bool CanTry(eDBExecutionMode eMode, ref Exception rfEx) 
		{
			if (this.m_plHosts.Count == 0)
			{
				rfEx = new Exception("No hosts defined");
				return false;
			}

			Host pHost = null;
			for (int i = 0; i < this.GetHostCount(); i++)
			{
				pHost = (Host)this.m_plHosts[i];
				if ((pHost.GetDBExecutionMode() & eMode) > 0)
				{
					if (!pHost.IsDead()) 
					{
						return true;
					}
				}
			}

            // Here we return either SERVER_COMMUNICATION_FAILED_CONTINUE_WITH_LOCAL or 
            // INTERNAL - depending on ffEx.
            if (rfEx != null && rfEx.GetType() == typeof(FaultException))
            {
               	// Data.Add throws if the key is already present, so passing the same
               	// FaultException in here twice would fail on this line.
               	rfEx.Data.Add("KSMS_eExceptionType", 5);
                return false;
            }
            else 
            {
                // We didn't get a special exception from Proxy or TDA.
                rfEx = new Exception("Internal: No hosts available in the current application mode");
               	rfEx.Data.Add("KSMS_eExceptionType", 3);
                return false;
            } 
		}        

		/// <summary>
		/// Marks the host dead and closes its proxy. The exception is tagged with this host's name
		/// so that callers can tell which host failed.
		/// </summary>
		public void TryFailed(Host pHost, Exception pEx)
		{
			if (pHost != null)
			{
                // Add hostname to exception
                if (pEx != null)
                {
                    // remove old data (workaround for different hosts)
                    if (pEx.Data.Contains("KSMS_hostname"))
                    {
                        // An exception passed in again after a retry on another host would
                        // otherwise already hold a name, and Data.Add would throw on the duplicate
                        // key.
                        pEx.Data.Remove("KSMS_hostname");
                    }
                    // add new data
                    if (!string.IsNullOrEmpty(pHost.GetHostname()))
                    {
                        pEx.Data.Add("KSMS_hostname", pHost.GetHostname());
                    }

                }
				pHost.Demote();
			}
		}
	}
}
