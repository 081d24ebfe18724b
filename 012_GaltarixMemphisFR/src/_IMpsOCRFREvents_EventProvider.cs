/*
 * Bridges connection-point events from the COM object passed to the constructor into .NET
 * delegates. The first add_ call looks up the connection point through Init; each add_ then
 * creates a fresh sink helper holding only that one delegate, advises it to get its own cookie and
 * keeps it in a list shared by all six events. Each remove_ finds the first helper whose delegate
 * for that event equals the given one, unadvises its cookie and drops it, and removing the last
 * helper of any event releases the connection point so the next add_ starts over. Every add_ and
 * remove_ locks on the provider instance.
 */
namespace Galtarix.Memphis.FR
{
	//============================================================================
	// Event Provider class for interface _IMpsOCRFREvents
	internal sealed partial class _IMpsOCRFREvents_EventProvider : _IMpsOCRFREvents_Event, System.IDisposable
	{
		/// <summary>
		/// Set by the constructor and read only by Init; this class never releases it.
		/// </summary>
		private System.Runtime.InteropServices.ComTypes.IConnectionPointContainer		m_ConnectionPointContainer;
		/// <summary>
		/// One sink helper per registered handler across all six events; null until Init runs and
		/// set back to null when the last helper is removed, which makes a remove_ before any add_
		/// do nothing.
		/// </summary>
		private System.Collections.ArrayList											m_aEventSinkHelpers;
		/// <summary>
		/// Null means not connected: every add_ tests it to decide whether to call Init, and it
		/// returns to null after the release in remove_.
		/// </summary>
		private System.Runtime.InteropServices.ComTypes.IConnectionPoint				m_ConnectionPoint;

		//------------------------------------------------------------------------
		private void Init()
		{
			// Called only from the add_ methods, inside their lock. The GUID goes to
			// FindConnectionPoint as the IID of the outgoing event interface; the point found is
			// stored and a new, empty helper list is created.
			System.Runtime.InteropServices.ComTypes.IConnectionPoint tp = null;
			System.Guid tmp_guid = new System.Guid(0xc5ec89b3, 0xb8e4, 0x4bf4, 0x9a, 0xc1, 0x2c, 0x72, 0x68, 0x34, 0x49, 0xee);
			m_ConnectionPointContainer.FindConnectionPoint(ref tmp_guid, out tp);
			m_ConnectionPoint = tp;
			m_aEventSinkHelpers = new System.Collections.ArrayList();
		}

		//------------------------------------------------------------------------
		public void add_ReportRecognizedRect(_IMpsOCRFREvents_ReportRecognizedRectEventHandler	a)
		{
			// The monitor on this provider keeps Init, the list and the connection point field
			// consistent across threads. A new helper is advised on every call, so adding the same
			// delegate twice gives two helpers with two cookies, and both sinks invoke it. If
			// Advise throws, the helper is never stored and finally still releases the lock.
			System.Threading.Monitor.Enter(this);
			try
			{
				if (m_ConnectionPoint == null)
					Init();

				_IMpsOCRFREvents_SinkHelper tmp_SinkHelper = new _IMpsOCRFREvents_SinkHelper();
				int tmp_Cookie = 0;
				m_ConnectionPoint.Advise(tmp_SinkHelper, out tmp_Cookie);
				// The cookie is kept on the helper itself because remove_ needs it for Unadvise.
				tmp_SinkHelper.m_dwCookie = tmp_Cookie;
				// Only this event's delegate is set; the helper's other callbacks find their
				// delegates null and return without doing anything.
				tmp_SinkHelper.m_ReportRecognizedRectDelegate = a;
				m_aEventSinkHelpers.Add(tmp_SinkHelper);
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}
		
		//------------------------------------------------------------------------
		public void remove_ReportRecognizedRect(_IMpsOCRFREvents_ReportRecognizedRectEventHandler	a)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				// A null list means nothing was added since construction or since the last
				// release, so the call is a no-op; a delegate with no match is ignored the same
				// way.
				if (m_aEventSinkHelpers != null)
				{
					int tmp_nCount = m_aEventSinkHelpers.Count;
					// Matching uses Equals on this event's delegate field only, so helpers for
					// other events never match, and just the first equal helper is removed,
					// leaving any duplicates advised.
					for (int i = 0; i < tmp_nCount; i++)
					{
						_IMpsOCRFREvents_SinkHelper tmp_SinkHelper = (_IMpsOCRFREvents_SinkHelper)m_aEventSinkHelpers[i];
						if (tmp_SinkHelper.m_ReportRecognizedRectDelegate != null && tmp_SinkHelper.m_ReportRecognizedRectDelegate.Equals(a))
						{
							m_aEventSinkHelpers.RemoveAt(i);
							m_ConnectionPoint.Unadvise(tmp_SinkHelper.m_dwCookie);
							// tmp_nCount is the size before removal and spans every event, so 1
							// means the list is now empty. Example: with one ReportPercentage and
							// one StartPageProcessing handler, removing either keeps the
							// connection point; removing the other then sees 1, releases it and
							// nulls both fields so the next add_ calls Init again.
							if (tmp_nCount == 1)
							{
								System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
								m_ConnectionPoint = null;
								m_aEventSinkHelpers = null;
							}
							// Leaving the loop is required: after RemoveAt the list is shorter
							// than tmp_nCount, and it may now be null.
							break;
						}
					}
				}
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}
		
