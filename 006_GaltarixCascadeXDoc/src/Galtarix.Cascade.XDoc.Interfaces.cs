// The interop types that this slice's classes name but that are not in it: for each coclass its
// interface and its coclass interface, holding the methods that the class declares; the element
// interfaces and the image interfaces that those methods take; the two outgoing event interfaces,
// their _Event interfaces and handler delegates; and the folder access permission enum.
namespace Galtarix.Cascade.XDoc
{
	/// <summary>
	/// Page-level image handling. GetImage, GetDisplayImage and GetBitonalImage each return an
	/// ICscImage, which declares no members here, so a caller can only pass the result on, for
	/// instance back into SetImage. The display image is given as a file name plus a page index
	/// within that file.
	/// </summary>
	public interface ICscCDocPage
	{
		ICscImage GetImage();
		void UnloadImage();
		void Rotate(CscXDocRotationTypeEnum RType);
		void SetImage(ICscImage pImage);
		void SetDisplayImage(string FileName, int PageIndex);
		bool HasDisplayImage();
		ICscImage GetDisplayImage();
		bool IsLicensePayed(int VolumeID);
		/// <summary>
		/// The settings arrive as an ICscColorConversion, which has no members, so any object that
		/// implements it type-checks here.
		/// </summary>
		ICscImage GetBitonalImage(ICscColorConversion settings);
		void UnloadSourceImage();
	}

	/// <summary>
	/// Adds no members, so every ICscCDocPage member is reachable through it. The page collection
	/// takes this type rather than ICscCDocPage, so an object passed to Append or Insert must
	/// implement CscCDocPage itself.
	/// </summary>
	public interface CscCDocPage : ICscCDocPage { }

	/// <summary>
	/// Insert takes the page first and the index second, the same order as the block, page, info
	/// and text line collections.
	/// </summary>
	public interface ICscCDocPages
	{
		void Append(CscCDocPage pPage);
		void Remove(int Index);
		void Insert(CscCDocPage pPage, int Index);
	}

	public interface CscCDocPages : ICscCDocPages { }

	/// <summary>
	/// An external reference is a triple of file name, type and description. Adding passes all
	/// three in. Reading by index returns them through out parameters, which the implementation
	/// must assign before it returns.
	/// </summary>
	public interface ICscCDocSourceFile
	{
		void AddExternalFileReference(string FileName, string FileType, string Description);
		void GetExternalFileReferenceByIndex(int Index, out string FileName, out string FileType, out string Description);
		/// <summary>
		/// Unlike the read by index, this lookup returns a bool and uses ref parameters. The caller
		/// must initialise Index, FileName and Description before the call, and the callee may
		/// overwrite any of them. FileType is the search input and is passed by value.
		/// </summary>
		bool GetExternalFileReferenceByType(string FileType, ref int Index, ref string FileName, ref string Description);
		void DeleteExternalFileReference(int Index);
		void ClearExternalFileReferences();
	}

	public interface CscCDocSourceFile : ICscCDocSourceFile { }

	/// <summary>
	/// AppendFile returns an int while AppendText returns nothing, so only file entries hand a
	/// number back. The underscore-prefixed inserts take the index last, after the content.
	/// </summary>
	public interface ICscCDocSourceFiles
	{
		int AppendFile(string FileName, string FileType);
		void AppendText(string Text);
		void _InsertFile(string FileName, string FileType, int Index);
		void _InsertText(string Text, int Index);
		/// <summary>
		/// Move names its pair FromIndex and ToIndex, where the field and info collections use
		/// OldIndex and NewIndex. Both forms are positions.
		/// </summary>
		void Move(int FromIndex, int ToIndex);
		void Remove(int Index);
		void Clear();
	}

	public interface CscCDocSourceFiles : ICscCDocSourceFiles { }

