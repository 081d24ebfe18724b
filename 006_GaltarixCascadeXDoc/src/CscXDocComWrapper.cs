/*
 * Declares managed wrappers for COM classes of a document model: pages, page collections,
 * representations, sub-fields, table parts, text lines, and one plain rotation enum. Each class is
 * marked ComImport with a fixed CLSID, so creating one with new asks COM to instantiate that
 * class. Each extern method has no managed body, and the runtime forwards the call to the COM
 * object. Values cross by the MarshalAs rules shown: strings as BSTRs, objects as interface
 * pointers, ints and bools by value, and out bools written by the callee. The classes declare no
 * fields, so all state lives in the COM objects.
 */
using System;
using System.Runtime.InteropServices;
namespace Galtarix.Cascade.XDoc
{
  /// <summary>
  /// The Guid is the CLSID that COM uses to find the class, and FCanCreate marks it as creatable.
  /// With ClassInterfaceType.None no class interface is generated, so callers reach these members
  /// through the implemented interfaces.
  /// </summary>
  [ComImport, Guid("65A5D2F8-5FBF-4259-9B26-C86162161245"), TypeLibType(TypeLibTypeFlags.FCanCreate), ClassInterface(ClassInterfaceType.None)]
  public class CscXDocPageClass : ICscXDocPage, CscXDocPage
  {
    /// <summary>
    /// DispId is the identifier that late-bound IDispatch callers use for this member, so it must
    /// keep matching the COM type.
    /// </summary>
    [DispId(8)]
    public virtual extern void AddWord([MarshalAs(UnmanagedType.Interface)] CscXDocWord pWord);
    [DispId(15)]
    public virtual extern void AddLine([In, MarshalAs(UnmanagedType.Interface)] CscXDocLine pLine);
    [DispId(17)]
    public virtual extern void AddBox([In, MarshalAs(UnmanagedType.Interface)] CscXDocBox pBox);
    [DispId(20)]
    public virtual extern void AddBarcode([In, MarshalAs(UnmanagedType.Interface)] CscXDocBarcode pBarcode);
    /// <summary>
    /// FNonBrowsable hides this member from object browsers, but it can still be called. Both
    /// strings go across as BSTRs. The two out bools are set by the COM object and can be read only
    /// after the call returns.
    /// </summary>
    [TypeLibFunc(TypeLibFuncFlags.FNonBrowsable), DispId(23)]
    public virtual extern void ImportIndiciusXml([In, MarshalAs(UnmanagedType.BStr)] string FileName, [In, MarshalAs(UnmanagedType.BStr)] string sepCharacters, out bool bSkipClassification, out bool bSkipExtraction);
    [DispId(26)]
    public virtual extern void AddAnchorZone([In, MarshalAs(UnmanagedType.Interface)] CscXDocAnchorZone pAnchorZone);
  }
  [ComImport, Guid("D51BDE62-8D27-493C-9534-68FBC7DB4209"), TypeLibType(TypeLibTypeFlags.FCanCreate), ClassInterface(ClassInterfaceType.None)]
  public class CscXDocPagesClass : ICscXDocPages, CscXDocPages
  {
    /// <summary>
    /// Each of the three members of this collection is non-browsable. Pages are passed as interface
    /// pointers, and positions as ints by value.
    /// </summary>
    [TypeLibFunc(TypeLibFuncFlags.FNonBrowsable), DispId(1)]
    public virtual extern void Append([In, MarshalAs(UnmanagedType.Interface)] CscXDocPage pPage);
    [TypeLibFunc(TypeLibFuncFlags.FNonBrowsable), DispId(3)]
    public virtual extern void Remove([In] int Index);
    /// <summary>
    /// Insert takes the page first and the position second, which is the reverse of many managed
    /// list APIs.
    /// </summary>
    [TypeLibFunc(TypeLibFuncFlags.FNonBrowsable), DispId(4)]
    public virtual extern void Insert([In, MarshalAs(UnmanagedType.Interface)] CscXDocPage pPage, [In] int Index);
  }
  [ComImport, Guid("97FBA294-16DB-43FE-90DC-C0A899BAEED8"), TypeLibType(TypeLibTypeFlags.FCanCreate), ClassInterface(ClassInterfaceType.None)]
  public class CscXDocRepresentationClass : ICscXDocRepresentation, CscXDocRepresentation
  {
    [DispId(2)]
    public virtual extern void AnalyzeLines();
    [DispId(8)]
    public virtual extern void SortTextLines();
    /// <summary>
    /// The single int argument is passed by value and nothing comes back, so any result can only be
    /// seen through the COM object's state.
    /// </summary>
    [DispId(9)]
    public virtual extern void AnalyzeBlocks([In] int BlockDistance);
    /// <summary>
    /// Combiners crosses as a BSTR and UseLines as a bool. The call returns nothing.
    /// </summary>
    [DispId(16)]
    public virtual extern void AnalyzeWordGroups([In, MarshalAs(UnmanagedType.BStr)] string Combiners, [In] bool UseLines);
  }
  /// <summary>
  /// A plain managed enum with explicit values 0 through 4. Writing the numbers out keeps each name
  /// tied to its integer even if lines are reordered. It has no Flags attribute, so ORing values
  /// together gives no named member.
  /// </summary>
  public enum CscXDocRotationTypeEnum
  {
    Csc_RT_NoRotation = 0,
    Csc_RT_Clockwise = 1,
    Csc_RT_Counterclockwise = 2,
    Csc_RT_Upsidedown = 3,
    Csc_RT_Unknown = 4
  }
  [ComImport, Guid("05998965-7BD9-41D6-BBCF-EB0516D2D2A5"), TypeLibType(TypeLibTypeFlags.FCanCreate), ClassInterface(ClassInterfaceType.None)]
  public class CscXDocRepresentationsClass : ICscXDocRepresentations, CscXDocRepresentations
  {
    /// <summary>
    /// The return attribute wraps the interface pointer that comes back in a runtime-callable
    /// wrapper. The caller then works with a managed CscXDocRepresentation.
    /// </summary>
    [DispId(1)]
    [return: MarshalAs(UnmanagedType.Interface)]
    public virtual extern CscXDocRepresentation Create([In, MarshalAs(UnmanagedType.BStr)] string Name);

