/*
 * Declares the managed side of a COM error-matrix component: a COM-imported class whose methods
 * run in the external object, a set of integer enums used as parameter and option values, and the
 * plumbing that delivers the component's four box events to .NET handlers. A handler added to an
 * event provider is wrapped in its own sink object, which is registered with the COM connection
 * point through Advise and kept in a list under the returned cookie. When the COM object raises an
 * event, the sink's method forwards the arguments to its stored delegate. Removing the handler
 * finds its sink, calls Unadvise with that cookie, and releases the connection point after the
 * last sink goes, so a later add starts over by looking it up again.
 */
namespace Galtarix.Cascade.Stat {
	using System.Runtime.CompilerServices;
	using System.Runtime.InteropServices;

	/// <summary>
	/// The class has no managed bodies, and each extern member is carried out by the COM object
	/// behind it. The source-interface string names the event interface and ends with the null
	/// characters the attribute expects as list separators and terminator.
	/// </summary>
	[ComImport]
	[TypeLibType(TypeLibTypeFlags.FCanCreate)]
	[ClassInterface(ClassInterfaceType.None)]
	[Guid("8223ABC0-EBDB-4AE7-8F6F-F993C3C3B5F3")]
	[ComSourceInterfaces("Galtarix.Cascade.Stat._ICscErrorMatrixEvents\0\0")]
	public class CscErrorMatrixClass : ICscErrorMatrix, CscErrorMatrix, _ICscErrorMatrixEvents_Event {
		