	public interface ICscCDocument
	{
		void Load(string FileName);
		void Save(string FileName);
		void UnloadImages();
		bool FileTimeModified();
		/// <summary>
		/// Besides the new path and file type, the call takes two ints: a page index, then an
		/// offset within a multi-page TIFF. Swapping the two ints still compiles.
		/// </summary>
		void ReplaceSourceFile(string path, string FileType, int PageIndex, int PageOffsetInMulitTIFF);
	}

	public interface CscCDocument : ICscCDocument { }

	public interface ICscDocumentReview
	{
		/// <summary>
		/// Takes a message and an AllowConfirm flag, the same pair of types that rule failures are
		/// added with below.
		/// </summary>
		void MarkDocumentAsFailed(string ErrorMessage, bool AllowConfirm);
	}

	public interface CscDocumentReview : ICscDocumentReview { }

	public interface ICscDocumentReviewRuleFailures
	{
		/// <summary>
		/// Failures are added as a description with a ConfirmAllowed flag but removed by position,
		/// so dropping one failure needs its index.
		/// </summary>
		void Add(string Description, bool ConfirmAllowed);
		void Remove(int Index);
		void Clear();
	}

	public interface CscDocumentReviewRuleFailures : ICscDocumentReviewRuleFailures { }

	public interface ICscUsrStatistic
	{
		/// <summary>
		/// The statistic to reset is picked by a CscXDocModuleStatistic value, which crosses as its
		/// underlying integer.
		/// </summary>
		void Reset(CscXDocModuleStatistic newVal);
	}

	public interface CscUsrStatistic : ICscUsrStatistic { }

	/// <summary>
	/// Item reads and Update replaces a statistic by position. Add takes a whole CscUsrStatistic
	/// that the caller already holds.
	/// </summary>
	public interface ICscUsrStatistics
	{
		CscUsrStatistic Item(int Index);
		void Add(CscUsrStatistic pVal);
		void Update(int Index, CscUsrStatistic pVal);
	}

	public interface CscUsrStatistics : ICscUsrStatistics { }

	/// <summary>
	/// Unlike the other collections, items are typed as the I-prefixed ICscXDocVerificationItem.
	/// Add takes both the item and a name, and get_ItemByName looks items up by name.
	/// </summary>
	public interface ICscXDocVerificationItems
	{
		ICscXDocVerificationItem get_ItemByIndex(int Index);
		ICscXDocVerificationItem get_ItemByName(string Name);
		void Add(ICscXDocVerificationItem pNewItem, string Name);
		void Clear();
	}

	/// <summary>
	/// The coclass interface is named CscVerificationItems, without XDoc, so searching for
	/// CscXDocVerificationItems will not find it.
	/// </summary>
	public interface CscVerificationItems : ICscXDocVerificationItems { }

	/// <summary>
	/// get_Exists takes the name by value, but get_ItemByName takes it by ref. Callers must pass an
	/// assignable string variable, not a literal, and the callee may change that variable.
	/// </summary>
	public interface ICscXDocAnchorZones
	{
		void Append(CscXDocAnchorZone pAnchorZone);
		void Remove(int Index);
		CscXDocAnchorZone get_ItemByName(ref string Name);
		bool get_Exists(string Name);
	}

	public interface CscXDocAnchorZones : ICscXDocAnchorZones { }

	/// <summary>
	/// Annotations are added with Add rather than Append and removed by position.
	/// </summary>
	public interface ICscXDocAnnotations
	{
		void Add(CscXDocAnnotation pAnnotation);
		void Remove(int Index);
		void Clear();
	}

	public interface CscXDocAnnotations : ICscXDocAnnotations { }

	public interface ICscXDocBarcodes
	{
		void Append(CscXDocBarcode pBarcode);
		void Remove(int Index);
	}

	public interface CscXDocBarcodes : ICscXDocBarcodes { }

	/// <summary>
	/// CscXDocBlocksClass implements both this interface and CscXDocBlocks, and declares its
	/// methods in the same order.
	/// </summary>
	public interface ICscXDocBlocks
	{
		void Append(CscXDocBlock pBlock);
		void Remove(int Index);
		void Insert(CscXDocBlock pBlock, int Index);
	}

