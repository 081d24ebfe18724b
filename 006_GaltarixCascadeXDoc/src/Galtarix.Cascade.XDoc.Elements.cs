/*
 * Declares managed wrappers for a family of COM coclasses: collections of blocks, boxes,
 * characters, field alternatives, fields, field state logs, images, document infos, keywords and
 * lines, plus character, field, info and licensing objects, along with enumerations for their
 * options. Each class is marked ComImport with a Guid, so constructing it makes the runtime
 * activate the registered COM class with that CLSID instead of running managed code. Every method
 * is virtual extern with InternalCall and Runtime code type, so the runtime supplies the body and
 * forwards the call through COM interop to the native object. Strings cross as BSTRs and object
 * arguments as COM interface pointers, and no managed state is kept.
 */
namespace Galtarix.Cascade.XDoc
{
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// ClassInterfaceType.None means no class interface is generated for this type, so callers
    /// reach its members through the two interfaces it implements. FCanCreate marks the coclass as
    /// creatable in the type library, which is what lets a plain new expression activate it.
    /// </summary>
    [ComImport, Guid("DE60388E-7A40-4B0D-87B5-3557CFD81D0D"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public class CscXDocBlocksClass : ICscXDocBlocks, CscXDocBlocks
    {
        /// <summary>
        /// The block is marshaled as an interface pointer, so any object implementing CscXDocBlock
        /// can be passed; a managed implementation would be exposed to the native side through a
        /// COM-callable wrapper.
        /// </summary>
        [DispId(1), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void Append([In, MarshalAs(UnmanagedType.Interface)] CscXDocBlock pBlock);
        [DispId(3), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void Remove([In] int Index);
        /// <summary>
        /// Insert takes the object first and the position second, the reverse of
        /// CscXDocCharsClass.Insert. Swapping the order fails at compile time because one argument
        /// is an int and the other an interface.
        /// </summary>
        [DispId(4), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void Insert([In, MarshalAs(UnmanagedType.Interface)] CscXDocBlock pBlock, [In] int Index);
    }

    /// <summary>
    /// Same activation pattern as the blocks collection, with its own CLSID; the DispId values are
    /// scoped to this coclass, so reusing 1, 3 and 4 here does not clash with other classes.
    /// </summary>
    [ComImport, ClassInterface(ClassInterfaceType.None), Guid("9CA45A99-6CA8-4F1F-BBDB-D96A720537DA"), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public class CscXDocBoxesClass : ICscXDocBoxes, CscXDocBoxes
    {
        /// <summary>
        /// The parameter is named pWord although its type is CscXDocBox; callers using named
        /// arguments must write pWord.
        /// </summary>
        [DispId(1), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void Append([In, MarshalAs(UnmanagedType.Interface)] CscXDocBox pWord);
        [DispId(3), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void Remove([In] int Index);
        [DispId(4), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void Clear();
    }

    /// <summary>
    /// Character coclass; its two members take or return nothing but other character objects, so
    /// alternatives are supplied as full CscXDocChar instances rather than as plain chars.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate), Guid("4083B5B2-B627-428B-B456-4A63AF44E3D8"), ComImport]
    public class CscXDocCharClass : ICscXDocChar, CscXDocChar
    {
        [DispId(10), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void ClearAlternatives();
        /// <summary>
        /// AppendAlternative passes another CscXDocChar by interface pointer, and ClearAlternatives
        /// takes no arguments.
        /// </summary>
        [DispId(11), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void AppendAlternative([In, MarshalAs(UnmanagedType.Interface)] CscXDocChar pChar);
    }

    [ClassInterface(ClassInterfaceType.None), Guid("FC3F85F3-B3CB-48D2-9979-6382C21FD93A"), ComImport, TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public class CscXDocCharsClass : ICscXDocChars, CscXDocChars
    {
        /// <summary>
        /// Append uses DispId 2 here, whereas the blocks, boxes, images and lines collections put
        /// Append at DispId 1; late-bound callers must use the numbers declared on this class.
        /// </summary>
        [DispId(2), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void Append([In, MarshalAs(UnmanagedType.Interface)] CscXDocChar pChar);
        /// <summary>
        /// Index comes first here, unlike the blocks and infos collections, where the object
        /// precedes the index.
        /// </summary>
        [DispId(3), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void Insert([In] int Index, [In, MarshalAs(UnmanagedType.Interface)] CscXDocChar pChar);
        [DispId(4), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void Remove([In] int Index);
        /// <summary>
        /// 0x12 is 18 in decimal. The XML text is handed over as a single BSTR, and its
        /// interpretation happens on the native side.
        /// </summary>
        [DispId(0x12), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void ParseXml([In, MarshalAs(UnmanagedType.BStr)] string newVal);
    }

    [ComImport, Guid("2276FEB8-CD3C-43A5-A643-75E179EB465E"), TypeLibType(TypeLibTypeFlags.FCanCreate), ClassInterface(ClassInterfaceType.None)]
    public class CscXDocFieldAlternativesClass : ICscXDocFieldAlternatives, CscXDocFieldAlternatives
    {
        /// <summary>
        /// Create takes no arguments and returns the new alternative as an interface pointer, which
        /// the runtime wraps in a runtime-callable wrapper. This class exposes no Append method, so
        /// Create is its only member that yields an alternative.
        /// </summary>
        [DispId(3), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscXDocFieldAlternative Create();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(4)]
        public virtual extern void Remove([In] int Index);
    }

    [Guid("E71DAB52-BDFA-44F6-924B-BD34C0872C34"), ClassInterface(ClassInterfaceType.None), ComImport, TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public class CscXDocFieldClass : ICscXDocField, CscXDocField
    {
        /// <summary>
        /// Neither parameter carries [In], unlike most methods here; for a by-value int and
        /// interface pointer, In is already the default direction, so the marshaling is the same.
        /// </summary>
        [DispId(0x10), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void InitFromAlternative(int Index, [MarshalAs(UnmanagedType.Interface)] CscXDocField pField);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x17)]
        public virtual extern void Clear();
        /// <summary>
        /// InitFromField and InitFromSubField take a field and a subfield respectively, each as an
        /// interface pointer.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x20)]
        public virtual extern void InitFromField([In, MarshalAs(UnmanagedType.Interface)] CscXDocField pField);
        [DispId(0x21), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void InitFromSubField([In, MarshalAs(UnmanagedType.Interface)] CscXDocSubField pSubField);
        /// <summary>
        /// 0x2e is 46 decimal; this method takes no arguments.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x2e)]
        public virtual extern void InitLineItemTemplate();
    }

    [ClassInterface(ClassInterfaceType.None), Guid("66561A5F-CC20-489C-A352-696D0F9719F1"), ComImport, TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public class CscXDocFieldStateLogsClass : ICscXDocFieldStateLogs, CscXDocFieldStateLogs
    {
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(3)]
        public virtual extern void Add([In, MarshalAs(UnmanagedType.Interface)] CscXDocFieldStateLog pNewInfo);
        [DispId(4), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void Clear();
    }

    [ComImport, Guid("809366E5-2D12-4564-9EDD-3ACE5A65FF05"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public class CscXDocFieldsClass : ICscXDocFields, CscXDocFields
    {
        /// <summary>
        /// C# has no named indexed properties, so the parameterized COM property getter for
        /// ItemByName appears as a get_ method that takes the name as a BSTR.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(3)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscXDocField get_ItemByName([In, MarshalAs(UnmanagedType.BStr)] string Name);
        [DispId(4), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscXDocField Create([In, MarshalAs(UnmanagedType.BStr)] string Name);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(5)]
        public virtual extern void Remove([In] int Index);
        /// <summary>
        /// get_Exists takes the same kind of name argument as get_ItemByName and Create, so it can
        /// be called first to test a name.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(6)]
        public virtual extern bool get_Exists([In, MarshalAs(UnmanagedType.BStr)] string Name);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(7)]
        public virtual extern void Clear();
        /// <summary>
        /// Move takes two positions, the current index and the target index, both passed by value.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(8)]
        public virtual extern void Move([In] int OldIndex, [In] int NewIndex);
    }

    [TypeLibType(TypeLibTypeFlags.FCanCreate), ComImport, ClassInterface(ClassInterfaceType.None), Guid("E890A945-91FE-4C0E-A2E6-F9562BF0339D")]
    public class CscXDocImagesClass : ICscXDocImages, CscXDocImages
    {
        [DispId(1), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void Append([In, MarshalAs(UnmanagedType.Interface)] CscXDocImage pImage);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(3)]
        public virtual extern void Remove([In] int Index);
    }

    /// <summary>
    /// The largest coclass in this file. Its DispIds mix decimal and hex notation but are plain
    /// ints, for example 20 equals 0x14 and 40 equals 0x28.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate), Guid("982C0E52-0471-45BC-8000-FF5A46C97A2D"), ComImport]
    public class CscXDocInfoClass : ICscXDocInfo, CscXDocInfo
    {
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(7)]
        public virtual extern void UnloadDocument();
        /// <summary>
        /// The two initializers take a file name as a BSTR; the image and text variants sit at
        /// DispIds 15 and 0x10, that is 15 and 16.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(15)]
        public virtual extern void InitializeFromImageFile([In, MarshalAs(UnmanagedType.BStr)] string FileName);
        [DispId(0x10), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void InitializeFromTextFile([In, MarshalAs(UnmanagedType.BStr)] string FileName);
        [DispId(20), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void SetModified([In] bool newVal);
        [DispId(0x15), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void ReloadXValuesFromXDoc();
        /// <summary>
        /// ReplaceXDoc passes the replacement document as an interface pointer.
        /// </summary>
        [DispId(0x17), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void ReplaceXDoc([In, MarshalAs(UnmanagedType.Interface)] CscXDocument pXDoc);
        [DispId(0x18), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void MarkDocumentAsInvalid([In, MarshalAs(UnmanagedType.BStr)] string ErrorMessage);
        [DispId(0x1a), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void RestoreInitialValidState();
        [DispId(0x1b), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void ClearDocumentInformation();
        /// <summary>
        /// Parameterized getters such as ValidForInstance, CorrectionField, ImageRotation and
        /// ImageFileIndex appear as get_ methods, each taking one int index.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x1f)]
        public virtual extern bool get_ValidForInstance([In] int InstanceIndex);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x21)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string get_CorrectionField([In] int Index);
        /// <summary>
        /// The enum return value is marshaled as its underlying integer, so any value the native
        /// side returns is cast directly to CscXDocRotationTypeEnum.
        /// </summary>
        [DispId(0x25), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern CscXDocRotationTypeEnum get_ImageRotation([In] int PageIndex);
        [DispId(0x26), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void RestoreInitialVerifiedState();
        /// <summary>
        /// FHidden hides a member from type library browsers, but C# callers can still invoke it
        /// directly through this class.
        /// </summary>
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [DispId(0x27), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void SetFolderAccessPermissions([In] uint nNewVal);
        /// <summary>
        /// The singular and plural forms differ in their types: the plural setter and getter use a
        /// raw uint, while the singular setter takes a CscXFolderAccessPermissions value and the
        /// singular getter returns a bool for one value to check.
        /// </summary>
        [DispId(40), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), TypeLibFunc(TypeLibFuncFlags.FHidden)]
        public virtual extern void SetFolderAccessPermission([In] CscXFolderAccessPermissions eNewVal);
        [TypeLibFunc(TypeLibFuncFlags.FHidden), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x29)]
        public virtual extern uint GetFolderAccessPermissions();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), TypeLibFunc(TypeLibFuncFlags.FHidden), DispId(0x2a)]
        public virtual extern bool GetFolderAccessPermission([In] CscXFolderAccessPermissions eValToCheck);
        [DispId(0x2c), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool Normalize();
        /// <summary>
        /// GetCacheValue and SetCacheValue exchange key and value strings as BSTRs.
        /// </summary>
        [return: MarshalAs(UnmanagedType.BStr)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x2d)]
        public virtual extern string GetCacheValue([In, MarshalAs(UnmanagedType.BStr)] string Key);
        [DispId(0x2e), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void SetCacheValue([In, MarshalAs(UnmanagedType.BStr)] string Key, [MarshalAs(UnmanagedType.BStr), In] string Value);
        /// <summary>
        /// FieldValuesToCache and Normalize return bool, while ClearCache returns nothing.
        /// </summary>
        [DispId(0x2f), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool FieldValuesToCache();
        [DispId(0x30), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void ClearCache();
        [DispId(0x33), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern int get_ImageFileIndex([In] int PageIndex);
    }

    /// <summary>
    /// Without explicit values, the first three members are 0, 1 and 2; FromText and FromPDF are
    /// set to 4 and 8. The enum has no Flags attribute, so a combined value such as
    /// (CscXDocInfoInitMode)6 prints as "6" from ToString.
    /// </summary>
    public enum CscXDocInfoInitMode
    {
        CscXDocIIMFromNone,
        CscXDocIIMFromXDoc,
        CscXDocIIMFromImage,
        CscXDocIIMFromText = 4,
        CscXDocIIMFromPDF = 8
    }

    /// <summary>
    /// Documents can be added to this collection in three forms: an existing CscXDocInfo, a file
    /// name, or a CscXDocument. Each form has both an append-style and an index-taking variant.
    /// </summary>
    [ComImport, TypeLibType(TypeLibTypeFlags.FCanCreate), Guid("874B3F68-4A73-496A-B394-F47FA2D1DD32"), ClassInterface(ClassInterfaceType.None)]
    public class CscXDocInfosClass : ICscXDocInfos, CscXDocInfos
    {
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(1)]
        public virtual extern void Add([In, MarshalAs(UnmanagedType.Interface)] CscXDocInfo pDocInfo);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(3)]
        public virtual extern void Remove([In] int Index);
        [DispId(4), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void Insert([In, MarshalAs(UnmanagedType.Interface)] CscXDocInfo pDoc, [In] int Index);
        /// <summary>
        /// The ByFilename variants take the file name as a BSTR, and the insert form takes an index
        /// after it.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(5)]
        public virtual extern void AddByFilename([In, MarshalAs(UnmanagedType.BStr)] string XDocFileName);
        [DispId(6), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void InsertByFilename([In, MarshalAs(UnmanagedType.BStr)] string XDocFileName, [In] int Index);
        [DispId(7), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void AddByXDoc([In, MarshalAs(UnmanagedType.Interface)] CscXDocument pXDoc);
        [DispId(8), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void InsertByXDoc([In, MarshalAs(UnmanagedType.Interface)] CscXDocument pXDoc, [In] int Index);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(9)]
        public virtual extern void Move([In] int OldIndex, [In] int NewIndex);
        /// <summary>
        /// MoveInto takes a document info and a target index, unlike Move, which takes two indices.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(10)]
        public virtual extern void MoveInto([In, MarshalAs(UnmanagedType.Interface)] CscXDocInfo pDoc, [In] int Index);
        /// <summary>
        /// This member is hidden from type library browsers and takes the same argument shape as
        /// InsertByFilename.
        /// </summary>
        [TypeLibFunc(TypeLibFuncFlags.FHidden), DispId(11), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void CreateByFilename([In, MarshalAs(UnmanagedType.BStr)] string XDocFileName, [In] int Index);
    }

    /// <summary>
    /// All members take implicit sequential values, from CscXDocICManual = 0 through
    /// CscXDocICNotManual = 7.
    /// </summary>
    public enum CscXDocInvoiceColumns
    {
        CscXDocICManual,
        CscXDocICSinglePrice,
        CscXDocICTotalPrice,
        CscXDocICDiscount,
        CscXDocICPosition,
        CscXDocICDescription,
        CscXDocICQuantity,
        CscXDocICNotManual
    }

    /// <summary>
    /// Values run 0, 1 and 2, so default(CscXDocKeywordState) is CscXDocKeywordsEmpty.
    /// </summary>
    public enum CscXDocKeywordState
    {
        CscXDocKeywordsEmpty,
        CscXDocKeywordsAutoDetected,
        CscXDocKeywordsManualSelected
    }

    /// <summary>
    /// This collection names its removal method Delete rather than Remove, and its Add and Delete
    /// parameters carry no [In] attribute. For by-value arguments that is already the default
    /// direction.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None), Guid("510CAC30-49D3-469E-9F19-58CC04CA9F00"), ComImport, TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public class CscXDocKeywordsClass : ICscXDocKeywords, CscXDocKeywords
    {
        [DispId(2), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void Clear();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(3)]
        public virtual extern void Add([MarshalAs(UnmanagedType.Interface)] CscXDocKeyword pKeyword);
        [DispId(4), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void Delete(int Index);
    }

    [ClassInterface(ClassInterfaceType.None), Guid("C70B9A23-EBA9-49BD-BCEA-3BF6F877A618"), TypeLibType(TypeLibTypeFlags.FCanCreate), ComImport]
    public class CscXDocLicensingClass : ICscXDocLicensing, CscXDocLicensing
    {
        /// <summary>
        /// The expiration date crosses as a BSTR string rather than a DateTime, so callers must
        /// format it themselves. The check sum is a plain int passed by value alongside the three
        /// strings.
        /// </summary>
        [DispId(1), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void ActivateLicense([In, MarshalAs(UnmanagedType.BStr)] string CompanyName, [In, MarshalAs(UnmanagedType.BStr)] string DeveloperName, [MarshalAs(UnmanagedType.BStr), In] string ExpirationDate, [In] int CheckSum);
    }

    /// <summary>
    /// Horizontal is 0 and Vertical is 1, so an uninitialized value reads as horizontal.
    /// </summary>
    public enum CscXDocLineDirections
    {
        CscXDocLineDirectionHorizontal,
        CscXDocLineDirectionVertical
    }

    /// <summary>
    /// Values run from 0 for Normal to 3 for DoubleSlashed.
    /// </summary>
    public enum CscXDocLineTypes
    {
        CscXDocLineTypeNormal,
        CscXDocLineTypeDotted,
        CscXDocLineTypeSlashed,
        CscXDocLineTypeDoubleSlashed
    }

    /// <summary>
    /// Same shape as the boxes collection, with Append, Remove and Clear at DispIds 1, 3 and 4; its
    /// Append parameter is also named pWord while typed as CscXDocLine.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate), ComImport, Guid("66CBA82A-352F-49E1-8EAC-062E75238A3F")]
    public class CscXDocLinesClass : ICscXDocLines, CscXDocLines
    {
        [DispId(1), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void Append([In, MarshalAs(UnmanagedType.Interface)] CscXDocLine pWord);
        [DispId(3), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void Remove([In] int Index);
        [DispId(4), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void Clear();
    }

    /// <summary>
    /// Members take sequential values from CscXDocModuleUnknown = 0 to CscXDocServerKBLearning = 7,
    /// so default(CscXDocModuleStatistic) is CscXDocModuleUnknown.
    /// </summary>
    public enum CscXDocModuleStatistic
    {
        CscXDocModuleUnknown,
        CscXDocCorrection,
        CscXDocValidation,
        CscXDocDocumentReview,
        CscXDocVerification,
        CscXDocServerInstance1,
        CscXDocServerInstance2,
        CscXDocServerKBLearning
    }
}
