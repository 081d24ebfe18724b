/*
 * Receives callbacks from a COM event source and forwards each to a .NET delegate field. The event
 * provider creates one helper per handler, sets exactly one delegate and stores the Advise cookie
 * in m_dwCookie; any callback whose delegate is null returns without effect.
 */
namespace Galtarix.Memphis.FR
{
	//============================================================================
	[System.Runtime.InteropServices.TypeLibType(System.Runtime.InteropServices.TypeLibTypeFlags.FHidden)]
	[System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
	public sealed class _IMpsOCRFREvents_SinkHelper : _IMpsOCRFREvents
	{
		//------------------------------------------------------------------------
		// Publics SinkHelper Fields.
		//------------------------------------------------------------------------
		public	_IMpsOCRFREvents_ReportRecognizedRectEventHandler	m_ReportRecognizedRectDelegate	= null;
		public	_IMpsOCRFREvents_ReportPercentageEventHandler		m_ReportPercentageDelegate = null;
		public	_IMpsOCRFREvents_ReportRecognizerTipEventHandler	m_ReportRecognizerTipDelegate = null;
		public	_IMpsOCRFREvents_StartPageProcessingEventHandler	m_StartPageProcessingDelegate = null;
		public	_IMpsOCRFREvents_EndPageProcessingEventHandler		m_EndPageProcessingDelegate = null;
		public	_IMpsOCRFREvents_TransformationMadeEventHandler		m_TransformationMadeDelegate = null;
		/// <summary>
		/// Advise cookie written by the provider after advising this helper and read back when it
		/// calls Unadvise.
		/// </summary>
		public	int m_dwCookie														= 0;
	

		//------------------------------------------------------------------------
		// Public SinkHelper Methods.
		//------------------------------------------------------------------------
		
		//------------------------------------------------------------------------

		public void ReportRecognizedRect(int a, int b, int c, int d, int e, ref bool f)
		{
			// f is forwarded by reference, so whatever the handler assigns reaches the COM caller;
			// with no handler it comes back unchanged.
			if (m_ReportRecognizedRectDelegate != null)
				m_ReportRecognizedRectDelegate(a, b, c, d, e, ref f);

			return;
		}

		public void ReportPercentage(int a, ref bool b)
		{
			if (m_ReportPercentageDelegate != null)
				m_ReportPercentageDelegate(a, ref b);

			return;
		}

		public void ReportRecognizerTip(string a, ref bool b)
		{
			if (m_ReportRecognizerTipDelegate != null)
				m_ReportRecognizerTipDelegate(a, ref b);

			return;
		}

		public void StartPageProcessing(int a, int b, ref bool c)
		{
			if (m_StartPageProcessingDelegate != null)
				m_StartPageProcessingDelegate(a, b, ref c);

			return;
		}

		public void EndPageProcessing(int a, int b, ref bool c)
		{
			if (m_EndPageProcessingDelegate != null)
				m_EndPageProcessingDelegate(a, b, ref c);

			return;
		}

		/// <summary>
		/// Unlike the other callbacks this one has no ref argument, so the handler cannot hand a
		/// value back.
		/// </summary>
		public void TransformationMade(MpsFRRotationType	a, bool b, bool	c)
		{
			if (m_TransformationMadeDelegate != null)
				m_TransformationMadeDelegate(a, b, c);

			return;
		}

		/// <summary>
		/// Internal, so helpers are created only within this assembly, as the event provider does.
		/// </summary>
		internal _IMpsOCRFREvents_SinkHelper()
		{
		}
	}
}