	public interface CscXDocBlocks : ICscXDocBlocks { }

	public interface ICscXDocBoxes
	{
		void Append(CscXDocBox pWord);
		void Remove(int Index);
		void Clear();
	}

	public interface CscXDocBoxes : ICscXDocBoxes { }

	/// <summary>
	/// Alternatives are added as CscXDocChar objects, the same type as their owner, and are cleared
	/// by one call that takes no argument.
	/// </summary>
	public interface ICscXDocChar
	{
		void ClearAlternatives();
		void AppendAlternative(CscXDocChar pChar);
	}

	public interface CscXDocChar : ICscXDocChar { }

	public interface ICscXDocChars
	{
		void Append(CscXDocChar pChar);
		void Insert(int Index, CscXDocChar pChar);
		void Remove(int Index);
		/// <summary>
		/// ParseXml is the only member here that takes text rather than a char or an index.
		/// </summary>
		void ParseXml(string newVal);
	}

	public interface CscXDocChars : ICscXDocChars { }

	/// <summary>
	/// There is no Append. A new alternative comes back from Create, and removal is by position.
	/// </summary>
	public interface ICscXDocFieldAlternatives
	{
		CscXDocFieldAlternative Create();
		void Remove(int Index);
	}

	public interface CscXDocFieldAlternatives : ICscXDocFieldAlternatives { }

	/// <summary>
	/// Each Init method fills this field from a different source: an alternative chosen by index
	/// together with another field, a whole field, or a subfield.
	/// </summary>
	public interface ICscXDocField
	{
		void InitFromAlternative(int Index, CscXDocField pField);
		void Clear();
		void InitFromField(CscXDocField pField);
		void InitFromSubField(CscXDocSubField pSubField);
		void InitLineItemTemplate();
	}

	public interface CscXDocField : ICscXDocField { }

	public interface ICscXDocFieldStateLogs
	{
		void Add(CscXDocFieldStateLog pNewInfo);
		void Clear();
	}

	public interface CscXDocFieldStateLogs : ICscXDocFieldStateLogs { }

	/// <summary>
	/// Fields are looked up and created by name but removed and moved by position. get_Exists gives
	/// a bool test that a caller can run on a name before get_ItemByName.
	/// </summary>
	public interface ICscXDocFields
	{
		CscXDocField get_ItemByName(string Name);
		CscXDocField Create(string Name);
		void Remove(int Index);
		bool get_Exists(string Name);
		void Clear();
		void Move(int OldIndex, int NewIndex);
	}

	public interface CscXDocFields : ICscXDocFields { }

	public interface ICscXDocImages
	{
		void Append(CscXDocImage pImage);
		void Remove(int Index);
	}

	public interface CscXDocImages : ICscXDocImages { }

	/// <summary>
	/// The members match CscXDocInfoClass one for one and in its declaration order, where the
	/// DispIds also rise, from 7 to 0x33.
	/// </summary>
	public interface ICscXDocInfo
	{
		void UnloadDocument();
		void InitializeFromImageFile(string FileName);
		void InitializeFromTextFile(string FileName);
		void SetModified(bool newVal);
		void ReloadXValuesFromXDoc();
		void ReplaceXDoc(CscXDocument pXDoc);
		void MarkDocumentAsInvalid(string ErrorMessage);
		void RestoreInitialValidState();
		void ClearDocumentInformation();
		bool get_ValidForInstance(int InstanceIndex);
		string get_CorrectionField(int Index);
		CscXDocRotationTypeEnum get_ImageRotation(int PageIndex);
		void RestoreInitialVerifiedState();
		void SetFolderAccessPermissions(uint nNewVal);
		void SetFolderAccessPermission(CscXFolderAccessPermissions eNewVal);
		uint GetFolderAccessPermissions();
		bool GetFolderAccessPermission(CscXFolderAccessPermissions eValToCheck);
		bool Normalize();
		string GetCacheValue(string Key);
		void SetCacheValue(string Key, string Value);
		bool FieldValuesToCache();
		void ClearCache();
		int get_ImageFileIndex(int PageIndex);
	}

