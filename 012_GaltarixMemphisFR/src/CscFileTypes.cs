/*
 * Four file type codes, numbered 0 to 3 in declaration order.
 */
namespace Galtarix.Memphis.FR
{
	//============================================================================
	public enum CscFileTypes
	{
		CscMSWord     = 0,
		CscAscii      = 1,
		CscTiff       = 2,
		CscPDF        = 3,
	}
}
