/*
 * Image color formats; each value is a distinct power of two from 1 to 32, and none is zero.
 */
namespace Galtarix.Memphis.FR
{
	//============================================================================
	public enum CscImageColorFormat
	{
		CscImgColFormatBinary     = 1,
		CscImgColFormatGray4      = 2,
		CscImgColFormatGray8      = 4,
		CscImgColFormatGray16     = 8,
		CscImgColFormatRGB24      = 16,
		CscImgColFormatYCBCR      = 32,
	}
}
