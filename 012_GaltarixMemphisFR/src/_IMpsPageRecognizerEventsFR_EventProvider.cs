/*
 * Turns connection-point notifications from a COM object into .NET delegate calls for five page
 * recognizer events. Nothing is connected until the first add_ call runs Init, which finds the
 * connection point; after that each add_ advises a new sink helper carrying only its own delegate
 * and records it, with its cookie, in one list shared by all events. A remove_ unadvises the first
 * helper whose delegate for that event is equal, and when that was the list's only entry it
 * releases the connection point and clears both fields. Every add_ and remove_ holds a monitor
 * lock on the provider.
 */
namespace Galtarix.Memphis.FR
{
	//============================================================================
	// Event Provider class for interface _IMpsPageRecognizerEventsFR
	internal sealed partial class _IMpsPageRecognizerEventsFR_EventProvider : _IMpsPageRecognizerEventsFR_Event, System.IDisposable
	{
		/// <summary>
		/// Cast from the constructor argument; Init reads it each time the connection point has to
		/// be found again.
		/// </summary>
		private System.Runtime.InteropServices.ComTypes.IConnectionPointContainer		m_ConnectionPointContainer;
		/// <summary>
		/// Shared by all five events; stays null until Init and goes back to null once its last
		/// helper is removed.
		/// </summary>
		private System.Collections.ArrayList											m_aEventSinkHelpers;
		/// <summary>
		/// Doubles as the connected flag: the add_ methods call Init whenever it is null.
		/// </summary>
		private System.Runtime.InteropServices.ComTypes.IConnectionPoint				m_ConnectionPoint;

		//------------------------------------------------------------------------
		private void Init()
		{
			// The GUID is the IID passed to FindConnectionPoint; Init creates a new, empty list
			// along with the connection point.
			System.Runtime.InteropServices.ComTypes.IConnectionPoint tp = null;
			System.Guid tmp_guid = new System.Guid(0x5f406c6a, 0xe475, 0x49f8, 0x89, 0x99, 0xf3, 0xaf, 0x5b, 0xfd, 0x9b, 0xe3);
			m_ConnectionPointContainer.FindConnectionPoint(ref tmp_guid, out tp);
			m_ConnectionPoint = tp;
			m_aEventSinkHelpers = new System.Collections.ArrayList();
		}