		//------------------------------------------------------------------------
		public void add_ReportPercentage(_IMpsOCRFREvents_ReportPercentageEventHandler	a)
		{
			// Same steps as add_ReportRecognizedRect; the new helper carries only the
			// ReportPercentage delegate and its own cookie.
			System.Threading.Monitor.Enter(this);
			try
			{
				if (m_ConnectionPoint == null)
					Init();

				_IMpsOCRFREvents_SinkHelper tmp_SinkHelper = new _IMpsOCRFREvents_SinkHelper();
				int tmp_Cookie = 0;
				m_ConnectionPoint.Advise(tmp_SinkHelper, out tmp_Cookie);
				tmp_SinkHelper.m_dwCookie = tmp_Cookie;
				tmp_SinkHelper.m_ReportPercentageDelegate = a;
				m_aEventSinkHelpers.Add(tmp_SinkHelper);
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}
		
		//------------------------------------------------------------------------
		public void remove_ReportPercentage(_IMpsOCRFREvents_ReportPercentageEventHandler	a)
		{
			// Same search and release as remove_ReportRecognizedRect, matched against
			// m_ReportPercentageDelegate only.
			System.Threading.Monitor.Enter(this);
			try
			{
				if (m_aEventSinkHelpers != null)
				{
					int tmp_nCount = m_aEventSinkHelpers.Count;
					for (int i = 0; i < tmp_nCount; i++)
					{
						_IMpsOCRFREvents_SinkHelper tmp_SinkHelper = (_IMpsOCRFREvents_SinkHelper)m_aEventSinkHelpers[i];
						if (tmp_SinkHelper.m_ReportPercentageDelegate != null && tmp_SinkHelper.m_ReportPercentageDelegate.Equals(a))
						{
							m_aEventSinkHelpers.RemoveAt(i);
							m_ConnectionPoint.Unadvise(tmp_SinkHelper.m_dwCookie);
							if (tmp_nCount == 1)
							{
								System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
								m_ConnectionPoint = null;
								m_aEventSinkHelpers = null;
							}
							break;
						}
					}
				}
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}
		
		//------------------------------------------------------------------------
		public void add_ReportRecognizerTip(_IMpsOCRFREvents_ReportRecognizerTipEventHandler	a)
		{
			// Same steps as the other add_ methods; the helper carries only the
			// ReportRecognizerTip delegate.
			System.Threading.Monitor.Enter(this);
			try
			{
				if (m_ConnectionPoint == null)
					Init();

				_IMpsOCRFREvents_SinkHelper tmp_SinkHelper = new _IMpsOCRFREvents_SinkHelper();
				int tmp_Cookie = 0;
				m_ConnectionPoint.Advise(tmp_SinkHelper, out tmp_Cookie);
				tmp_SinkHelper.m_dwCookie = tmp_Cookie;
				tmp_SinkHelper.m_ReportRecognizerTipDelegate = a;
				m_aEventSinkHelpers.Add(tmp_SinkHelper);
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}
	
		//------------------------------------------------------------------------
		public void remove_ReportRecognizerTip(_IMpsOCRFREvents_ReportRecognizerTipEventHandler	a)
		{
			// Matches on m_ReportRecognizerTipDelegate; releases the connection point when this
			// was the list's only entry.
			System.Threading.Monitor.Enter(this);
			try
			{
				if (m_aEventSinkHelpers != null)
				{
					int tmp_nCount = m_aEventSinkHelpers.Count;
					for (int i = 0; i < tmp_nCount; i++)
					{
						_IMpsOCRFREvents_SinkHelper tmp_SinkHelper = (_IMpsOCRFREvents_SinkHelper)m_aEventSinkHelpers[i];
						if (tmp_SinkHelper.m_ReportRecognizerTipDelegate != null && tmp_SinkHelper.m_ReportRecognizerTipDelegate.Equals(a))
						{
							m_aEventSinkHelpers.RemoveAt(i);
							m_ConnectionPoint.Unadvise(tmp_SinkHelper.m_dwCookie);
							if (tmp_nCount == 1)
							{
								System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
								m_ConnectionPoint = null;
								m_aEventSinkHelpers = null;
							}
							break;
						}
					}
				}
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}
	
		//------------------------------------------------------------------------
		public void add_StartPageProcessing(_IMpsOCRFREvents_StartPageProcessingEventHandler	a)
		{
			// Advises a separate helper that holds only the StartPageProcessing delegate.
			System.Threading.Monitor.Enter(this);
			try
			{
				if (m_ConnectionPoint == null)
					Init();

				_IMpsOCRFREvents_SinkHelper tmp_SinkHelper = new _IMpsOCRFREvents_SinkHelper();
				int tmp_Cookie = 0;
				m_ConnectionPoint.Advise(tmp_SinkHelper, out tmp_Cookie);
				tmp_SinkHelper.m_dwCookie = tmp_Cookie;
				tmp_SinkHelper.m_StartPageProcessingDelegate = a;
				m_aEventSinkHelpers.Add(tmp_SinkHelper);
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}
	
		//------------------------------------------------------------------------
		public void remove_StartPageProcessing(_IMpsOCRFREvents_StartPageProcessingEventHandler	a)
		{
			// Matches on m_StartPageProcessingDelegate; a null list or no match leaves everything
			// unchanged.
			System.Threading.Monitor.Enter(this);
			try
			{
				if (m_aEventSinkHelpers != null)
				{
					int tmp_nCount = m_aEventSinkHelpers.Count;
					for (int i = 0; i < tmp_nCount; i++)
					{
						_IMpsOCRFREvents_SinkHelper tmp_SinkHelper = (_IMpsOCRFREvents_SinkHelper)m_aEventSinkHelpers[i];
						if (tmp_SinkHelper.m_StartPageProcessingDelegate != null && tmp_SinkHelper.m_StartPageProcessingDelegate.Equals(a))
						{
							m_aEventSinkHelpers.RemoveAt(i);
							m_ConnectionPoint.Unadvise(tmp_SinkHelper.m_dwCookie);
							if (tmp_nCount == 1)
							{
								System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
								m_ConnectionPoint = null;
								m_aEventSinkHelpers = null;
							}
							break;
						}
					}
				}
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}
		
		//------------------------------------------------------------------------
		public void add_EndPageProcessing(_IMpsOCRFREvents_EndPageProcessingEventHandler	a)
		{
			// Advises a separate helper that holds only the EndPageProcessing delegate.
			System.Threading.Monitor.Enter(this);
			try
			{
				if (m_ConnectionPoint == null)
					Init();

				_IMpsOCRFREvents_SinkHelper tmp_SinkHelper = new _IMpsOCRFREvents_SinkHelper();
				int tmp_Cookie = 0;
				m_ConnectionPoint.Advise(tmp_SinkHelper, out tmp_Cookie);
				tmp_SinkHelper.m_dwCookie = tmp_Cookie;
				tmp_SinkHelper.m_EndPageProcessingDelegate = a;
				m_aEventSinkHelpers.Add(tmp_SinkHelper);
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}
		
		//------------------------------------------------------------------------
		public void remove_EndPageProcessing(_IMpsOCRFREvents_EndPageProcessingEventHandler	a)
		{
			// Matches on m_EndPageProcessingDelegate; the release happens only when the removed
			// helper was the last of any event.
			System.Threading.Monitor.Enter(this);
			try
			{
				if (m_aEventSinkHelpers != null)
				{
					int tmp_nCount = m_aEventSinkHelpers.Count;
					for (int i = 0; i < tmp_nCount; i++)
					{
						_IMpsOCRFREvents_SinkHelper tmp_SinkHelper = (_IMpsOCRFREvents_SinkHelper)m_aEventSinkHelpers[i];
						if (tmp_SinkHelper.m_EndPageProcessingDelegate != null && tmp_SinkHelper.m_EndPageProcessingDelegate.Equals(a))
						{
							m_aEventSinkHelpers.RemoveAt(i);
							m_ConnectionPoint.Unadvise(tmp_SinkHelper.m_dwCookie);
							if (tmp_nCount == 1)
							{
								System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
								m_ConnectionPoint = null;
								m_aEventSinkHelpers = null;
							}
							break;
						}
					}
				}
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}
	
		//------------------------------------------------------------------------
		public void add_TransformationMade(_IMpsOCRFREvents_TransformationMadeEventHandler	a)
		{
			// Advises a separate helper that holds only the TransformationMade delegate.
			System.Threading.Monitor.Enter(this);
			try
			{
				if (m_ConnectionPoint == null)
					Init();

				_IMpsOCRFREvents_SinkHelper tmp_SinkHelper = new _IMpsOCRFREvents_SinkHelper();
				int tmp_Cookie = 0;
				m_ConnectionPoint.Advise(tmp_SinkHelper, out tmp_Cookie);
				tmp_SinkHelper.m_dwCookie = tmp_Cookie;
				tmp_SinkHelper.m_TransformationMadeDelegate = a;
				m_aEventSinkHelpers.Add(tmp_SinkHelper);
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}
	
		//------------------------------------------------------------------------
		public void remove_TransformationMade(_IMpsOCRFREvents_TransformationMadeEventHandler	a)
		{
			// Matches on m_TransformationMadeDelegate, removing just the first equal helper.
			System.Threading.Monitor.Enter(this);
			try
			{
				if (m_aEventSinkHelpers != null)
				{
					int tmp_nCount = m_aEventSinkHelpers.Count;
					for (int i = 0; i < tmp_nCount; i++)
					{
						_IMpsOCRFREvents_SinkHelper tmp_SinkHelper = (_IMpsOCRFREvents_SinkHelper)m_aEventSinkHelpers[i];
						if (tmp_SinkHelper.m_TransformationMadeDelegate != null && tmp_SinkHelper.m_TransformationMadeDelegate.Equals(a))
						{
							m_aEventSinkHelpers.RemoveAt(i);
							m_ConnectionPoint.Unadvise(tmp_SinkHelper.m_dwCookie);
							if (tmp_nCount == 1)
							{
								System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
								m_ConnectionPoint = null;
								m_aEventSinkHelpers = null;
							}
							break;
						}
					}
				}
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}

		//------------------------------------------------------------------------
		public _IMpsOCRFREvents_EventProvider(object a)
		{
			// The cast throws InvalidCastException when the object does not implement
			// IConnectionPointContainer; no connection point is looked up until the first add_.
			m_ConnectionPointContainer = (System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)a;
		}
		
		//------------------------------------------------------------------------
		public void Dispose()
		{
			//Finalize();
			System.GC.SuppressFinalize(this);
		}
	}
}