	public interface CscXDocInfo : ICscXDocInfo { }

	/// <summary>
	/// Every Insert form, and MoveInto, takes the index last. Move takes two positions within the
	/// collection.
	/// </summary>
	public interface ICscXDocInfos
	{
		void Add(CscXDocInfo pDocInfo);
		void Remove(int Index);
		void Insert(CscXDocInfo pDoc, int Index);
		void AddByFilename(string XDocFileName);
		void InsertByFilename(string XDocFileName, int Index);
		void AddByXDoc(CscXDocument pXDoc);
		void InsertByXDoc(CscXDocument pXDoc, int Index);
		void Move(int OldIndex, int NewIndex);
		void MoveInto(CscXDocInfo pDoc, int Index);
		void CreateByFilename(string XDocFileName, int Index);
	}

	public interface CscXDocInfos : ICscXDocInfos { }

	public interface ICscXDocKeywords
	{
		void Clear();
		void Add(CscXDocKeyword pKeyword);
		void Delete(int Index);
	}

	public interface CscXDocKeywords : ICscXDocKeywords { }

	public interface ICscXDocLicensing
	{
		void ActivateLicense(string CompanyName, string DeveloperName, string ExpirationDate, int CheckSum);
	}

	public interface CscXDocLicensing : ICscXDocLicensing { }

	public interface ICscXDocLines
	{
		void Append(CscXDocLine pWord);
		void Remove(int Index);
		void Clear();
	}

	public interface CscXDocLines : ICscXDocLines { }

	/// <summary>
	/// Content goes onto a page one item per call, through a separate Add method for each kind:
	/// word, line, box, barcode and anchor zone.
	/// </summary>
	public interface ICscXDocPage
	{
		void AddWord(CscXDocWord pWord);
		void AddLine(CscXDocLine pLine);
		void AddBox(CscXDocBox pBox);
		void AddBarcode(CscXDocBarcode pBarcode);
		/// <summary>
		/// Besides the file name and separator characters, the import reports two bools through out
		/// parameters, which the implementation must assign before it returns.
		/// </summary>
		void ImportIndiciusXml(string FileName, string sepCharacters, out bool bSkipClassification, out bool bSkipExtraction);
		void AddAnchorZone(CscXDocAnchorZone pAnchorZone);
	}

	public interface CscXDocPage : ICscXDocPage { }

	/// <summary>
	/// Insert takes the page first and the index second, the reverse of ICscXDocChars.Insert.
	/// </summary>
	public interface ICscXDocPages
	{
		void Append(CscXDocPage pPage);
		void Remove(int Index);
		void Insert(CscXDocPage pPage, int Index);
	}

	public interface CscXDocPages : ICscXDocPages { }

	/// <summary>
	/// Each analysis is a separate call. AnalyzeBlocks takes an int distance, and AnalyzeWordGroups
	/// takes a string of combiner characters and a UseLines flag.
	/// </summary>
	public interface ICscXDocRepresentation
	{
		void AnalyzeLines();
		void SortTextLines();
		void AnalyzeBlocks(int BlockDistance);
		void AnalyzeWordGroups(string Combiners, bool UseLines);
	}

	public interface CscXDocRepresentation : ICscXDocRepresentation { }

	/// <summary>
	/// Representations are created and found by name but removed by position. CreateFromPDF returns
	/// nothing, unlike Create.
	/// </summary>
	public interface ICscXDocRepresentations
	{
		CscXDocRepresentation Create(string Name);
		void Remove(int Index);
		CscXDocRepresentation get_ItemByName(string Name);
		void CreateFromPDF(string SeparationCharacters);
	}

	public interface CscXDocRepresentations : ICscXDocRepresentations { }

