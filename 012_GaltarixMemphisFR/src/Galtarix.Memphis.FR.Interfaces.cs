// The interop types that this slice's sink helpers and event providers name but that are not in it:
// the two outgoing event interfaces, their _Event interfaces, the handler delegates and two enums,
// each with only the members that the classes here declare.
namespace Galtarix.Memphis.FR
{
	//============================================================================
	public enum MpsRotationType
	{
	}

	/// <summary>
	/// Distinct from MpsRotationType, and taken only by TransformationMade and its delegate. It
	/// declares no named values, so 0 is its default and any other value has to be cast in.
	/// </summary>
	public enum MpsFRRotationType
	{
	}

	//============================================================================
	public interface _IMpsOCRFREvents
	{
		/// <summary>
		/// Each ref bool lets the implementer write a value that the caller reads after the call
		/// returns.
		/// </summary>
		void ReportRecognizedRect(int a, int b, int c, int d, int e, ref bool f);
		void ReportPercentage(int a, ref bool b);
		void ReportRecognizerTip(string a, ref bool b);
		void StartPageProcessing(int a, int b, ref bool c);
		void EndPageProcessing(int a, int b, ref bool c);
		/// <summary>
		/// Unlike the other members of this interface, this one has no ref parameter, so nothing
		/// flows back to the caller.
		/// </summary>
		void TransformationMade(MpsFRRotationType a, bool b, bool c);
	}

	public interface _IMpsOCRFREvents_Event
	{
	}

	/// <summary>
	/// Each delegate repeats its interface method's parameter list exactly, ref modifiers included,
	/// so one method signature fits both.
	/// </summary>
	public delegate void _IMpsOCRFREvents_ReportRecognizedRectEventHandler(int a, int b, int c, int d, int e, ref bool f);
	public delegate void _IMpsOCRFREvents_ReportPercentageEventHandler(int a, ref bool b);
	public delegate void _IMpsOCRFREvents_ReportRecognizerTipEventHandler(string a, ref bool b);
	public delegate void _IMpsOCRFREvents_StartPageProcessingEventHandler(int a, int b, ref bool c);
	public delegate void _IMpsOCRFREvents_EndPageProcessingEventHandler(int a, int b, ref bool c);
	public delegate void _IMpsOCRFREvents_TransformationMadeEventHandler(MpsFRRotationType a, bool b, bool c);

	//============================================================================
	public interface _IMpsPageRecognizerEventsFR
	{
		/// <summary>
		/// The first four members take the same parameter lists as StartPageProcessing,
		/// EndPageProcessing, ReportRecognizedRect and ReportPercentage in _IMpsOCRFREvents.
		/// </summary>
		void OnStartPageProcessing(int a, int b, ref bool c);
		void OnEndPageProcessing(int a, int b, ref bool c);
		void OnReportRecognizedRect(int a, int b, int c, int d, int e, ref bool f);
		void OnReportPercentage(int a, ref bool b);
		/// <summary>
		/// This is the only member with two ref bool parameters. It takes MpsRotationType, which
		/// does not convert implicitly to MpsFRRotationType.
		/// </summary>
		void OnRotate(int a, MpsRotationType b, ref bool c, ref bool d);
	}

	public interface _IMpsPageRecognizerEventsFR_Event
	{
	}

	public delegate void _IMpsPageRecognizerEventsFR_OnStartPageProcessingEventHandler(int a, int b, ref bool c);
	public delegate void _IMpsPageRecognizerEventsFR_OnEndPageProcessingEventHandler(int a, int b, ref bool c);
	public delegate void _IMpsPageRecognizerEventsFR_OnReportRecognizedRectEventHandler(int a, int b, int c, int d, int e, ref bool f);
	public delegate void _IMpsPageRecognizerEventsFR_OnReportPercentageEventHandler(int a, ref bool b);
	/// <summary>
	/// Matches OnRotate, so both ref flags that a handler writes reach the caller.
	/// </summary>
	public delegate void _IMpsPageRecognizerEventsFR_OnRotateEventHandler(int a, MpsRotationType b, ref bool c, ref bool d);
}
