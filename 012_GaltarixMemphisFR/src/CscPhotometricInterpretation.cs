/*
 * Photometric interpretation codes; the numbering skips 4 and 5, so YCbCr takes the value 6.
 */
namespace Galtarix.Memphis.FR
{
	//============================================================================
	public enum CscPhotometricInterpretation
	{
		CscPhotometricMinIsWhite     = 0,
		CscPhotometricMinIsBlack     = 1,
		CscPhotometricRGB            = 2,
		CscPhotometricPALETTE        = 3,
		CscPhotometricYCBCR          = 6,
	}
}