    [DispId(3)]
    public virtual extern void Remove([In] int Index);

    /// <summary>
    /// The get_ prefix is the accessor form of a parameterized COM property. C# can only declare
    /// that kind of property as an indexer, so it appears here as a method that takes the name.
    /// </summary>
    [DispId(4)]
    [return: MarshalAs(UnmanagedType.Interface)]
    public virtual extern CscXDocRepresentation get_ItemByName([In, MarshalAs(UnmanagedType.BStr)] string Name);

    /// <summary>
    /// The only argument is a BSTR and nothing is returned, so any representation produced is
    /// reached through the collection afterwards.
    /// </summary>
    [DispId(5)]
    public virtual extern void CreateFromPDF([In, MarshalAs(UnmanagedType.BStr)] string SeparationCharacters);
  }

  [ComImport, Guid("7D58C4FA-43B3-45E0-B441-8BE1EFC5E58B"), TypeLibType(TypeLibTypeFlags.FCanCreate), ClassInterface(ClassInterfaceType.None)]
  public class CscXDocSubFieldsClass : ICscXDocSubFields, CscXDocSubFields
  {
    [DispId(3)]
    [return: MarshalAs(UnmanagedType.Interface)]
    public virtual extern CscXDocSubField get_ItemByName([In, MarshalAs(UnmanagedType.BStr)] string Name);
    [DispId(4)]
    [return: MarshalAs(UnmanagedType.Interface)]
    public virtual extern CscXDocSubField Create([In, MarshalAs(UnmanagedType.BStr)] string Name);
    [DispId(5)]
    public virtual extern void Remove([In] int Index);
    /// <summary>
    /// This is a property accessor keyed by name that returns a bool, so callers can test for an
    /// entry before calling get_ItemByName.
    /// </summary>
    [DispId(6)]
    public virtual extern bool get_Exists([In, MarshalAs(UnmanagedType.BStr)] string Name);
    [DispId(7)]
    public virtual extern void Clear();
  }
  [ComImport, Guid("467B5EB6-F2D9-4980-BF34-B9941AD7D140"), TypeLibType(TypeLibTypeFlags.FCanCreate), ClassInterface(ClassInterfaceType.None)]
  public class CscXDocTableCellClass : ICscXDocTableCell, CscXDocTableCell
  {
    [DispId(13)]
    public virtual extern void AddWordData([In, MarshalAs(UnmanagedType.Interface)] CscXDocWord pWord);
  }
  [ComImport, Guid("E0CFFB2E-1D8A-4D79-BA8B-84D83F09CBD3"), TypeLibType(TypeLibTypeFlags.FCanCreate), ClassInterface(ClassInterfaceType.None)]
  public class CscXDocTableCellTemplateClass : ICscXDocTableCellTemplate, CscXDocTableCellTemplate
  {
    [DispId(10)]
    public virtual extern void CalcCellType([In, MarshalAs(UnmanagedType.BStr)] string CellText);
  }
  [ComImport, Guid("F02D384D-64B7-475F-8339-69B56315EEF3"), TypeLibType(TypeLibTypeFlags.FCanCreate), ClassInterface(ClassInterfaceType.None)]
  public class CscXDocTableCellTemplatesClass : ICscXDocTableCellTemplates, CscXDocTableCellTemplates
  {
    [DispId(1)]
    public virtual extern void Append([In, MarshalAs(UnmanagedType.Interface)] CscXDocTableCellTemplate pCell);
    [DispId(2)]
    public virtual extern void Clear();
    [DispId(5)]
    public virtual extern void Remove([In] int Index);
    /// <summary>
    /// In the columns collection the existence check is a get_ accessor keyed by name. Here it is a
    /// plain method keyed by an int.
    /// </summary>
    [DispId(6)]
    public virtual extern bool ItemExists([In] int GCID);
    [DispId(7)]
    [return: MarshalAs(UnmanagedType.Interface)]
    public virtual extern CscXDocTableCellTemplate get_ItemByGCID([In] int GCID);
  }
  [ComImport, Guid("3CD645F4-73EC-45FF-9098-26AB5AC3F47B"), TypeLibType(TypeLibTypeFlags.FCanCreate), ClassInterface(ClassInterfaceType.None)]
  public class CscXDocTableCellsClass : ICscXDocTableCells, CscXDocTableCells
  {
    [DispId(2)]
    [return: MarshalAs(UnmanagedType.Interface)]
    public virtual extern CscXDocTableCell get_ItemByName([In, MarshalAs(UnmanagedType.BStr)] string Name);
  }
  [ComImport, Guid("A58859BA-164F-46E2-864E-03A28FD9A1F8"), TypeLibType(TypeLibTypeFlags.FCanCreate), ClassInterface(ClassInterfaceType.None)]
  public class CscXDocTableClass : ICscXDocTable, CscXDocTable
  {
    /// <summary>
    /// Both dimensions are ints passed by value, with Columns first and Rows second.
    /// </summary>
    [DispId(1)]
    public virtual extern void QuickCreate([In] int Columns, [In] int Rows);
    [DispId(2)]
    public virtual extern void Clear();
    /// <summary>
    /// Each dimension getter takes a page index by value and returns an int. The column and row
    /// classes below repeat the same three-getter pattern under different DispIds.
    /// </summary>
    [DispId(4)]
    public virtual extern int get_Top([In] int PageIndex);
    [DispId(5)]
    public virtual extern int get_Width([In] int PageIndex);
    [DispId(6)]
    public virtual extern int get_Height([In] int PageIndex);
    /// <summary>
    /// The COM object returns the sum as a double and writes the out bool alongside it. Both must
    /// be taken together, because the double alone does not carry the flag.
    /// </summary>
    [DispId(14)]
    public virtual extern double GetColumnSum([In] int ColumnIndex, out bool bSumIsValid);
    /// <summary>
    /// This has the same contract as GetColumnSum, but the column is chosen by a BSTR name instead
    /// of an int position.
    /// </summary>
    [DispId(15)]
    public virtual extern double GetColumnSumByName([In, MarshalAs(UnmanagedType.BStr)] string ColumnName, out bool bSumIsValid);
    [DispId(17)]
    public virtual extern void InterpolateFromFirstLine();
    /// <summary>
    /// Two ints, a row and then a column, are passed by value, and an int count comes back.
    /// </summary>
    [DispId(18)]
    public virtual extern int GetInvalidCellCount([In] int StartRow, [In] int StartCol);
    [DispId(20)]
    public virtual extern int GetEndOfTableTextLineIndex([In] int PageIndex);
  }
  [ComImport, Guid("1BCDBBB3-6BEC-49C1-BCD8-97D0CABA026D"), TypeLibType(TypeLibTypeFlags.FCanCreate), ClassInterface(ClassInterfaceType.None)]
  public class CscXDocTableColumnClass : ICscXDocTableColumn, CscXDocTableColumn
  {
    [DispId(6)]
    public virtual extern int get_Top([In] int PageIndex);
    [DispId(7)]
    public virtual extern int get_Width([In] int PageIndex);
    [DispId(8)]
    public virtual extern int get_Height([In] int PageIndex);
  }
  [ComImport, Guid("6F902FEB-BA79-425F-B310-E0C92B932554"), TypeLibType(TypeLibTypeFlags.FCanCreate), ClassInterface(ClassInterfaceType.None)]
  public class CscXDocTableColumnsClass : ICscXDocTableColumns, CscXDocTableColumns
  {
    [DispId(1)]
    [return: MarshalAs(UnmanagedType.Interface)]
    public virtual extern CscXDocTableColumn get_ItemByName([In, MarshalAs(UnmanagedType.BStr)] string Name);
    [DispId(3)]
    public virtual extern bool get_ItemExists([In, MarshalAs(UnmanagedType.BStr)] string Name);
  }
  [ComImport, Guid("E41A6508-A843-4635-A985-BC91D02454FE"), TypeLibType(TypeLibTypeFlags.FCanCreate), ClassInterface(ClassInterfaceType.None)]
  public class CscXDocTableLineItemTemplateClass : ICscXDocTableLineItemTemplate, CscXDocTableLineItemTemplate
  {
    [DispId(7)]
    public virtual extern void SetLineCount([In] int Count);
    [DispId(8)]
    public virtual extern int GetLineCount();
    [DispId(9)]
    public virtual extern bool IsLineOptional([In] int Index);
    [DispId(10)]
    public virtual extern void SetLineOptional([In] int Index, [In] bool bOptional);
    /// <summary>
    /// Both arguments cross as interface pointers. The table comes first and the document second.
    /// </summary>
    [DispId(14)]
    public virtual extern void InitFromTable([In, MarshalAs(UnmanagedType.Interface)] CscXDocTable pTable, [In, MarshalAs(UnmanagedType.Interface)] CscXDocument pXDoc);
  }
  [ClassInterface(ClassInterfaceType.None), Guid("86AD37BF-A5B2-4F13-A5FA-02E779FDF3F5"), ComImport, TypeLibType(TypeLibTypeFlags.FCanCreate)]
  public class CscXDocTableRowClass : ICscXDocTableRow, CscXDocTableRow
  {
    [DispId(2)]
    public virtual extern int get_Top([In] int PageIndex);
    [DispId(3)]
    public virtual extern int get_Width([In] int PageIndex);
    [DispId(4)]
    public virtual extern int get_Height([In] int PageIndex);
    /// <summary>
    /// The delimiter goes in as a BSTR, and the text comes back as a BSTR converted to a managed
    /// string.
    /// </summary>
    [DispId(12)]
    [return: MarshalAs(UnmanagedType.BStr)]
    public virtual extern string get_Text([In, MarshalAs(UnmanagedType.BStr)] string Delimiter);
    /// <summary>
    /// The other row is passed as an interface pointer, and the call returns nothing.
    /// </summary>
    [DispId(15)]
    public virtual extern void CopyProps([In, MarshalAs(UnmanagedType.Interface)] CscXDocTableRow pAntoherRow);
  }

