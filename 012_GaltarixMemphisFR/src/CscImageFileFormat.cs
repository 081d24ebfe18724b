/*
 * Image file format codes from 0 to 16: an unknown or default value, eight TIFF compression
 * variants, then other raster and document formats.
 */
namespace Galtarix.Memphis.FR
{
	//============================================================================
	public enum CscImageFileFormat
	{
		CscImgFileFormatUnknown             = 0,
		/// <summary>
		/// Equal to CscImgFileFormatUnknown, so the two names compare equal and converting 0 to a
		/// string may give either name.
		/// </summary>
		CscImgFileFormatDefault             = 0,
		CscImgFileFormatTIFFUncompressed    = 1,
		CscImgFileFormatTIFFFaxG3           = 2,
		CscImgFileFormatTIFFFaxG4           = 3,
		CscImgFileFormatTIFFRLE             = 4,
		CscImgFileFormatTIFFLZW             = 5,
		CscImgFileFormatTIFFOJPG            = 6,
		CscImgFileFormatTIFFJPG             = 7,
		CscImgFileFormatTIFFPACKBITS        = 8,
		CscImgFileFormatBMP                 = 9,
		CscImgFileFormatJPG                 = 10,
		CscImgFileFormatPCX                 = 11,
		CscImgFileFormatCALS                = 12,
		CscImgFileFormatPNG                 = 13,
		CscImgFileFormatPDF                 = 14,
		CscImgFileFormatGIF                 = 15,
		CscImgFileFormatDCX                 = 16,
	}
}