	/// <summary>
	/// Mirrors ICscXDocFields without Move: lookup, creation and the existence test go by name,
	/// removal goes by position, and Clear takes nothing.
	/// </summary>
	public interface ICscXDocSubFields
	{
		CscXDocSubField get_ItemByName(string Name);
		CscXDocSubField Create(string Name);
		void Remove(int Index);
		bool get_Exists(string Name);
		void Clear();
	}

	public interface CscXDocSubFields : ICscXDocSubFields { }

	/// <summary>
	/// Cell content is added one CscXDocWord per call.
	/// </summary>
	public interface ICscXDocTableCell
	{
		void AddWordData(CscXDocWord pWord);
	}

	public interface CscXDocTableCell : ICscXDocTableCell { }

	public interface ICscXDocTableCellTemplate
	{
		void CalcCellType(string CellText);
	}

	public interface CscXDocTableCellTemplate : ICscXDocTableCellTemplate { }

	/// <summary>
	/// ItemExists and get_ItemByGCID key on a GCID, while Remove takes a positional Index. Both are
	/// plain ints, so passing one where the other is meant compiles without complaint.
	/// </summary>
	public interface ICscXDocTableCellTemplates
	{
		void Append(CscXDocTableCellTemplate pCell);
		void Clear();
		void Remove(int Index);
		bool ItemExists(int GCID);
		CscXDocTableCellTemplate get_ItemByGCID(int GCID);
	}

	public interface CscXDocTableCellTemplates : ICscXDocTableCellTemplates { }

	public interface ICscXDocTableCells
	{
		CscXDocTableCell get_ItemByName(string Name);
	}

	public interface CscXDocTableCells : ICscXDocTableCells { }

	/// <summary>
	/// QuickCreate takes the column count before the row count. Each geometry getter takes a page
	/// index, so it answers for one page only.
	/// </summary>
	public interface ICscXDocTable
	{
		void QuickCreate(int Columns, int Rows);
		void Clear();
		int get_Top(int PageIndex);
		int get_Width(int PageIndex);
		int get_Height(int PageIndex);
		/// <summary>
		/// The sum is the return value, and a bool comes back through the out parameter. The two
		/// forms differ only in whether the column is chosen by index or by name.
		/// </summary>
		double GetColumnSum(int ColumnIndex, out bool bSumIsValid);
		double GetColumnSumByName(string ColumnName, out bool bSumIsValid);
		void InterpolateFromFirstLine();
		/// <summary>
		/// The starting cell is given row first, then column.
		/// </summary>
		int GetInvalidCellCount(int StartRow, int StartCol);
		int GetEndOfTableTextLineIndex(int PageIndex);
	}

	public interface CscXDocTable : ICscXDocTable { }

	/// <summary>
	/// Columns expose only per-page geometry, through the same three getters as tables and rows.
	/// </summary>
	public interface ICscXDocTableColumn
	{
		int get_Top(int PageIndex);
		int get_Width(int PageIndex);
		int get_Height(int PageIndex);
	}

	public interface CscXDocTableColumn : ICscXDocTableColumn { }

	/// <summary>
	/// get_ItemExists tests a column name. The field and subfield collections call the same test
	/// get_Exists.
	/// </summary>
	public interface ICscXDocTableColumns
	{
		CscXDocTableColumn get_ItemByName(string Name);
		bool get_ItemExists(string Name);
	}

	public interface CscXDocTableColumns : ICscXDocTableColumns { }

	/// <summary>
	/// The line count is set and read as a whole, while the optional flag is set and read per line
	/// index. InitFromTable takes the table first and the document second.
	/// </summary>
	public interface ICscXDocTableLineItemTemplate
	{
		void SetLineCount(int Count);
		int GetLineCount();
		bool IsLineOptional(int Index);
		void SetLineOptional(int Index, bool bOptional);
		void InitFromTable(CscXDocTable pTable, CscXDocument pXDoc);
	}

	public interface CscXDocTableLineItemTemplate : ICscXDocTableLineItemTemplate { }

