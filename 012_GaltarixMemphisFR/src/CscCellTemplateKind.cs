/*
 * Separates normal cell templates, value 0, from anchor templates, value 1.
 */
namespace Galtarix.Memphis.FR
{
	//============================================================================
	public enum CscCellTemplateKind
	{
		CscCTTNormal      = 0,
		CscCCTTAnchor     = 1,
	}
}
