/*
 * Declares .NET wrappers for COM classes of a document model, and the enums their members use.
 * Each class is marked ComImport with a CLSID Guid, so `new` on it asks COM to create that object.
 * Every method is virtual extern InternalCall, so the runtime forwards each call to the COM object
 * and runs no managed body. Strings cross as BSTRs and object arguments as COM interface pointers,
 * as the MarshalAs attributes state. No class declares fields, so all state, call-order rules and
 * index checks live on the COM side.
 */
namespace Galtarix.Cascade.XDoc
{
	using System;
	using System.Runtime.CompilerServices;
	using System.Runtime.InteropServices;
	
	/// <summary>
	/// FCanCreate marks the class as creatable, and the Guid is the CLSID used for that.
	/// ClassInterfaceType.None means no extra class interface is generated, so callers work through
	/// the implemented interfaces.
	/// </summary>
	[ComImport, Guid("B84BAFA9-73E6-47D8-BFA5-BADC8F520243"), TypeLibType(TypeLibTypeFlags.FCanCreate), ClassInterface(ClassInterfaceType.None)]
	public class CscCDocPageClass : ICscCDocPage, CscCDocPage{
		/// <summary>
		/// DispId values are the dispatch identities that late-bound (IDispatch) callers use.
		/// Renumbering one would send those calls to a different member.
		/// </summary>
		[DispId(8), MethodImpl(MethodImplOptions.InternalCall)]
		[return: MarshalAs(UnmanagedType.Interface)]
		extern public virtual ICscImage GetImage();
		