		//------------------------------------------------------------------------
		public void add_OnStartPageProcessing(_IMpsPageRecognizerEventsFR_OnStartPageProcessingEventHandler	a)
		{
			// The monitor on this provider serializes this method with every other add_ and
			// remove_. Each call advises its own helper, so registering one delegate twice
			// produces two sinks with separate cookies, and each needs its own remove_.
			System.Threading.Monitor.Enter(this);
			try
			{
				if (m_ConnectionPoint == null)
					Init();

				_IMpsPageRecognizerEventsFR_SinkHelper tmp_SinkHelper = new _IMpsPageRecognizerEventsFR_SinkHelper();
				int tmp_Cookie = 0;
				m_ConnectionPoint.Advise(tmp_SinkHelper, out tmp_Cookie);
				// The cookie goes on the helper so remove_ can pass it to Unadvise later.
				tmp_SinkHelper.m_dwCookie = tmp_Cookie;
				tmp_SinkHelper.m_OnStartPageProcessingDelegate = a;
				m_aEventSinkHelpers.Add(tmp_SinkHelper);
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}

		//------------------------------------------------------------------------
		public void remove_OnStartPageProcessing(_IMpsPageRecognizerEventsFR_OnStartPageProcessingEventHandler	a)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				// Returns without doing anything when no helpers exist or no helper's
				// OnStartPageProcessing delegate equals the argument.
				if (m_aEventSinkHelpers != null)
				{
					int tmp_nCount = m_aEventSinkHelpers.Count;
					for (int i = 0; i < tmp_nCount; i++)
					{
						_IMpsPageRecognizerEventsFR_SinkHelper tmp_SinkHelper = (_IMpsPageRecognizerEventsFR_SinkHelper)m_aEventSinkHelpers[i];
						if (tmp_SinkHelper.m_OnStartPageProcessingDelegate != null && tmp_SinkHelper.m_OnStartPageProcessingDelegate.Equals(a))
						{
							m_aEventSinkHelpers.RemoveAt(i);
							m_ConnectionPoint.Unadvise(tmp_SinkHelper.m_dwCookie);
							// The count was taken before RemoveAt and covers all events, so 1
							// means the removed helper was the last of any kind; releasing then
							// forces Init on the next add_.
							if (tmp_nCount == 1)
							{
								System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
								m_ConnectionPoint = null;
								m_aEventSinkHelpers = null;
							}
							// Leaving the loop is needed because the list has shrunk below
							// tmp_nCount and may even have been set to null.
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
		public void add_OnEndPageProcessing(_IMpsPageRecognizerEventsFR_OnEndPageProcessingEventHandler	a)
		{
			// Same steps as add_OnStartPageProcessing, with only the OnEndPageProcessing delegate
			// on the new helper.
			System.Threading.Monitor.Enter(this);
			try
			{
				if (m_ConnectionPoint == null)
					Init();

				_IMpsPageRecognizerEventsFR_SinkHelper tmp_SinkHelper = new _IMpsPageRecognizerEventsFR_SinkHelper();
				int tmp_Cookie = 0;
				m_ConnectionPoint.Advise(tmp_SinkHelper, out tmp_Cookie);
				tmp_SinkHelper.m_dwCookie = tmp_Cookie;
				tmp_SinkHelper.m_OnEndPageProcessingDelegate = a;
				m_aEventSinkHelpers.Add(tmp_SinkHelper);
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}

		//------------------------------------------------------------------------
		public void remove_OnEndPageProcessing(_IMpsPageRecognizerEventsFR_OnEndPageProcessingEventHandler	a)
		{
			// Matches on m_OnEndPageProcessingDelegate and removes just the first equal helper.
			System.Threading.Monitor.Enter(this);
			try
			{
				if (m_aEventSinkHelpers != null)
				{
					int tmp_nCount = m_aEventSinkHelpers.Count;
					for (int i = 0; i < tmp_nCount; i++)
					{
						_IMpsPageRecognizerEventsFR_SinkHelper tmp_SinkHelper = (_IMpsPageRecognizerEventsFR_SinkHelper)m_aEventSinkHelpers[i];
						if (tmp_SinkHelper.m_OnEndPageProcessingDelegate != null && tmp_SinkHelper.m_OnEndPageProcessingDelegate.Equals(a))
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
		public void add_OnReportRecognizedRect(_IMpsPageRecognizerEventsFR_OnReportRecognizedRectEventHandler	a)
		{
			// Advises a separate helper holding only the OnReportRecognizedRect delegate.
			System.Threading.Monitor.Enter(this);
			try
			{
				if (m_ConnectionPoint == null)
					Init();

				_IMpsPageRecognizerEventsFR_SinkHelper tmp_SinkHelper = new _IMpsPageRecognizerEventsFR_SinkHelper();
				int tmp_Cookie = 0;
				m_ConnectionPoint.Advise(tmp_SinkHelper, out tmp_Cookie);
				tmp_SinkHelper.m_dwCookie = tmp_Cookie;
				tmp_SinkHelper.m_OnReportRecognizedRectDelegate = a;
				m_aEventSinkHelpers.Add(tmp_SinkHelper);
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}

		//------------------------------------------------------------------------
		public void remove_OnReportRecognizedRect(_IMpsPageRecognizerEventsFR_OnReportRecognizedRectEventHandler	a)
		{
			// Matches on m_OnReportRecognizedRectDelegate; a null list or no match changes
			// nothing.
			System.Threading.Monitor.Enter(this);
			try
			{
				if (m_aEventSinkHelpers != null)
				{
					int tmp_nCount = m_aEventSinkHelpers.Count;
					for (int i = 0; i < tmp_nCount; i++)
					{
						_IMpsPageRecognizerEventsFR_SinkHelper tmp_SinkHelper = (_IMpsPageRecognizerEventsFR_SinkHelper)m_aEventSinkHelpers[i];
						if (tmp_SinkHelper.m_OnReportRecognizedRectDelegate != null && tmp_SinkHelper.m_OnReportRecognizedRectDelegate.Equals(a))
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
		public void add_OnReportPercentage(_IMpsPageRecognizerEventsFR_OnReportPercentageEventHandler	a)
		{
			// Advises a separate helper holding only the OnReportPercentage delegate.
			System.Threading.Monitor.Enter(this);
			try
			{
				if (m_ConnectionPoint == null)
					Init();

				_IMpsPageRecognizerEventsFR_SinkHelper tmp_SinkHelper = new _IMpsPageRecognizerEventsFR_SinkHelper();
				int tmp_Cookie = 0;
				m_ConnectionPoint.Advise(tmp_SinkHelper, out tmp_Cookie);
				tmp_SinkHelper.m_dwCookie = tmp_Cookie;
				tmp_SinkHelper.m_OnReportPercentageDelegate = a;
				m_aEventSinkHelpers.Add(tmp_SinkHelper);
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}

		//------------------------------------------------------------------------
		public void remove_OnReportPercentage(_IMpsPageRecognizerEventsFR_OnReportPercentageEventHandler	a)
		{
			// Matches on m_OnReportPercentageDelegate; releases the connection point only when the
			// list held one entry.
			System.Threading.Monitor.Enter(this);
			try
			{
				if (m_aEventSinkHelpers != null)
				{
					int tmp_nCount = m_aEventSinkHelpers.Count;
					for (int i = 0; i < tmp_nCount; i++)
					{
						_IMpsPageRecognizerEventsFR_SinkHelper tmp_SinkHelper = (_IMpsPageRecognizerEventsFR_SinkHelper)m_aEventSinkHelpers[i];
						if (tmp_SinkHelper.m_OnReportPercentageDelegate != null && tmp_SinkHelper.m_OnReportPercentageDelegate.Equals(a))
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
		public void add_OnRotate(_IMpsPageRecognizerEventsFR_OnRotateEventHandler	a)
		{
			// Advises a separate helper holding only the OnRotate delegate.
			System.Threading.Monitor.Enter(this);
			try
			{
				if (m_ConnectionPoint == null)
					Init();

				_IMpsPageRecognizerEventsFR_SinkHelper tmp_SinkHelper = new _IMpsPageRecognizerEventsFR_SinkHelper();
				int tmp_Cookie = 0;
				m_ConnectionPoint.Advise(tmp_SinkHelper, out tmp_Cookie);
				tmp_SinkHelper.m_dwCookie = tmp_Cookie;
				tmp_SinkHelper.m_OnRotateDelegate = a;
				m_aEventSinkHelpers.Add(tmp_SinkHelper);
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}

		//------------------------------------------------------------------------
		public void remove_OnRotate(_IMpsPageRecognizerEventsFR_OnRotateEventHandler	a)
		{
			// Matches on m_OnRotateDelegate, with the same release and early exit as the other
			// remove_ methods.
			System.Threading.Monitor.Enter(this);
			try
			{
				if (m_aEventSinkHelpers != null)
				{
					int tmp_nCount = m_aEventSinkHelpers.Count;
					for (int i = 0; i < tmp_nCount; i++)
					{
						_IMpsPageRecognizerEventsFR_SinkHelper tmp_SinkHelper = (_IMpsPageRecognizerEventsFR_SinkHelper)m_aEventSinkHelpers[i];
						if (tmp_SinkHelper.m_OnRotateDelegate != null && tmp_SinkHelper.m_OnRotateDelegate.Equals(a))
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
		public _IMpsPageRecognizerEventsFR_EventProvider(object a)
		{
			// Throws InvalidCastException if the object is not an IConnectionPointContainer; the
			// connection point itself is found later, on the first add_.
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