	public interface ICscXDocTableRow
	{
		int get_Top(int PageIndex);
		int get_Width(int PageIndex);
		int get_Height(int PageIndex);
		/// <summary>
		/// The delimiter is a string, so it can be longer than one character. CopyProps takes
		/// another row as its source.
		/// </summary>
		string get_Text(string Delimiter);
		void CopyProps(CscXDocTableRow pAntoherRow);
	}

	public interface CscXDocTableRow : ICscXDocTableRow { }

	/// <summary>
	/// The collection creates rows itself: Append and Insert return the new row instead of taking
	/// one. Move and Swap each take two positions.
	/// </summary>
	public interface ICscXDocTableRows
	{
		CscXDocTableRow Append();
		void Clear();
		void Remove(int Index);
		void Move(int FromIndex, int ToIndex);
		void Swap(int Index1, int Index2);
		CscXDocTableRow Insert(int Index);
	}

	public interface CscXDocTableRows : ICscXDocTableRows { }

	public interface ICscXDocTextLines
	{
		void Append(CscXDocTextLine pLine);
		void Remove(int Index);
		void Insert(CscXDocTextLine pLine, int Index);
	}

	public interface CscXDocTextLines : ICscXDocTextLines { }

	/// <summary>
	/// These interfaces declare no members, so here they serve only as parameter and return types.
	/// Any object that implements one can be passed where it is expected.
	/// </summary>
	public interface CscXDocument { }
	public interface CscXDocWord { }
	public interface CscXDocLine { }
	public interface CscXDocTextLine { }
	public interface CscXDocBox { }
	public interface CscXDocBlock { }
	public interface CscXDocBarcode { }
	public interface CscXDocAnchorZone { }
	public interface CscXDocAnnotation { }
	public interface CscXDocImage { }
	public interface CscXDocKeyword { }
	public interface CscXDocSubField { }
	public interface CscXDocFieldAlternative { }
	public interface CscXDocFieldStateLog { }
	public interface ICscXDocVerificationItem { }
	public interface ICscImage { }
	public interface ICscColorConversion { }

	/// <summary>
	/// The enum has no named members, so a value can only be obtained by casting an integer.
	/// </summary>
	public enum CscXFolderAccessPermissions
	{
	}

	/// <summary>
	/// Callbacks for a single document carry plain indexes: a field index, or a table index with
	/// row and column indexes. Validity and verified changes carry a bool.
	/// </summary>
	public interface _ICscXDocumentEvents
	{
		void FieldTextChanged(int lFieldIndex);
		void FieldStateChanged(int lFieldIndex);
		void TableCellTextChanged(int lTableIndex, int lRowIndex, int lColumnIndex);
		void TableCellStateChanged(int lTableIndex, int lRowIndex, int lColumnIndex);
		void TableRowAdded(int lTableIndex, int lRowIndex);
		void TableRowDeleted(int lTableIndex, int lRowIndex);
		void TableRowsCleared(int lTableIndex);
		void DocumentStateChanged(bool bValid);
		void DocumentSaved();
		void PageStructureChanged();
		/// <summary>
		/// Carries the source table and row and the destination table, but no destination row
		/// index.
		/// </summary>
		void TableRowMoved(int lFromTableIndex, int lFromRowIndex, int lToTableIndex);
		void TableRowsSwapped(int nTableIndex, int nRow1, int nRow2);
		void DocumentNextValidationInstanceChanged(int lValidationIndex);
		void FieldVerifiedChanged(int lFieldIndex);
		void DocumentVerifiedChanged(bool bVerified);
		void FieldChanged(int lFieldIndex);
		void TableCellChanged(int lTableIndex, int lRowIndex, int lColumnIndex);
	}

	public interface _ICscXDocumentEvents_Event { }