  [ComImport, ClassInterface(ClassInterfaceType.None), Guid("5745EF1F-4356-460E-BCF7-14C1C81B7F47"), TypeLibType(TypeLibTypeFlags.FCanCreate)]
  public class CscXDocTableRowsClass : ICscXDocTableRows, CscXDocTableRows
  {
    /// <summary>
    /// Append takes no arguments and hands back the row as a wrapped interface. Insert below does
    /// the same for a given position.
    /// </summary>
    [DispId(3)]
    [return: MarshalAs(UnmanagedType.Interface)]
    public virtual extern CscXDocTableRow Append();

    [DispId(4)]
    public virtual extern void Clear();

    [DispId(5)]
    public virtual extern void Remove([In] int Index);

    /// <summary>
    /// Move takes a source position and a target position. Swap below takes two positions whose
    /// order does not matter by their naming.
    /// </summary>
    [DispId(6)]
    public virtual extern void Move([In] int FromIndex, [In] int ToIndex);

    [DispId(7)]
    public virtual extern void Swap([In] int Index1, [In] int Index2);

    [DispId(8)]
    [return: MarshalAs(UnmanagedType.Interface)]
    public virtual extern CscXDocTableRow Insert([In] int Index);
  }

  [ComImport, Guid("438BD48C-1820-43CE-9991-760839F6A6C7"), TypeLibType(TypeLibTypeFlags.FCanCreate), ClassInterface(ClassInterfaceType.None)]
  public class CscXDocTextLinesClass : ICscXDocTextLines, CscXDocTextLines
  {
    /// <summary>
    /// This collection mirrors the pages collection: Append, Remove by int, and Insert with the
    /// item before the position. Unlike there, these members are browsable.
    /// </summary>
    [DispId(1)]
    public virtual extern void Append([In, MarshalAs(UnmanagedType.Interface)] CscXDocTextLine pLine);
    [DispId(3)]
    public virtual extern void Remove([In] int Index);
    [DispId(4)]
    public virtual extern void Insert([In, MarshalAs(UnmanagedType.Interface)] CscXDocTextLine pLine, [In] int Index);
  }
}