		[DispId(9), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void UnloadImage();
		
		[DispId(12), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void Rotate([In] CscXDocRotationTypeEnum RType);
		
		[DispId(13), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void SetImage([In, MarshalAs(UnmanagedType.Interface)] ICscImage pImage);
		
		[DispId(15), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void SetDisplayImage([In, MarshalAs(UnmanagedType.BStr)] string FileName, [In] int PageIndex);
		
		[DispId(16), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool HasDisplayImage();
		
		[DispId(17), MethodImpl(MethodImplOptions.InternalCall)]
		[return: MarshalAs(UnmanagedType.Interface)]
		public virtual extern ICscImage GetDisplayImage();
		
		/// <summary>
		/// TypeLibFunc 0x440 combines the library flags FHidden (0x40) and FNonBrowsable (0x400).
		/// These flags affect only how type-library browsers show the member; they do not stop
		/// calls.
		/// </summary>
		[DispId(29), TypeLibFunc((short)0x440), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool IsLicensePayed([In] int VolumeID);
		
		[DispId(31), MethodImpl(MethodImplOptions.InternalCall)]
		[return: MarshalAs(UnmanagedType.Interface)]
		public virtual extern ICscImage GetBitonalImage([In, MarshalAs(UnmanagedType.Interface)] ICscColorConversion settings);
		
		[DispId(33), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void UnloadSourceImage();
	}
	
	[ComImport, TypeLibType(TypeLibTypeFlags.FCanCreate), Guid("0994730B-1143-4C59-82D0-E5065A880247"), ClassInterface(ClassInterfaceType.None)]
	public class CscCDocPagesClass : ICscCDocPages, CscCDocPages{
		/// <summary>
		/// All three members of this collection carry FHidden. That only hides them from
		/// type-library browsers; managed code can call them normally.
		/// </summary>
		[TypeLibFunc(TypeLibFuncFlags.FHidden), DispId(2), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void Append([In, MarshalAs(UnmanagedType.Interface)] CscCDocPage pPage);
		
		[TypeLibFunc(TypeLibFuncFlags.FHidden), DispId(3), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void Remove([In] int Index);
		
		[TypeLibFunc(TypeLibFuncFlags.FHidden), DispId(4), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void Insert([In, MarshalAs(UnmanagedType.Interface)] CscCDocPage pPage, [In] int Index);
	}
	
	[ComImport, TypeLibType(TypeLibTypeFlags.FCanCreate), ClassInterface(ClassInterfaceType.None), Guid("3CF94E43-3767-4205-A478-311ACB0AF2B2")]
	public class CscCDocSourceFileClass : ICscCDocSourceFile, CscCDocSourceFile{
		[DispId(10), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void AddExternalFileReference([MarshalAs(UnmanagedType.BStr)] string FileName, [MarshalAs(UnmanagedType.BStr)] string FileType, [MarshalAs(UnmanagedType.BStr)] string Description);
		
		[DispId(12), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void GetExternalFileReferenceByIndex(int Index, [Out, MarshalAs(UnmanagedType.BStr)] out string FileName, [Out, MarshalAs(UnmanagedType.BStr)] out string FileType, [Out, MarshalAs(UnmanagedType.BStr)] out string Description);
		
		[DispId(13), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool GetExternalFileReferenceByType([MarshalAs(UnmanagedType.BStr)] string FileType, ref int Index, [MarshalAs(UnmanagedType.BStr)] ref string FileName, [MarshalAs(UnmanagedType.BStr)] ref string Description);
		
		[DispId(14), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void DeleteExternalFileReference(int Index);
		
		[DispId(15), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void ClearExternalFileReferences();
	}
	
	[ComImport, ClassInterface(ClassInterfaceType.None), Guid("76B07E64-2A9F-456A-AA4B-E6720B72E14D"), TypeLibType(TypeLibTypeFlags.FCanCreate)]
	public class CscCDocSourceFilesClass : ICscCDocSourceFiles, CscCDocSourceFiles{
		[DispId(1), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern int AppendFile([In, MarshalAs(UnmanagedType.BStr)] string FileName, [In, MarshalAs(UnmanagedType.BStr)] string FileType);
		
		[DispId(2), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void AppendText([In, MarshalAs(UnmanagedType.BStr)] string Text);
		
		[TypeLibFunc(TypeLibFuncFlags.FHidden), DispId(3), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void _InsertFile([In, MarshalAs(UnmanagedType.BStr)] string FileName, [In, MarshalAs(UnmanagedType.BStr)] string FileType, [In] int Index);
		
		[TypeLibFunc(TypeLibFuncFlags.FHidden), DispId(4), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void _InsertText([In, MarshalAs(UnmanagedType.BStr)] string Text, [In] int Index);
		
		[DispId(5), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void Move([In] int FromIndex, [In] int ToIndex);
		
		[DispId(6), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void Remove([In] int Index);
		
		[DispId(8), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void Clear();
	}
	
	[ComImport, Guid("2DD7A622-4395-46AD-B4A9-53EA07801BB8"), TypeLibType(TypeLibTypeFlags.FCanCreate), ClassInterface(ClassInterfaceType.None)]
	public class CscCDocumentClass : ICscCDocument, CscCDocument{
		[DispId(1), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void Load([In, MarshalAs(UnmanagedType.BStr)] string FileName);
		
		[DispId(2), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void Save([In, MarshalAs(UnmanagedType.BStr)] string FileName);
		
		[DispId(6), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void UnloadImages();
		
		[DispId(7), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool FileTimeModified();
		
		[DispId(8), MethodImpl(MethodImplOptions.InternalCall), TypeLibFunc(TypeLibFuncFlags.FHidden)]
		public virtual extern void ReplaceSourceFile([In, MarshalAs(UnmanagedType.BStr)] string path, [In, MarshalAs(UnmanagedType.BStr)] string FileType, [In] int PageIndex, [In] int PageOffsetInMulitTIFF);
	}
	
	[ComImport, ClassInterface(ClassInterfaceType.None), Guid("B58F57F9-4AE9-45D4-B23D-93C03D00FD1B"), TypeLibType(TypeLibTypeFlags.FCanCreate)]
	public class CscDocumentReviewClass : ICscDocumentReview, CscDocumentReview{
		[DispId(6), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void MarkDocumentAsFailed([In, MarshalAs(UnmanagedType.BStr)] string ErrorMessage, [In] bool AllowConfirm);
	}
	
	[ComImport, Guid("4CF5A181-58E0-47EB-8878-384D14EC6B2A"), TypeLibType(TypeLibTypeFlags.FCanCreate), ClassInterface(ClassInterfaceType.None)]
	public class CscDocumentReviewRuleFailuresClass : ICscDocumentReviewRuleFailures, CscDocumentReviewRuleFailures{
		[DispId(1), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void Add([In, MarshalAs(UnmanagedType.BStr)] string Description, [In] bool ConfirmAllowed);
		
		[DispId(2), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void Remove([In] int Index);
		
		[DispId(5), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void Clear();
	}
	
	[ComImport, ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate), Guid("81CAA875-CCA1-9011-AB06-551B2D7B878A")]
	public class CscUsrStatisticClass : ICscUsrStatistic, CscUsrStatistic{
		/// <summary>
		/// The argument type is an enum or struct declared outside this file. It is passed by value
		/// with the In direction only.
		/// </summary>
		[DispId(6), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void Reset([In] CscXDocModuleStatistic newVal);
	}
	
	[ComImport, Guid("7F219314-8864-4EDB-A936-9F8DB5B4CC81"), TypeLibType(TypeLibTypeFlags.FCanCreate), ClassInterface(ClassInterfaceType.None)]
	public class CscUsrStatisticsClass : ICscUsrStatistics, CscUsrStatistics{
		[DispId(2), MethodImpl(MethodImplOptions.InternalCall)]
		[return: MarshalAs(UnmanagedType.Interface)]
		public virtual extern CscUsrStatistic Item([In] int Index);
		
		[DispId(3), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void Add([In, MarshalAs(UnmanagedType.Interface)] CscUsrStatistic pVal);
		
		[DispId(4), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void Update([In] int Index, [In, MarshalAs(UnmanagedType.Interface)] CscUsrStatistic pVal);
	}
	
	[ComImport, ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate), Guid("44A663D2-E8D3-44FF-A7F3-430F0428A1C4")]
	public class CscVerificationItemsClass : ICscXDocVerificationItems, CscVerificationItems{
		/// <summary>
		/// SpecialName together with the get_ prefix marks this as the getter of an indexed
		/// property in the type library. Here it is declared as an ordinary method.
		/// </summary>
		[DispId(2), MethodImpl(MethodImplOptions.InternalCall), SpecialName]
		[return: MarshalAs(UnmanagedType.Interface)]
		public virtual extern ICscXDocVerificationItem get_ItemByIndex(int Index);
		
		[DispId(3), MethodImpl(MethodImplOptions.InternalCall), SpecialName]
		[return: MarshalAs(UnmanagedType.Interface)]
		public virtual extern ICscXDocVerificationItem get_ItemByName([MarshalAs(UnmanagedType.BStr)] string Name);
		
		[DispId(5), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void Add([MarshalAs(UnmanagedType.Interface)] ICscXDocVerificationItem pNewItem, [MarshalAs(UnmanagedType.BStr)] string Name);
		
		[DispId(6), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void Clear();
	}
	
	[ComImport, TypeLibType(TypeLibTypeFlags.FCanCreate), ClassInterface(ClassInterfaceType.None), Guid("B9FA3835-BC11-4EC8-864D-E42AA7EC024E")]
	public class CscXDocAnchorZonesClass : ICscXDocAnchorZones, CscXDocAnchorZones{
		[DispId(1), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void Append([In, MarshalAs(UnmanagedType.Interface)] CscXDocAnchorZone pAnchorZone);
		
		[DispId(3), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void Remove([In] int Index);
		
		[DispId(4), MethodImpl(MethodImplOptions.InternalCall), SpecialName]
		[return: MarshalAs(UnmanagedType.Interface)]
		public virtual extern CscXDocAnchorZone get_ItemByName([In, MarshalAs(UnmanagedType.BStr)] ref string Name);
		
		[DispId(5), MethodImpl(MethodImplOptions.InternalCall), SpecialName]
		public virtual extern bool get_Exists([In, MarshalAs(UnmanagedType.BStr)] string Name);
	}
	
	[ComImport, Guid("924DDCCC-DFED-4001-9DC1-C1D29234B013"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
	public class CscXDocAnnotationsClass : ICscXDocAnnotations, CscXDocAnnotations{
		[DispId(2), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void Add([In, MarshalAs(UnmanagedType.Interface)] CscXDocAnnotation pAnnotation);
		
		[DispId(3), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void Remove([In] int Index);
		
		[DispId(4), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void Clear();
	}
	
	[ComImport, ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate), Guid("D9D0D5EA-F7C8-4ADA-81EF-43D9D5707CB3")]
	public class CscXDocBarcodesClass : ICscXDocBarcodes, CscXDocBarcodes{
		[DispId(1), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void Append([In, MarshalAs(UnmanagedType.Interface)] CscXDocBarcode pBarcode);
		
		[DispId(3), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void Remove([In] int Index);
	}
	
	/// <summary>
	/// The values run from 0 to 13 and then jump to 50. Casting any int from 14 to 49 to this enum
	/// gives a value that Enum.IsDefined rejects.
	/// </summary>
	public enum CscAnchorType
	{
		CscATNone = 0,
		CscATHorizontalLine = 1,
		CscATVerticalLine = 2,
		CscATCornerUpperLeft = 3,
		CscATCornerLowerLeft = 4,
		CscATCornerUpperRight = 5,
		CscATCornerLowerRight = 6,
		CscATCross = 7,
		CscATTLeft = 8,
		CscATTUpper = 9,
		CscATTLower = 10,
		CscATTRight = 11,
		CscATBox = 12,
		CscATBlob = 13,
		CscATText = 50,
	}
	
	public enum CscCellTemplateKind
	{
		CscCTTNormal = 0,
		CscCCTTAnchor = 1,
	}
	
	public enum CscCellTemplateType
	{
		CscCTNumeric = 0,
		CscCTText = 1,
		CscCTMixed = 2,
		CscCTUnknown = 3,
		CscCTAny = 4,
	}
	
	public enum CscExtractionFieldType
	{
		CscFieldTypeEmpty = 0,
		CscFieldTypeSimpleField = 1,
		CscFieldTypeFieldGroup = 2,
		CscFieldTypeTable = 3,
	}
	
	public enum CscFileTypes
	{
		CscMSWord = 0,
		CscAscii = 1,
		CscTiff = 2,
		CscPDF = 3,
	}
	
	/// <summary>
	/// Each member is a distinct power of two, and no member has the value 0. So
	/// default(CscImageColorFormat) is 0, a value that matches no name.
	/// </summary>
	public enum CscImageColorFormat
	{
		CscImgColFormatBinary = 1,
		CscImgColFormatGray4 = 2,
		CscImgColFormatGray8 = 4,
		CscImgColFormatGray16 = 8,
		CscImgColFormatRGB24 = 16,
		CscImgColFormatYCBCR = 32,
	}
	
	/// <summary>
	/// Unknown and Default share the value 0, so code cannot tell them apart. ToString on 0 returns
	/// one of the two names, and which one is not specified.
	/// </summary>
	public enum CscImageFileFormat
	{
		CscImgFileFormatUnknown = 0,
		CscImgFileFormatDefault = 0,
		CscImgFileFormatTIFFUncompressed = 1,
		CscImgFileFormatTIFFFaxG3 = 2,
		CscImgFileFormatTIFFFaxG4 = 3,
		CscImgFileFormatTIFFRLE = 4,
		CscImgFileFormatTIFFLZW = 5,
		CscImgFileFormatTIFFOJPG = 6,
		CscImgFileFormatTIFFJPG = 7,
		CscImgFileFormatTIFFPACKBITS = 8,
		CscImgFileFormatBMP = 9,
		CscImgFileFormatJPG = 10,
		CscImgFileFormatPCX = 11,
		CscImgFileFormatCALS = 12,
		CscImgFileFormatPNG = 13,
		CscImgFileFormatPDF = 14,
		CscImgFileFormatGIF = 15,
		CscImgFileFormatDCX = 16,
	}
	
	public enum CscInteractiveMode
	{
		CscIMNone = 0,
		CscIMValidation = 1,
		CscIMVerification = 2,
		CscIMCorrection = 3,
		CscIMDocumentReview = 4,
	}
	
	/// <summary>
	/// These numbers match the TIFF PhotometricInterpretation codes, which is why 4 and 5 are
	/// skipped and YCbCr is 6.
	/// </summary>
	public enum CscPhotometricInterpretation
	{
		CscPhotometricMinIsWhite = 0,
		CscPhotometricMinIsBlack = 1,
		CscPhotometricRGB = 2,
		CscPhotometricPALETTE = 3,
		CscPhotometricYCBCR = 6,
	}
	
	/// <summary>
	/// These match the TIFF PlanarConfiguration values 1 and 2. No member is 0, so an uninitialized
	/// field of this type holds an undefined value.
	/// </summary>
	public enum CscPlanarConfig
	{
		CscPlanarConfigContig = 1,
		CscPlanarConfigSeparate = 2,
	}
	
	/// <summary>
	/// Every member after Unknown is a separate bit, so values can be ORed together; for example,
	/// FinalResult plus LocalYes is 1 + 8 = 9. The enum has no [Flags] attribute, so ToString
	/// prints such a combination as the number 9.
	/// </summary>
	public enum CscResultType
	{
		CscResultTypeUnknown = 0,
		CscResultTypeFinalResult = 1,
		CscResultTypeWeighted = 2,
		CscResultTypeLocalNo = 4,
		CscResultTypeLocalYes = 8,
		CscResultTypeLocalValid = 16,
		CscResultTypeRedirected = 32,
		CscResultTypeDefault = 64,
		CscResultTypePropagatedNo = 128,
		CscResultTypeSubtree = 256,
		CscResultTypeParentRepChilds = 512,
		CscResultTypeChildOverrulesParent = 1024,
		CscResultTypeReclassification = 2048,
		CscResultTypeFirstPage = 4096,
		CscResultTypeMiddlePage = 8192,
		CscResultTypeLastPage = 16384,
	}
	
	/// <summary>
	/// These members are codes, not angles: 180 degrees is stored as 3, and 90 left is 2.
	/// </summary>
	public enum CscRotationInfo
	{
		CscImgRotation0 = 0,
		CscImgRotation90Right = 1,
		CscImgRotation90Left = 2,
		CscImgRotation180 = 3,
	}
	
	/// <summary>
	/// The numbering starts at 1, so 0 is not a defined option.
	/// </summary>
	public enum CscStgControlOptions
	{
		CscStgCtrlTIFFCloseFile = 1,
		CscStgCtrlTIFFKeepFileOpen = 2,
		CscStgCtrlTIFFGetPageCount = 3,
		CscStgCtrlTIFFSetNextPageOffset = 4,
		CscStgCtrlTIFFKeepExistingPages = 5,
		CscStgCtrlTIFFColorType = 6,
	}
	
	public enum CscValidationItemOwnerType
	{
		CscValidationItemOwnerTypeXDoc = 0,
		CscValidationItemOwnerTypeXFolder = 1,
	}
	
	public enum CscXDocAlternativeSource
	{
		CscASRulesBased = 0,
		CscASSpecific = 1,
		CscASGeneric = 2,
		CscASDatabase = 3,
	}
	
	public enum CscXDocBarcodeOrientation
	{
		CscXDocBCOriUnknown = 0,
		CscXDocBCOriLeftToRight = 1,
		CscXDocBCOriDownToTop = 2,
		CscXDocBCOriRightToLeft = 3,
		CscXDocBCOriTopToDown = 4,
	}
	
	/// <summary>
	/// Apart from Unknown at 0, each barcode type is its own bit, so a set of types fits in one
	/// int; for example, Code39 plus Code128 is 1 + 32 = 33. Without [Flags], ToString on 33
	/// returns "33", not the names.
	/// </summary>
	public enum CscXDocBarcodeTypes
	{
		CscXDocBCTypeUnknown = 0,
		CscXDocBCTypeCode39 = 1,
		CscXDocBCTypeCheck_Code39 = 2,
		CscXDocBCTypeInterleaved25 = 4,
		CscXDocBCTypeCheck_Interleaved25 = 8,
		CscXDocBCTypeEAN13 = 16,
		CscXDocBCTypeCode128 = 32,
		CscXDocBCTypeEAN8 = 64,
		CscXDocBCTypePDF417 = 128,
	}
}
