/*
 * Interactive modes: none at 0, then validation, verification, correction and document review at 1
 * to 4.
 */
namespace Galtarix.Memphis.FR
{
	//============================================================================
	public enum CscInteractiveMode
	{
		CscIMNone               = 0,
		CscIMValidation         = 1,
		CscIMVerification       = 2,
		CscIMCorrection         = 3,
		CscIMDocumentReview     = 4,
	}
}