	/// <summary>
	/// Each delegate has the same parameters as the same-named method of _ICscXDocumentEvents, so a
	/// method that matches one also matches the other.
	/// </summary>
	public delegate void _ICscXDocumentEvents_FieldTextChangedEventHandler(int lFieldIndex);
	public delegate void _ICscXDocumentEvents_FieldStateChangedEventHandler(int lFieldIndex);
	public delegate void _ICscXDocumentEvents_TableCellTextChangedEventHandler(int lTableIndex, int lRowIndex, int lColumnIndex);
	public delegate void _ICscXDocumentEvents_TableCellStateChangedEventHandler(int lTableIndex, int lRowIndex, int lColumnIndex);
	public delegate void _ICscXDocumentEvents_TableRowAddedEventHandler(int lTableIndex, int lRowIndex);
	public delegate void _ICscXDocumentEvents_TableRowDeletedEventHandler(int lTableIndex, int lRowIndex);
	public delegate void _ICscXDocumentEvents_TableRowsClearedEventHandler(int lTableIndex);
	public delegate void _ICscXDocumentEvents_DocumentStateChangedEventHandler(bool bValid);
	public delegate void _ICscXDocumentEvents_DocumentSavedEventHandler();
	public delegate void _ICscXDocumentEvents_PageStructureChangedEventHandler();
	public delegate void _ICscXDocumentEvents_TableRowMovedEventHandler(int lFromTableIndex, int lFromRowIndex, int lToTableIndex);
	public delegate void _ICscXDocumentEvents_TableRowsSwappedEventHandler(int nTableIndex, int nRow1, int nRow2);
	public delegate void _ICscXDocumentEvents_DocumentNextValidationInstanceChangedEventHandler(int lValidationIndex);
	public delegate void _ICscXDocumentEvents_FieldVerifiedChangedEventHandler(int lFieldIndex);
	public delegate void _ICscXDocumentEvents_DocumentVerifiedChangedEventHandler(bool bVerified);
	public delegate void _ICscXDocumentEvents_FieldChangedEventHandler(int lFieldIndex);
	public delegate void _ICscXDocumentEvents_TableCellChangedEventHandler(int lTableIndex, int lRowIndex, int lColumnIndex);

	/// <summary>
	/// Folder callbacks identify objects by id and add an index or a field id.
	/// DocumentStateChanged, DocumentNextValidationInstanceChanged and DocumentVerifiedChanged
	/// share their names with document events but take different parameters.
	/// </summary>
	public interface _ICscXFolderEvents
	{
		void DocumentStateChanged(int DocumentObjID, bool StateFlags);
		void FolderStateChanged(int FolderObjID, bool StateFlags);
		void FolderFieldTextChanged(int aFolderObjId, int aFolderFieldId);
		void FolderFieldStateChanged(int aFolderObjId, int aFolderFieldId);
		/// <summary>
		/// The add, remove and move callbacks report the new index, the old index, or both in
		/// old-then-new order.
		/// </summary>
		void DocumentAdded(int aDocumentObjId, int aNewIndex);
		void DocumentRemoved(int aDocumentObjId, int aOldIndex);
		void DocumentMoved(int aDocumentObjId, int aOldIndex, int aNewIndex);
		void DocumentPageStructureChanged(int aDocumentObjId);
		void FolderAdded(int aFolderObjId, int aNewIndex);
		void FolderRemoved(int aFolderObjId, int aOldIndex);
		void FolderMoved(int aFolderObjId, int aOldIndex, int aNewIndex);
		void DocumentFieldTextChanged(int aDocumentObjId, int aDocumentFieldId);
		void FolderDisplayTextChanged(int aFolderObjId);
		void DocumentDisplayTextChanged(int aDocumentObjId);
		void DocumentFieldStateChanged(int aDocumentObjId, int aDocumentFieldId);
		void DocumentNextValidationInstanceChanged(int aDocumentObjId, int aDocumentFieldId);
		void FolderNextValidationInstanceChanged(int aFolderObjId, int aFolderFieldId);
		void FolderFieldVerifiedChanged(int aFolderObjId, int aFolderFieldId);
		void DocumentFieldVerifiedChanged(int aDocumentObjId, int aDocumentFieldId);
		void DocumentVerifiedChanged(int aDocumentObjId, bool aIsVerified);
		void FolderVerifiedChanged(int aFolderObjId, bool aIsVerified);
		/// <summary>
		/// The XML is passed by ref, so a handler can replace the string and the caller sees the
		/// replacement after the call.
		/// </summary>
		void XDocumentCreated(ref string bstrXml);
		void DocumentClassChanged(int aDocumentObjId);
		void FolderFieldChanged(int aFolderObjId, int aFolderFieldId);
		void DocumentFieldChanged(int aDocumentObjId, int aDocumentFieldId);
	}

