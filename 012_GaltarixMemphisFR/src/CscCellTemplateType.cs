/*
 * Cell template content types, numbered 0 to 4: numeric, text, mixed, unknown, any.
 */
namespace Galtarix.Memphis.FR
{
	//============================================================================
	public enum CscCellTemplateType
	{
		CscCTNumeric    = 0,
		CscCTText       = 1,
		CscCTMixed      = 2,
		CscCTUnknown    = 3,
		CscCTAny        = 4,
	}
}
