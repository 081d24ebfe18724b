/*
 * Extraction field kinds: empty at 0, then simple field, field group and table at 1 to 3.
 */
namespace Galtarix.Memphis.FR
{
	//============================================================================
	public enum CscExtractionFieldType
	{
		CscFieldTypeEmpty        = 0,
		CscFieldTypeSimpleField  = 1,
		CscFieldTypeFieldGroup   = 2,
		CscFieldTypeTable        = 3,
	}
}