	public interface _ICscXFolderEvents_Event { }

	/// <summary>
	/// As with the document events, each delegate copies the parameter list of the same-named
	/// folder event method, including the ref string of XDocumentCreated.
	/// </summary>
	public delegate void _ICscXFolderEvents_DocumentStateChangedEventHandler(int DocumentObjID, bool StateFlags);
	public delegate void _ICscXFolderEvents_FolderStateChangedEventHandler(int FolderObjID, bool StateFlags);
	public delegate void _ICscXFolderEvents_FolderFieldTextChangedEventHandler(int aFolderObjId, int aFolderFieldId);
	public delegate void _ICscXFolderEvents_FolderFieldStateChangedEventHandler(int aFolderObjId, int aFolderFieldId);
	public delegate void _ICscXFolderEvents_DocumentAddedEventHandler(int aDocumentObjId, int aNewIndex);
	public delegate void _ICscXFolderEvents_DocumentRemovedEventHandler(int aDocumentObjId, int aOldIndex);
	public delegate void _ICscXFolderEvents_DocumentMovedEventHandler(int aDocumentObjId, int aOldIndex, int aNewIndex);
	public delegate void _ICscXFolderEvents_DocumentPageStructureChangedEventHandler(int aDocumentObjId);
	public delegate void _ICscXFolderEvents_FolderAddedEventHandler(int aFolderObjId, int aNewIndex);
	public delegate void _ICscXFolderEvents_FolderRemovedEventHandler(int aFolderObjId, int aOldIndex);
	public delegate void _ICscXFolderEvents_FolderMovedEventHandler(int aFolderObjId, int aOldIndex, int aNewIndex);
	public delegate void _ICscXFolderEvents_DocumentFieldTextChangedEventHandler(int aDocumentObjId, int aDocumentFieldId);
	public delegate void _ICscXFolderEvents_FolderDisplayTextChangedEventHandler(int aFolderObjId);
	public delegate void _ICscXFolderEvents_DocumentDisplayTextChangedEventHandler(int aDocumentObjId);
	public delegate void _ICscXFolderEvents_DocumentFieldStateChangedEventHandler(int aDocumentObjId, int aDocumentFieldId);
	public delegate void _ICscXFolderEvents_DocumentNextValidationInstanceChangedEventHandler(int aDocumentObjId, int aDocumentFieldId);
	public delegate void _ICscXFolderEvents_FolderNextValidationInstanceChangedEventHandler(int aFolderObjId, int aFolderFieldId);
	public delegate void _ICscXFolderEvents_FolderFieldVerifiedChangedEventHandler(int aFolderObjId, int aFolderFieldId);
	public delegate void _ICscXFolderEvents_DocumentFieldVerifiedChangedEventHandler(int aDocumentObjId, int aDocumentFieldId);
	public delegate void _ICscXFolderEvents_DocumentVerifiedChangedEventHandler(int aDocumentObjId, bool aIsVerified);
	public delegate void _ICscXFolderEvents_FolderVerifiedChangedEventHandler(int aFolderObjId, bool aIsVerified);
	public delegate void _ICscXFolderEvents_XDocumentCreatedEventHandler(ref string bstrXml);
	public delegate void _ICscXFolderEvents_DocumentClassChangedEventHandler(int aDocumentObjId);
	public delegate void _ICscXFolderEvents_FolderFieldChangedEventHandler(int aFolderObjId, int aFolderFieldId);
	public delegate void _ICscXFolderEvents_DocumentFieldChangedEventHandler(int aDocumentObjId, int aDocumentFieldId);
}