		/// <summary>
		/// DispId fixes the dispatch number used when this member is called by IDispatch. Both
		/// arguments are marshalled as COM interface pointers, so they must be COM-visible objects
		/// or null.
		/// </summary>
		[DispId(1)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		public virtual extern void Display([MarshalAs(UnmanagedType.Interface)] ICscProject pProject, [MarshalAs(UnmanagedType.Interface)] ICscDocNode pRootNode);

		/// <summary>
		/// Runs entirely in the COM object; nothing managed is reset here.
		/// </summary>
		[DispId(2)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		public virtual extern void Clear();

		/// <summary>
		/// The count is computed by the COM object; this class does no range checks on Row or
		/// Column.
		/// </summary>
		[DispId(6)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		public virtual extern int GetDocumentCount(int Row, int Column);

		/// <summary>
		/// The result array comes back through the out parameter, so callers read ppDocNodes rather
		/// than a return value.
		/// </summary>
		[DispId(9)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		public virtual extern void FilterDocNodes([In] int DefClassID, [In] int ClsClassId, out ICscDocNode[] ppDocNodes);
	}

	/// <summary>
	/// Each enum in this block is a plain int-backed list whose numbers must match the values the
	/// COM side expects; renumbering a member changes what is passed across.
	/// </summary>
	public enum CscADSClassificationMode {
		
		CscADSClsModeKeepResult = 0,

		CscADSClsModeDoSubTreeCls = 1,

		CscADSClsModeRerunCls = 2,
	}

	public enum CscAnchorType {
		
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

		/// <summary>
		/// The jump from 13 to 50 is part of the contract and must be kept as is.
		/// </summary>
		CscATText = 50,
	}

	public enum CscCellTemplateKind {
		
		CscCTTNormal = 0,

		CscCCTTAnchor = 1,
	}

	public enum CscCellTemplateType {
		
		CscCTNumeric = 0,

		CscCTText = 1,

		CscCTMixed = 2,

		CscCTUnknown = 3,

		CscCTAny = 4,
	}

	public enum CscColorImageTreatment {
		
		CscCITBinarize = 0,

		CscCITProcess = 1,

		CscCITIgnore = 2,
	}

	public enum CscComboboxFillStyle {
		
		CscComboboxFillStyleFixedList = 0,

		CscComboboxFillStyleFillInScript = 1,

		CscComboboxFillStyleDictionary = 2,
	}

	public enum CscContentClassificationType {
		
		CscContentClsOnlyFirstPage = 0,

		CscContentClsEachPage = 1,

		CscContentClsAllPagesAtOnce = 2,

		CscContentClsNoPage = 3,
	}

	public enum CscCorrectionLoadOrder {
		
		CscByDoc = 0,

		CscByField = 1,

		CscUnordered = 2,
	}

	public enum CscCorrectionMode {
		
		CscSingleKey = 0,

		CscFullKey = 1,

		CscCharacter = 2,

		CscProportion = 3,
	}

	public enum CscDBLookupConnectionType {
		
		CscDBLookupNone = 0,

		CscDBLookupAlternatives = 1,

		CscDBLookupFuzzy = 2,

		CscDBLookupSQL = 3,
	}

	public enum CscDatabaseFieldType {
		
		CscDatabaseFieldTypeDefault = 0,

		CscDatabaseFieldTypeDate = 1,

		CscDatabaseFieldTypeNotOnDocument = 2,
	}

	public enum CscDatabaseType {
		
		CscFUZZYType = 0,

		CscSQLType = 1,
	}

	public enum CscDefaultAreaPage {
		
		CscDefaultAreaFirstPage = 0,

		CscDefaultAreaLastPage = 1,

		CscDefaultAreaSecondPage = 2,

		CscDefaultAreaNone = 3,
	}

	public enum CscDocSeparationType {
		
		CscDocSepTypeFirstPage = 0,

		CscDocSepTypeMiddlePage = 1,

		CscDocSepTypeLastPage = 2,

		CscDocSepTypeIgnore = 3,
	}

	public enum CscExtractionFieldType {
		
		CscFieldTypeEmpty = 0,

		CscFieldTypeSimpleField = 1,

		CscFieldTypeFieldGroup = 2,

		CscFieldTypeTable = 3,
	}

	public enum CscFieldFormat {
		
		CscFieldFormatUnknown = 0,

		CscFieldFormatDate = 1,

		CscFieldFormatAmount = 2,

		CscFieldFormatNumChars = 3,

		CscFieldFormatAlphaChars = 4,

		CscFieldFormatAlphaNumChars = 5,
	}

	public enum CscFileTypes {
		
		CscMSWord = 0,

		CscAscii = 1,

		CscTiff = 2,
	}

	public enum CscFolderFieldsValidationSeparatorStyle {
		
		None = 0,

		HorizontalBar = 1,

		Background = 2,
	}

	public enum CscGroupBehaviour {
		
		CscGroupBehaviourAlwaysOpen = 0,

		CscGroupBehaviourAlwaysClosed = 1,

		CscGroupBehaviourOpenWhenInvalid = 2,

		CscGroupBehaviourOpenWhenFilled = 3,
	}

	/// <summary>
	/// Values are distinct powers of two from 1 to 32, so they can be combined bitwise. The enum
	/// has no Flags attribute, so ToString on a combined value yields the number instead of member
	/// names.
	/// </summary>
	public enum CscImageColorFormat {
		
		CscImgColFormatBinary = 1,

		CscImgColFormatGray4 = 2,

		CscImgColFormatGray8 = 4,

		CscImgColFormatGray16 = 8,

		CscImgColFormatRGB24 = 16,

		CscImgColFormatYCBCR = 32,
	}

	public enum CscImageFileFormat {
		
		CscImgFileFormatUnknown = 0,

		/// <summary>
		/// Aliases Unknown, so both names are 0 and Enum.GetName for 0 can return either one.
		/// </summary>
		CscImgFileFormatDefault = CscImageFileFormat.CscImgFileFormatUnknown,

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

	public enum CscInteractiveMode {
		
		CscIMNone = 0,

		CscIMValidation = 1,

		CscIMVerification = 2,

		CscIMCorrection = 3,

		CscIMDocumentReview = 4,
	}

	public enum CscKnowledgeBaseAlgo {
		
		CscKBAlgoGeneral = 0,

		CscKBAlgoSpecific = 1,
	}

	public enum CscLayoutClassificatonType {
		
		CscLayoutClsOnlyFirstPage = 0,

		CscLayoutClsEachPage = 1,

		CscLayoutClsNoPage = 2,
	}

	/// <summary>
	/// Options from 1 to 16 are single bits that can be OR-ed. For example, WithClassifer |
	/// WithLocator is 3. All is -1, which in two's complement has every bit set, so it contains
	/// each option.
	/// </summary>
	public enum CscLoadOptions {
		
		CscLoadOptionsBase = 0,

		CscLoadOptionsWithClassifer = 1,

		CscLoadOptionsWithLocator = 2,

		CscLoadRecogProfilesPage = 4,

		CscLoadRecogProfilesZone = 8,

		CscLoadImageCleanupProfiles = 16,

		CscLoadOptionsAll = -1,
	}

	public enum CscLocatorRegionBackgroundType {
		
		CscLocRegionBackgroundAllow = 0,

		CscLocRegionBackgroundDeny = 1,
	}

	/// <summary>
	/// Left, Top, Width and Height are bits 1, 2, 4 and 8, so Left | Width is 5. All is 255 and
	/// sets the low eight bits, which covers these four and four more.
	/// </summary>
	public enum CscLocatorRegionUnitPercent {
		
		CscLocRegionUnitPercentNone = 0,

		CscLocRegionUnitPercentLeft = 1,

		CscLocRegionUnitPercentTop = 2,

		CscLocRegionUnitPercentWidth = 4,

		CscLocRegionUnitPercentHeight = 8,

		CscLocRegionUnitPercentAll = 255,
	}

	public enum CscOperatorType {
		
		CscEqual = 1,

		CscNotEqual = 2,

		CscGreaterThan = 3,

		CscLessThan = 4,

		CscGreaterEqual = 5,

		CscLessEqual = 6,

		CscLessGreater = 7,

		CscLike = 8,
	}

	public enum CscPhotometricInterpretation {
		
		CscPhotometricMinIsWhite = 0,

		CscPhotometricMinIsBlack = 1,

		CscPhotometricRGB = 2,

		CscPhotometricPALETTE = 3,

		CscPhotometricYCBCR = 6,
	}

	public enum CscPlanarConfig {
		
		CscPlanarConfigContig = 1,

		CscPlanarConfigSeparate = 2,
	}

	public enum CscProjectWarningType {
		
		CscProjectWarningUpgrade = 0,

		CscProjectWarningMisc = 1,

		CscProjectLoadErrors = 2,
	}

	public enum CscQueryEvalMode {
		
		CscEvalMatchQuery = 1,

		CscEvalMatchRecord = 2,
	}

	/// <summary>
	/// FHidden hides this enum in type-library browsers; it does not affect how the values are used
	/// from .NET.
	/// </summary>
	[TypeLibType(TypeLibTypeFlags.FHidden)]
	public enum CscResultCombination {
		
		CscResCombMaxValue = 0,

		CscResCombAvgValue = 1,
	}

	/// <summary>
	/// From FinalResult upward each value is a separate bit, up to 16384, so results can carry
	/// several of them at once. Test a flag with (value &amp; flag) != 0, because an equality check
	/// fails as soon as a second bit is set.
	/// </summary>
	public enum CscResultType {
		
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

	public enum CscRotationInfo {
		
		CscImgRotation0 = 0,

		CscImgRotation90Right = 1,

		CscImgRotation90Left = 2,

		CscImgRotation180 = 3,
	}

	public enum CscRoundingMode {
		
		CscRoundingMode001 = 0,

		CscRoundingMode005 = 1,

		CscRoundingMode010 = 2,

		CscRoundingMode050 = 3,

		CscRoundingMode100 = 4,
	}

	public enum CscSQLCNType {
		
		CscMSSQL = 0,

		CscODBC = 1,

		CscOracle = 2,
	}

	public enum CscSQLFieldType {
		
		/// <summary>
		/// Unknown is -1, so it lies outside the 0 to 3 range of the real field types and can be
		/// told apart by sign.
		/// </summary>
		CscSQLUnkown = -1,

		CscSQLString = 0,

		CscSQLDate = 1,

		CscSQLBool = 2,

		CscSQLNumeric = 3,
	}

	public enum CscScriptExecutionMode {
		
		CscScriptModeUnknown = 0,

		CscScriptModeServer = 1,

		CscScriptModeValidation = 2,

		CscScriptModeServerDesign = 3,

		CscScriptModeValidationDesign = 4,

		CscScriptModeVerification = 5,

		CscScriptModeVerificationDesign = 6,

		CscScriptModeDocumentReview = 7,

		CscScriptModeCorrection = 8,
	}

	public enum CscScriptStructureMethodEventType {
		
		CscScriptStructureMethodEventTypeDocument = 0,

		CscScriptStructureMethodEventTypeFolder = 1,
	}

	public enum CscStgControlOptions {
		
		CscStgCtrlTIFFCloseFile = 1,

		CscStgCtrlTIFFKeepFileOpen = 2,

		CscStgCtrlTIFFGetPageCount = 3,

		CscStgCtrlTIFFSetNextPageOffset = 4,

		CscStgCtrlTIFFKeepExistingPages = 5,
	}

	public enum CscTaxModel {
		
		CscTaxModelVAT = 0,

		CscTaxModelSalesAndUseTax = 1,
	}

	public enum CscUnclassifiedPagesTreatment {
		
		CscUClsPagesAlwaysAttach = 0,

		CscUClsPagesAlwaysNewDoc = 1,

		CscUClsPagesNewDocIfFirstUnclassified = 2,
	}

	public enum CscValidationButtonType {
		
		CscValidationButtonStandard = 0,

		CscValidationButtonDBLookup = 1,
	}

	public enum CscValidationButtonWildcard {
		
		CscValidationButtonWildcardNone = 0,

		CscValidationButtonWildcardStart = 1,

		CscValidationButtonWildcardEnd = 2,

		CscValidationButtonWildcardStartEnd = 3,
	}

	public enum CscValidationFieldStyle {
		
		CscValidationFieldStyleStandard = 0,

		CscValidationFieldStyleCheckbox = 1,

		CscValidationFieldStyleCombo = 2,
	}

	public enum CscValidationItemOwnerType {
		
		CscValidationItemOwnerTypeXDoc = 0,

		CscValidationItemOwnerTypeXFolder = 1,
	}

	public enum CscValidationTableColumnStyle {
		
		CscValidationTableColumnStyleStandard = 0,

		CscValidationTableColumnStyleCheckbox = 1,
	}

	public enum CscVerificationMode {
		
		/// <summary>
		/// NotShown is -1 and the other modes run from 0 to 4, so a check such as mode &gt;= 0
		/// keeps every mode except NotShown.
		/// </summary>
		CscNotShown = -1,

		CscConfirm = 0,

		CscDoubleKeying = 1,

		CscOnlyShown = 2,

		CscDoubleKeyingBlind = 3,

		CscConfirmWithoutChange = 4,
	}

	public enum CscViewLearnsetManagement {
		
		CscEmpty = 0,

		CscCopy = 1,

		CscReference = 2,

		CscShared = 3,
	}

	public enum CscXDocAlternativeSource {
		
		CscASRulesBased = 0,

		CscASSpecific = 1,

		CscASGeneric = 2,

		CscASDatabase = 3,
	}

	public enum CscXDocBarcodeOrientation {
		
		CscXDocBCOriUnknown = 0,

		CscXDocBCOriLeftToRight = 1,

		CscXDocBCOriDownToTop = 2,

		CscXDocBCOriRightToLeft = 3,

		CscXDocBCOriTopToDown = 4,
	}

	/// <summary>
	/// Each known type is its own bit from 1 to 128, so a mask such as Code39 | EAN13 (17) can
	/// select several types. Unknown is 0 and has no bits set.
	/// </summary>
	public enum CscXDocBarcodeTypes {
		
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

	public enum CscXDocInfoInitMode {
		
		CscXDocIIMFromXDoc = 0,

		CscXDocIIMFromImage = 1,

		CscXDocIIMFromText = 2,
	}

	public enum CscXDocInvoiceColumns {
		
		CscXDocICManual = 0,

		CscXDocICSinglePrice = 1,

		CscXDocICTotalPrice = 2,

		CscXDocICDiscount = 3,

		CscXDocICPosition = 4,

		CscXDocICDescription = 5,

		CscXDocICQuantity = 6,

		CscXDocICNotManual = 7,
	}

	public enum CscXDocKeywordState {
		
		CscXDocKeywordsEmpty = 0,

		CscXDocKeywordsAutoDetected = 1,

		CscXDocKeywordsManualSelected = 2,
	}

	public enum CscXDocLineDirections {
		
		CscXDocLineDirectionHorizontal = 0,

		CscXDocLineDirectionVertical = 1,
	}

	public enum CscXDocLineTypes {
		
		CscXDocLineTypeNormal = 0,

		CscXDocLineTypeDotted = 1,

		CscXDocLineTypeSlashed = 2,

		CscXDocLineTypeDoubleSlashed = 3,
	}

	public enum CscXDocModuleStatistic {
		
		CscXDocModuleUnknown = 0,

		CscXDocCorrection = 1,

		CscXDocValidation = 2,
	}

	public enum CscXDocRotationTypeEnum {
		
		Csc_RT_NoRotation = 0,

		Csc_RT_Clockwise = 1,

		Csc_RT_Counterclockwise = 2,

		Csc_RT_Upsidedown = 3,

		Csc_RT_Unknown = 4,
	}

	/// <summary>
	/// Word attributes are bit flags from 1 to 64, with Empty as 0 for none. For example, bold
	/// italic is 3.
	/// </summary>
	public enum CscXDocWordFlags {
		
		CscXDocWFEmpty = 0,

		CscXDocWFBold = 1,

		CscXDocWFItalic = 2,

		XDocWFUnderline = 4,

		XDocWFStrikeout = 8,

		XDocWFSubscript = 16,

		XDocWFSuperscript = 32,

		XDocWFOCRSuspicious = 64,
	}
	
	/// <summary>
	/// A sink is built by the event provider for one handler. COM calls its methods, and each
	/// method forwards to the one delegate that was set.
	/// </summary>
	[ClassInterface(ClassInterfaceType.None)]
	[TypeLibType(TypeLibTypeFlags.FHidden)]
	public sealed class _ICscErrorMatrixEvents_SinkHelper : _ICscErrorMatrixEvents {
		
		/// <summary>
		/// Only one of the four delegate fields is set on any sink the provider creates; the others
		/// stay null, so this sink ignores those events.
		/// </summary>
		public _ICscErrorMatrixEvents_BoxClickedEventHandler m_BoxClickedDelegate;
		
		public _ICscErrorMatrixEvents_BoxDblClickedEventHandler m_BoxDblClickedDelegate;
		
		public _ICscErrorMatrixEvents_MouseOverBoxEventHandler m_MouseOverBoxDelegate;
		
		public _ICscErrorMatrixEvents_MouseOutOfBoxEventHandler m_MouseOutOfBoxDelegate;
		
		/// <summary>
		/// Holds the cookie returned by Advise; the provider passes it to Unadvise when the handler
		/// is removed.
		/// </summary>
		public int m_dwCookie;
		
		/// <summary>
		/// When no BoxClicked delegate is stored, the call does nothing and no error goes back to
		/// the COM caller.
		/// </summary>
		public void BoxClicked(int a, int b, int c, int d) {
			if ((this.m_BoxClickedDelegate != null)) {
				this.m_BoxClickedDelegate(a, b, c, d);
				return;
			}
		}
		
		/// <summary>
		/// Forwards the four ints unchanged, like BoxClicked, and does nothing when the delegate is
		/// null.
		/// </summary>
		public void BoxDblClicked(int a, int b, int c, int d) {
			if ((this.m_BoxDblClickedDelegate != null)) {
				this.m_BoxDblClickedDelegate(a, b, c, d);
				return;
			}
		}
		
		/// <summary>
		/// Same pattern: the arguments pass straight through to the stored delegate, if there is
		/// one.
		/// </summary>
		public void MouseOverBox(int a, int b, int c, int d) {
			if ((this.m_MouseOverBoxDelegate != null)) {
				this.m_MouseOverBoxDelegate(a, b, c, d);
				return;
			}
		}
		
		/// <summary>
		/// This event carries no arguments, so the delegate is called with none.
		/// </summary>
		public void MouseOutOfBox() {
			if ((this.m_MouseOutOfBoxDelegate != null)) {
				this.m_MouseOutOfBoxDelegate();
				return;
			}
		}
		
		/// <summary>
		/// Being internal, the sink can only be built inside this assembly. Cookie 0 and all-null
		/// delegates mean it is not registered and handles nothing until the provider fills it in.
		/// </summary>
		internal _ICscErrorMatrixEvents_SinkHelper() {
			this.m_dwCookie = 0;
			this.m_BoxClickedDelegate = null;
			this.m_BoxDblClickedDelegate = null;
			this.m_MouseOverBoxDelegate = null;
			this.m_MouseOutOfBoxDelegate = null;
		}
	}
	
	/// <summary>
	/// The provider is built around the COM object's connection-point container. It holds the
	/// connection point and the sink list only while at least one handler is attached.
	/// </summary>
	internal sealed class _ICscErrorMatrixEvents_EventProvider : _ICscErrorMatrixEvents_Event, System.IDisposable {
		
		private System.Runtime.InteropServices.ComTypes.IConnectionPointContainer m_ConnectionPointContainer;
		
		/// <summary>
		/// Stores _ICscErrorMatrixEvents_SinkHelper instances as plain objects; each removal casts
		/// them back. It is null before the first add and again after the last removal.
		/// </summary>
		private System.Collections.ArrayList m_aEventSinkHelpers;
		
		/// <summary>
		/// Null means no live connection point; each add checks it to decide whether Init must run
		/// first.
		/// </summary>
		private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;
		
		/// <summary>
		/// Looks up the connection point for the event interface by IID and starts a new, empty
		/// sink list. Callers run it under the provider lock.
		/// </summary>
		private void Init() {
			System.Runtime.InteropServices.ComTypes.IConnectionPoint pCP = null;
			System.Guid g = new System.Guid(new byte[] {
				234,
				10,
				8,
				158,
				42,
				113,
				12,
				73,
				135,
				80,
				46,
				103,
				209,
				65,
				252,
				223});
			// If the container has no such connection point, this call throws and the fields are
			// left as they were.
			this.m_ConnectionPointContainer.FindConnectionPoint(ref g, out pCP);
			this.m_ConnectionPoint = pCP;
			// The list is created only here, so it exists exactly while a connection point is
			// held.
			this.m_aEventSinkHelpers = new System.Collections.ArrayList();
		}
		
		/// <summary>
		/// Each add makes a new sink and a new Advise registration, so adding the same handler
		/// twice gives two sinks and the event is delivered twice.
		/// </summary>
		public event _ICscErrorMatrixEvents_BoxClickedEventHandler BoxClicked {
			add {
				// All add and remove accessors lock this provider instance, so sink-list changes
				// and Advise/Unadvise calls never overlap.
				System.Threading.Monitor.Enter(this);
				try {
					if ((this.m_ConnectionPoint == null)) {
						this.Init();
					}
					_ICscErrorMatrixEvents_SinkHelper eventSink = new _ICscErrorMatrixEvents_SinkHelper();
					int cookie = 0;
					// The sink is advised before the delegate is stored, so an event raised in
					// that gap finds a null delegate and is dropped.
					this.m_ConnectionPoint.Advise(((object)(eventSink)), out cookie);
					eventSink.m_dwCookie = cookie;
					eventSink.m_BoxClickedDelegate = value;
					this.m_aEventSinkHelpers.Add(((object)(eventSink)));
				}
				finally {
					// The lock is released in finally, so an exception from Init or Advise still
					// frees it.
					System.Threading.Monitor.Exit(this);
				}
			}
			// Removes at most one sink per call: the first whose BoxClicked delegate equals value.
			// Delegate Equals compares target and method, so a new delegate for the same method on
			// the same object still matches.
			remove {
				System.Threading.Monitor.Enter(this);
				try {
					// A null list means nothing is attached, so removal does nothing instead of
					// throwing.
					if ((this.m_aEventSinkHelpers != null)) {
						int cnt = this.m_aEventSinkHelpers.Count;
						int index = 0;
						// The do-while runs only for a non-empty list, and the break after a match
						// means the shifted indexes from RemoveAt are never used.
						if ((0 < cnt)) {
							do {
								_ICscErrorMatrixEvents_SinkHelper eventSink = ((_ICscErrorMatrixEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
								// Sinks made for other events have a null BoxClicked delegate and
								// are skipped here.
								if ((((eventSink.m_BoxClickedDelegate != null) 
											&& eventSink.m_BoxClickedDelegate.Equals(((object)(value)))) 
											== true)) {
									// The sink is taken off the list before Unadvise; if Unadvise
									// throws, the list and the COM side no longer match.
									this.m_aEventSinkHelpers.RemoveAt(index);
									this.m_ConnectionPoint.Unadvise(eventSink.m_dwCookie);
									// cnt is the count before removal, so 1 means the last sink
									// just went. For example, with two handlers the first removal
									// keeps the connection point, and the second releases it.
									if ((cnt == 1)) {
										// Releasing and nulling both fields returns the provider
										// to its starting state, so the next add calls Init again.
										Marshal.ReleaseComObject(this.m_ConnectionPoint);
										this.m_ConnectionPoint = null;
										this.m_aEventSinkHelpers = null;
									}
									break;
								}
								index = (index + 1);
							}
							while ((index < cnt));
						}
					}
				}
				finally {
					System.Threading.Monitor.Exit(this);
				}
			}
		}
		
		/// <summary>
		/// Same add and remove scheme as BoxClicked, applied to the double-click delegate field.
		/// </summary>
		public event _ICscErrorMatrixEvents_BoxDblClickedEventHandler BoxDblClicked {
			add {
				System.Threading.Monitor.Enter(this);
				try {
					if ((this.m_ConnectionPoint == null)) {
						this.Init();
					}
					_ICscErrorMatrixEvents_SinkHelper eventSink = new _ICscErrorMatrixEvents_SinkHelper();
					int cookie = 0;
					this.m_ConnectionPoint.Advise(((object)(eventSink)), out cookie);
					eventSink.m_dwCookie = cookie;
					eventSink.m_BoxDblClickedDelegate = value;
					this.m_aEventSinkHelpers.Add(((object)(eventSink)));
				}
				finally {
					System.Threading.Monitor.Exit(this);
				}
			}
			remove {
				System.Threading.Monitor.Enter(this);
				try {
					if ((this.m_aEventSinkHelpers != null)) {
						int cnt = this.m_aEventSinkHelpers.Count;
						int index = 0;
						if ((0 < cnt)) {
							do {
								_ICscErrorMatrixEvents_SinkHelper eventSink = ((_ICscErrorMatrixEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
								// Only sinks made by BoxDblClicked's add have this field set, so
								// removing a handler here cannot affect sinks for other events.
								if ((((eventSink.m_BoxDblClickedDelegate != null) 
											&& eventSink.m_BoxDblClickedDelegate.Equals(((object)(value)))) 
											== true)) {
									this.m_aEventSinkHelpers.RemoveAt(index);
									this.m_ConnectionPoint.Unadvise(eventSink.m_dwCookie);
									if ((cnt == 1)) {
										Marshal.ReleaseComObject(this.m_ConnectionPoint);
										this.m_ConnectionPoint = null;
										this.m_aEventSinkHelpers = null;
									}
									break;
								}
								index = (index + 1);
							}
							while ((index < cnt));
						}
					}
				}
				finally {
					System.Threading.Monitor.Exit(this);
				}
			}
		}
		
		/// <summary>
		/// Same scheme for mouse-over; the delegate receives the four ints as the COM object sends
		/// them.
		/// </summary>
		public event _ICscErrorMatrixEvents_MouseOverBoxEventHandler MouseOverBox {
			add {
				System.Threading.Monitor.Enter(this);
				try {
					if ((this.m_ConnectionPoint == null)) {
						this.Init();
					}
					_ICscErrorMatrixEvents_SinkHelper eventSink = new _ICscErrorMatrixEvents_SinkHelper();
					int cookie = 0;
					this.m_ConnectionPoint.Advise(((object)(eventSink)), out cookie);
					eventSink.m_dwCookie = cookie;
					eventSink.m_MouseOverBoxDelegate = value;
					this.m_aEventSinkHelpers.Add(((object)(eventSink)));
				}
				finally {
					System.Threading.Monitor.Exit(this);
				}
			}
			remove {
				System.Threading.Monitor.Enter(this);
				try {
					if ((this.m_aEventSinkHelpers != null)) {
						int cnt = this.m_aEventSinkHelpers.Count;
						int index = 0;
						if ((0 < cnt)) {
							do {
								_ICscErrorMatrixEvents_SinkHelper eventSink = ((_ICscErrorMatrixEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
								if ((((eventSink.m_MouseOverBoxDelegate != null) 
											&& eventSink.m_MouseOverBoxDelegate.Equals(((object)(value)))) 
											== true)) {
									this.m_aEventSinkHelpers.RemoveAt(index);
									this.m_ConnectionPoint.Unadvise(eventSink.m_dwCookie);
									if ((cnt == 1)) {
										Marshal.ReleaseComObject(this.m_ConnectionPoint);
										this.m_ConnectionPoint = null;
										this.m_aEventSinkHelpers = null;
									}
									break;
								}
								index = (index + 1);
							}
							while ((index < cnt));
						}
					}
				}
				finally {
					System.Threading.Monitor.Exit(this);
				}
			}
		}
		
		/// <summary>
		/// Same scheme for the argument-less mouse-out event.
		/// </summary>
		public event _ICscErrorMatrixEvents_MouseOutOfBoxEventHandler MouseOutOfBox {
			add {
				System.Threading.Monitor.Enter(this);
				try {
					if ((this.m_ConnectionPoint == null)) {
						this.Init();
					}
					_ICscErrorMatrixEvents_SinkHelper eventSink = new _ICscErrorMatrixEvents_SinkHelper();
					int cookie = 0;
					this.m_ConnectionPoint.Advise(((object)(eventSink)), out cookie);
					eventSink.m_dwCookie = cookie;
					eventSink.m_MouseOutOfBoxDelegate = value;
					this.m_aEventSinkHelpers.Add(((object)(eventSink)));
				}
				finally {
					System.Threading.Monitor.Exit(this);
				}
			}
			remove {
				System.Threading.Monitor.Enter(this);
				try {
					if ((this.m_aEventSinkHelpers != null)) {
						int cnt = this.m_aEventSinkHelpers.Count;
						int index = 0;
						if ((0 < cnt)) {
							do {
								_ICscErrorMatrixEvents_SinkHelper eventSink = ((_ICscErrorMatrixEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
								if ((((eventSink.m_MouseOutOfBoxDelegate != null) 
											&& eventSink.m_MouseOutOfBoxDelegate.Equals(((object)(value)))) 
											== true)) {
									// As with the other events, the last removal among all event
									// types, whichever it is, releases the shared connection
									// point.
									this.m_aEventSinkHelpers.RemoveAt(index);
									this.m_ConnectionPoint.Unadvise(eventSink.m_dwCookie);
									if ((cnt == 1)) {
										Marshal.ReleaseComObject(this.m_ConnectionPoint);
										this.m_ConnectionPoint = null;
										this.m_aEventSinkHelpers = null;
									}
									break;
								}
								index = (index + 1);
							}
							while ((index < cnt));
						}
					}
				}
				finally {
					System.Threading.Monitor.Exit(this);
				}
			}
		}
		
		/// <summary>
		/// The cast throws InvalidCastException when the object is not a connection-point
		/// container. Nothing is looked up until the first handler is added.
		/// </summary>
		public _ICscErrorMatrixEvents_EventProvider(object connectionPointContainerObj) {
			this.m_ConnectionPointContainer = ((System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)(connectionPointContainerObj));
		}
		
		/// <summary>
		/// Only suppresses finalization; it neither unadvises attached sinks nor releases the
		/// connection point.
		/// </summary>
		public void Dispose() {
			//this.Finalize();
			System.GC.SuppressFinalize(this);
		}
	}
}
