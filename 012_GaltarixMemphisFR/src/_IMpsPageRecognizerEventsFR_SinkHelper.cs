/*
 * Implements the page recognizer event interface as a COM sink that relays each callback to the
 * matching delegate field when it is set. The provider gives each helper one delegate and its
 * Advise cookie, so callbacks for the other four events find null and simply return.
 */
namespace Galtarix.Memphis.FR
{
	//============================================================================
	[System.Runtime.InteropServices.TypeLibType(System.Runtime.InteropServices.TypeLibTypeFlags.FHidden)]
	[System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
	public sealed class _IMpsPageRecognizerEventsFR_SinkHelper : _IMpsPageRecognizerEventsFR
	{
		//------------------------------------------------------------------------
		// Publics SinkHelper Fields.
		//------------------------------------------------------------------------
		public	_IMpsPageRecognizerEventsFR_OnStartPageProcessingEventHandler	m_OnStartPageProcessingDelegate		= null;
		public	_IMpsPageRecognizerEventsFR_OnEndPageProcessingEventHandler     m_OnEndPageProcessingDelegate		= null;
		public	_IMpsPageRecognizerEventsFR_OnReportRecognizedRectEventHandler  m_OnReportRecognizedRectDelegate	= null;
		public	_IMpsPageRecognizerEventsFR_OnReportPercentageEventHandler      m_OnReportPercentageDelegate		= null;
		public	_IMpsPageRecognizerEventsFR_OnRotateEventHandler		        m_OnRotateDelegate					= null;
		/// <summary>
		/// Cookie from Advise for this helper, read by the provider when it calls Unadvise.
		/// </summary>
		public	int m_dwCookie														= 0;

		//------------------------------------------------------------------------
		// Public SinkHelper Methods.
		//------------------------------------------------------------------------
		
		//------------------------------------------------------------------------
		public void OnStartPageProcessing(int a, int b, ref bool c)
		{
			// c is passed on by reference, so the handler's assignment is returned to the event
			// source; without a handler it stays as received.
			if (m_OnStartPageProcessingDelegate != null)
				m_OnStartPageProcessingDelegate(a, b, ref c);

			return;
		}

		//------------------------------------------------------------------------
		public void OnEndPageProcessing(int a, int b, ref bool c)
		{
			if (m_OnEndPageProcessingDelegate != null)
				m_OnEndPageProcessingDelegate(a, b, ref c);

			return;
		}

		//------------------------------------------------------------------------
		public void OnReportRecognizedRect(int a, int b, int c, int d, int e, ref bool f)
		{
			// f travels by reference in the same way, letting the handler send a value back for
			// each reported rectangle.
			if (m_OnReportRecognizedRectDelegate != null)
				m_OnReportRecognizedRectDelegate(a, b, c, d, e, ref f);

			return;
		}

		//------------------------------------------------------------------------
		public void OnReportPercentage(int a, ref bool b)
		{
			// b is forwarded by reference, so the handler can change the value returned with each
			// percentage report.
			if (m_OnReportPercentageDelegate != null)
				m_OnReportPercentageDelegate(a, ref b);

			return;
		}

		//------------------------------------------------------------------------
		public void OnRotate(int a, MpsRotationType b, ref bool c, ref bool d)
		{
			// Both c and d are passed by reference, so the handler can send two values back; both
			// stay unchanged when no handler is set.
			if (m_OnRotateDelegate != null)
				m_OnRotateDelegate(a, b, ref c, ref d);

			return;
		}

		//------------------------------------------------------------------------
		internal _IMpsPageRecognizerEventsFR_SinkHelper()
		{
		}

	}
}
