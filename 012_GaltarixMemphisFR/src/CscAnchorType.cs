/*
 * Lists anchor kinds as integer codes: none, lines, corners, a cross, T shapes, box and blob at 0
 * through 13, then text at 50.
 */
namespace Galtarix.Memphis.FR
{
	//============================================================================
	public enum CscAnchorType
	{
		CscATNone                = 0,
		CscATHorizontalLine      = 1,
		CscATVerticalLine        = 2,
		CscATCornerUpperLeft     = 3,
		CscATCornerLowerLeft     = 4,
		CscATCornerUpperRight    = 5,
		CscATCornerLowerRight    = 6,
		CscATCross               = 7,
		CscATTLeft               = 8,
		CscATTUpper              = 9,
		CscATTLower              = 10,
		CscATTRight              = 11,
		CscATBox                 = 12,
		CscATBlob                = 13,
		CscATText                = 50,
	}
}
