// Stand-in for the maker's document engine (Galtarix.Cascade.XDoc): documents, pages, words, fields,
// representations and folders, kept in memory and saved as the stand-in's own plain XML.
using System;
using System.Collections;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Xml.Linq;
using PrjDoc = Galtarix.Cascade.Project.CscXDocTypes.CscXDocument;
using PrjResult = Galtarix.Cascade.Project.CscResult;

namespace Galtarix.Cascade
{
    /// <summary>A list of engine objects: 0-based ItemByIndex and default Item, Count, For Each.</summary>
    public class CscCollection<T> : IEnumerable
    {
        internal readonly List<T> L = new List<T>();
        public int Count { get { return L.Count; } }
        public virtual T ItemByIndex(int Index) { return L[Index]; }
        public virtual T this[int Index] { get { return L[Index]; } }
        public virtual void Remove(int Index) { L.RemoveAt(Index); }
        public virtual void Clear() { L.Clear(); }
        public IEnumerator GetEnumerator() { return L.GetEnumerator(); }
    }

    internal static class X
    {
        public static string S(XElement e, string n, string d = "") { var a = e.Attribute(n); return a == null ? d : a.Value; }
        public static int I(XElement e, string n, int d = 0) { int v; return int.TryParse(S(e, n), out v) ? v : d; }
        public static double D(XElement e, string n, double d = 0) { double v; return double.TryParse(S(e, n), System.Globalization.NumberStyles.Float, System.Globalization.CultureInfo.InvariantCulture, out v) ? v : d; }
        public static bool B(XElement e, string n, bool d = false) { bool v; return bool.TryParse(S(e, n), out v) ? v : d; }
        public static string F(double v) { return v.ToString("R", System.Globalization.CultureInfo.InvariantCulture); }
        /// <summary>The settings of an object (its public read-write properties of plain value types) as attributes.</summary>
        static IEnumerable<System.Reflection.PropertyInfo> Settings(object o)
        {
            return o.GetType().GetProperties().Where(p => p.CanRead && p.CanWrite && p.GetSetMethod() != null && p.GetIndexParameters().Length == 0
                && (p.PropertyType.IsPrimitive || p.PropertyType.IsEnum));
        }
        public static XElement WriteSettings(object o, XElement e)
        {
            foreach (var p in Settings(o)) e.Add(new XAttribute(p.Name, Convert.ToString(p.GetValue(o, null), System.Globalization.CultureInfo.InvariantCulture)));
            return e;
        }
        public static void ReadSettings(object o, XElement e)
        {
            if (e == null) return;
            foreach (var p in Settings(o))
            {
                var a = e.Attribute(p.Name);
                if (a != null) p.SetValue(o, p.PropertyType.IsEnum ? Enum.Parse(p.PropertyType, a.Value) : Convert.ChangeType(a.Value, p.PropertyType, System.Globalization.CultureInfo.InvariantCulture), null);
            }
        }
        public static string Full(string baseFile, string path)
        {
            if (string.IsNullOrEmpty(path) || Path.IsPathRooted(path) || string.IsNullOrEmpty(baseFile)) return path;
            return Path.Combine(Path.GetDirectoryName(Path.GetFullPath(baseFile)), path);
        }
    }
}

namespace Galtarix.Cascade.XDoc
{
    public enum CscXDocRotationTypeEnum { cscXDocRotationNone = 0, cscXDocRotationBy90 = 1, cscXDocRotationBy180 = 2, cscXDocRotationBy270 = 3 }
    public enum CscXFolderAccessPermissions : uint { cscXFolderAccessPermissionNone = 0 }
    public enum CscExtractionFieldType { cscExtractionFieldTypeSimple = 0, cscExtractionFieldTypeTable = 1 }

    /// <summary>Settings for turning a colour page into black and white; this stand-in uses a fixed middle threshold.</summary>
    public interface ICscColorConversion { }
    public class CscColorConversion : ICscColorConversion { }

    public interface ICscXDocument : Galtarix.Cascade.Project.CscXDocTypes.ICscXDocument { }

    /// <summary>All members live on Project.CscXDocument, so one object passes as either name.</summary>
    public class CscXDocument : PrjDoc { }
    public class CscXDocumentClass : CscXDocument { }

    public class CscXDocWord
    {
        public string Text { get; set; }
        public int Left { get; set; }
        public int Top { get; set; }
        public int Width { get; set; }
        public int Height { get; set; }
        public int PageIndex { get; set; }
        internal XElement ToXml() { return new XElement("Word", new XAttribute("Text", Text ?? ""), new XAttribute("L", Left), new XAttribute("T", Top), new XAttribute("W", Width), new XAttribute("H", Height), new XAttribute("Page", PageIndex)); }
        internal static CscXDocWord FromXml(XElement e) { return new CscXDocWord { Text = X.S(e, "Text"), Left = X.I(e, "L"), Top = X.I(e, "T"), Width = X.I(e, "W"), Height = X.I(e, "H"), PageIndex = X.I(e, "Page") }; }
    }

    public class CscXDocWords : CscCollection<CscXDocWord>
    {
        public void Append(CscXDocWord Word) { L.Add(Word); }
    }

    /// <summary>A page of the document: image side (source file, rotation, flags) and its words.</summary>
    public class CscCDocPage
    {
        internal PrjDoc Doc;
        internal Galtarix.Cascade.Image.CscImage Img;
        public int IndexOfSourceFile { get; set; }
        public int PageIndexInSourceFile { get; set; }
        public CscXDocRotationTypeEnum Rotation { get; set; }
        public int LongTag { get; set; }
        public bool ExecuteOCR { get; set; }
        public bool SplitPage { get; set; }
        public string PageClassificationResult { get; set; }
        public PrjResult ClassificationResult { get; set; }
        public CscXDocWords Words { get; } = new CscXDocWords();
        public void AddWord(CscXDocWord pWord) { pWord.PageIndex = Doc == null ? 0 : Doc.PageList.IndexOf((CscXDocPage)this); Words.Append(pWord); }
        public string SourceFileName { get { return Doc.CDoc.SourceFiles.ItemByIndex(IndexOfSourceFile).FileName; } }
        public void Rotate(CscXDocRotationTypeEnum Rotation)
        {
            this.Rotation = (CscXDocRotationTypeEnum)(((int)this.Rotation + (int)Rotation) % 4);
            if (Img != null) Img.Rotate((int)Rotation);
        }
        /// <summary>The page image from its source file, turned by the page rotation; kept until UnloadImage.</summary>
        public Galtarix.Cascade.Image.CscImage GetImage()
        {
            if (Img == null)
            {
                Img = new Galtarix.Cascade.Image.CscImageClass();
                Img.Load(SourceFileName, PageIndexInSourceFile);
                Img.Rotate((int)Rotation);
            }
            return Img;
        }
        public Galtarix.Cascade.Image.CscImage GetBitonalImage(ICscColorConversion ColorConversion = null) { return GetImage().Bitonal(); }
        /// <summary>This stand-in renders no separate display images.</summary>
        public bool HasDisplayImage() { return false; }
        public Galtarix.Cascade.Image.CscImage GetDisplayImage() { return GetImage(); }
        public void UnloadImage() { Img = null; }
        /// <summary>A page is paid once extraction has worked on it (for every licence id); the mark is saved with the document.</summary>
        public bool IsLicensePayed(int Id) { return Paid; }
        internal bool Paid;
    }

    public class CscXDocPage : CscCDocPage { }

    public class CscXDocPages : CscCollection<CscXDocPage>
    {
    }

    public class CscCDocSourceFile
    {
        internal PrjDoc Doc;
        public string FileName { get; set; }
        public string FileType { get; set; }
        /// <summary>This stand-in has no PDF library: a PDF source gives an engine object that reports pages as not supported.</summary>
        public Galtarix.Cascade.Image.PDFDocument.CscPDFDocument PDFDocument
        {
            get { var p = new Galtarix.Cascade.Image.PDFDocument.CscPDFDocumentClass(); p.Load(FileName); return p; }
        }
    }

    public class CscCDocSourceFiles : CscCollection<CscCDocSourceFile>
    {
        internal PrjDoc Doc;
        /// <summary>Adds an image (one page a frame), text or PDF file to the document; returns the index of the source file.</summary>
        public int AppendFile(string FileName, string FileType)
        {
            FileName = Path.GetFullPath(FileName);
            if (string.IsNullOrEmpty(FileType)) FileType = Path.GetExtension(FileName).TrimStart('.').ToUpperInvariant();
            L.Add(new CscCDocSourceFile { Doc = Doc, FileName = FileName, FileType = FileType });
            int frames = Galtarix.Cascade.Image.CscImage.FrameCount(FileName);
            for (int i = 0; i < frames; i++)
                Doc.AddPage(new CscXDocPage { IndexOfSourceFile = L.Count - 1, PageIndexInSourceFile = i });
            return L.Count - 1;
        }
    }

    public class CscCDocument
    {
        internal PrjDoc Doc;
        public CscXDocPages Pages { get { return Doc.Pages; } }
        public CscCDocSourceFiles SourceFiles { get { return Doc.Sources; } }
        public void UnloadImages() { foreach (CscXDocPage p in Pages) p.UnloadImage(); }
    }

    public class CscXDocRepresentation
    {
        public string Name { get; set; }
        public string Text { get; set; }
    }

    public class CscXDocRepresentations : CscCollection<CscXDocRepresentation>
    {
        public CscXDocRepresentation Create(string Name) { var r = new CscXDocRepresentation { Name = Name, Text = "" }; L.Add(r); return r; }
    }

    public class CscXDocKeyword
    {
        public string Text { get; set; }
        public double Confidence { get; set; }
        public int PageNr { get; set; }
        public int WordId { get; set; }
        public int Left { get; set; }
        public int Top { get; set; }
        public int Width { get; set; }
        public int Height { get; set; }
    }
    public class CscXDocKeywords : CscCollection<CscXDocKeyword>
    {
    }

    public class CscXDocSubField
    {
        public string Name { get; set; }
        public string Text { get; set; }
        public double Confidence { get; set; }
        public int PageIndex { get; set; }
        public int Left { get; set; }
        public int Top { get; set; }
        public int Width { get; set; }
        public int Height { get; set; }
        public CscXDocKeywords Keywords { get; } = new CscXDocKeywords();
    }
    public class CscXDocSubFields : CscCollection<CscXDocSubField> { }

    public class CscXDocTableCell
    {
        public string Text { get; set; }
        public int PageIndex { get; set; }
        public int Left { get; set; }
        public int Top { get; set; }
        public int Width { get; set; }
        public int Height { get; set; }
    }
    public class CscXDocTableCells : CscCollection<CscXDocTableCell> { }

    /// <summary>Bounds of a row or column on one page: the union of its cells on that page (0 when none).</summary>
    public abstract class CscXDocTablePart
    {
        internal abstract IEnumerable<CscXDocTableCell> PartCells { get; }
        IEnumerable<CscXDocTableCell> On(int Page) { return PartCells.Where(c => c.PageIndex == Page && c.Width > 0); }
        public int Left(int Page) { return On(Page).Select(c => c.Left).DefaultIfEmpty().Min(); }
        public int Top(int Page) { return On(Page).Select(c => c.Top).DefaultIfEmpty().Min(); }
        public int Width(int Page) { return On(Page).Select(c => c.Left + c.Width).DefaultIfEmpty().Max() - Left(Page); }
        public int Height(int Page) { return On(Page).Select(c => c.Top + c.Height).DefaultIfEmpty().Max() - Top(Page); }
    }
    public class CscXDocTableRow : CscXDocTablePart
    {
        public CscXDocTableCells Cells { get; } = new CscXDocTableCells();
        internal override IEnumerable<CscXDocTableCell> PartCells { get { return Cells.L; } }
        public int StartPage { get { return Cells.L.Select(c => c.PageIndex).DefaultIfEmpty().Min(); } }
        public int EndPage { get { return Cells.L.Select(c => c.PageIndex).DefaultIfEmpty().Max(); } }
    }
    public class CscXDocTableRows : CscCollection<CscXDocTableRow> { }
    public class CscXDocTableColumn : CscXDocTablePart
    {
        internal CscXDocTable Table; internal int Index;
        public string Name { get; set; }
        internal override IEnumerable<CscXDocTableCell> PartCells { get { return Table.Rows.L.Where(r => r.Cells.Count > Index).Select(r => r.Cells.L[Index]); } }
    }
    public class CscXDocTableColumns : CscCollection<CscXDocTableColumn> { }
    public class CscXDocTable
    {
        public CscXDocTableRows Rows { get; } = new CscXDocTableRows();
        public CscXDocTableColumns Columns { get; } = new CscXDocTableColumns();
    }

    public class CscXDocFieldAlternative
    {
        public string Text { get; set; }
        public double Confidence { get; set; }
        public string StringTag { get; set; }
        public int PageIndex { get; set; }
        public int Left { get; set; }
        public int Top { get; set; }
        public int Width { get; set; }
        public int Height { get; set; }
        public CscXDocSubFields SubFields { get; } = new CscXDocSubFields();
        public CscXDocTable Table { get; } = new CscXDocTable();
    }
    public class CscXDocFieldAlternatives : CscCollection<CscXDocFieldAlternative> { }

    public class CscXDocField : Galtarix.Cascade.Project.CscXDocTypes.CscXDocField
    {
        public string Name { get; set; }
        public bool Verified { get; set; }
        public string OriginalText { get; set; }
        public bool OriginalValid { get; set; }
        public bool OriginalVerified { get; set; }
        public CscExtractionFieldType FieldType { get; set; }
        public int PageIndex { get; set; } = -1;
        public int Left { get; set; }
        public int Top { get; set; }
        public int Width { get; set; }
        public int Height { get; set; }
        public CscXDocFieldAlternatives Alternatives { get; } = new CscXDocFieldAlternatives();
        public CscXDocKeywords Keywords { get; } = new CscXDocKeywords();
        public CscXDocWords Words { get; } = new CscXDocWords();
        public CscXDocTable Table { get; } = new CscXDocTable();

        internal XElement ToXml()
        {
            return new XElement("Field", new XAttribute("Name", Name ?? ""), new XAttribute("Text", Text ?? ""), new XAttribute("Valid", Valid),
                new XAttribute("Verified", Verified), new XAttribute("Confidence", X.F(Confidence)), new XAttribute("OriginalText", OriginalText ?? ""),
                new XAttribute("OriginalValid", OriginalValid), new XAttribute("OriginalVerified", OriginalVerified), new XAttribute("Type", (int)FieldType),
                new XAttribute("Page", PageIndex), new XAttribute("L", Left), new XAttribute("T", Top), new XAttribute("W", Width), new XAttribute("H", Height),
                Words.L.Select(w => w.ToXml()),
                Table.Columns.L.Select(c => new XElement("Column", new XAttribute("Name", c.Name ?? ""))),
                Table.Rows.L.Select(r => new XElement("Row", r.Cells.L.Select(c => new XElement("Cell", new XAttribute("Text", c.Text ?? ""),
                    new XAttribute("Page", c.PageIndex), new XAttribute("L", c.Left), new XAttribute("T", c.Top), new XAttribute("W", c.Width), new XAttribute("H", c.Height))))));
        }
        internal static CscXDocField FromXml(XElement e)
        {
            var f = new CscXDocField { Name = X.S(e, "Name"), Text = X.S(e, "Text"), Valid = X.B(e, "Valid"), Verified = X.B(e, "Verified"),
                Confidence = X.D(e, "Confidence"), OriginalText = X.S(e, "OriginalText"), OriginalValid = X.B(e, "OriginalValid"),
                OriginalVerified = X.B(e, "OriginalVerified"), FieldType = (CscExtractionFieldType)X.I(e, "Type"), PageIndex = X.I(e, "Page", -1),
                Left = X.I(e, "L"), Top = X.I(e, "T"), Width = X.I(e, "W"), Height = X.I(e, "H") };
            foreach (var w in e.Elements("Word")) f.Words.Append(CscXDocWord.FromXml(w));
            foreach (var c in e.Elements("Column")) f.Table.Columns.L.Add(new CscXDocTableColumn { Table = f.Table, Index = f.Table.Columns.Count, Name = X.S(c, "Name") });
            foreach (var r in e.Elements("Row"))
            {
                var row = new CscXDocTableRow();
                foreach (var c in r.Elements("Cell"))
                    row.Cells.L.Add(new CscXDocTableCell { Text = X.S(c, "Text"), PageIndex = X.I(c, "Page"), Left = X.I(c, "L"), Top = X.I(c, "T"), Width = X.I(c, "W"), Height = X.I(c, "H") });
                f.Table.Rows.L.Add(row);
            }
            return f;
        }
    }

    public class CscXDocFields : CscCollection<CscXDocField>
    {
        public bool Exists(string Name) { return L.Any(f => string.Equals(f.Name, Name, StringComparison.OrdinalIgnoreCase)); }
        public CscXDocField ItemByName(string Name)
        {
            var f = L.FirstOrDefault(x => string.Equals(x.Name, Name, StringComparison.OrdinalIgnoreCase));
            if (f == null) throw new ArgumentException("Field does not exist: " + Name);
            return f;
        }
        /// <summary>Returns the field of that name, adding an empty one when the document has none.</summary>
        public CscXDocField Create(string Name)
        {
            if (Exists(Name)) return ItemByName(Name);
            var f = new CscXDocField { Name = Name, Text = "" };
            L.Add(f);
            return f;
        }
    }

    public class CscXDocInfo
    {
        internal CscXFolder Folder;
        CscXDocument m_XDoc;
        public string FileName { get; set; }
        public int PageCount { get { return m_XDoc != null ? m_XDoc.Pages.Count : m_PageCount; } }
        internal int m_PageCount;
        public bool DeleteFieldsOnLoad { get; set; }
        /// <summary>The document, loaded from FileName on first use.</summary>
        public CscXDocument XDocument
        {
            get
            {
                if (m_XDoc == null)
                {
                    m_XDoc = new CscXDocument();
                    m_XDoc.Load(FileName);
                    if (DeleteFieldsOnLoad) m_XDoc.Fields.Clear();
                }
                return m_XDoc;
            }
        }
        internal void Set(CscXDocument d) { m_XDoc = d; }
        internal CscXDocument Loaded { get { return m_XDoc; } }
        /// <summary>Drops the loaded document; one held only in memory (no file yet) stays.</summary>
        public void UnloadDocument() { if (m_XDoc == null || string.IsNullOrEmpty(FileName)) return; m_PageCount = m_XDoc.Pages.Count; m_XDoc = null; }
    }

    public class CscXDocInfos : CscCollection<CscXDocInfo>
    {
        internal CscXFolder Folder;
        /// <summary>Adds a document held in memory; it gets a file beside the folder file when the folder is saved.</summary>
        public void AddByXDoc(PrjDoc pXDoc)
        {
            var i = new CscXDocInfo { Folder = Folder, FileName = pXDoc.FileName };
            i.Set((CscXDocument)pXDoc);
            L.Add(i);
        }
        public void AddByFilename(string XDocFileName)
        {
            var d = new CscXDocument();
            d.Load(XDocFileName);
            L.Add(new CscXDocInfo { Folder = Folder, FileName = d.FileName, m_PageCount = d.Pages.Count });
        }
    }

    public delegate void _ICscXFolderEvents_FolderAddedEventHandler(int GlobalParentFolderIndex, int GlobalFolderIndex);

    public class CscXFolders : CscCollection<CscXFolder>
    {
        internal CscXFolder Parent;
        /// <summary>Adds an empty sub-folder and raises FolderAdded on the root folder.</summary>
        public CscXFolder Add()
        {
            var f = new CscXFolder { ParentFolder = Parent };
            L.Add(f);
            var root = Parent.Root;
            root.OnFolderAdded(root.AllFolders().IndexOf(Parent), root.AllFolders().IndexOf(f));
            return f;
        }
    }

    /// <summary>A folder of documents (as CscXDocInfo) and sub-folders, with its own fields; saved as plain XML.</summary>
    public class CscXFolder
    {
        public event _ICscXFolderEvents_FolderAddedEventHandler FolderAdded;
        internal CscXFolder ParentFolder;
        uint m_Permissions;
        public CscXFolder() { DocInfos = new CscXDocInfos { Folder = this }; Folders = new CscXFolders { Parent = this }; }
        public string FileName { get; private set; }
        public CscXDocInfos DocInfos { get; }
        public CscXFolders Folders { get; }
        public CscXDocFields Fields { get; } = new CscXDocFields();
        public bool SingleDocumentMode { get; private set; }

        internal CscXFolder Root { get { var f = this; while (f.ParentFolder != null) f = f.ParentFolder; return f; } }
        internal void OnFolderAdded(int parent, int index) { FolderAdded?.Invoke(parent, index); }
        /// <summary>This folder and all below it, depth first: the order of the global folder index.</summary>
        internal List<CscXFolder> AllFolders()
        {
            var r = new List<CscXFolder> { this };
            foreach (CscXFolder f in Folders) r.AddRange(f.AllFolders());
            return r;
        }
        internal List<CscXDocInfo> AllDocInfos() { return AllFolders().SelectMany(f => f.DocInfos.L).ToList(); }

        public int GetTotalDocumentCount { get { return AllDocInfos().Count; } }
        public CscXDocInfo GetDocInfoByGlobalIndex(int GlobalIndex)
        {
            var all = AllDocInfos();
            if (GlobalIndex < 0 || GlobalIndex >= all.Count) throw new ArgumentOutOfRangeException("GlobalIndex", "No document with global index " + GlobalIndex);
            return all[GlobalIndex];
        }
        public CscXFolder GetFolderByGlobalIndex(int GlobalIndex)
        {
            var all = AllFolders();
            if (GlobalIndex < 0 || GlobalIndex >= all.Count) throw new ArgumentOutOfRangeException("GlobalIndex", "No folder with global index " + GlobalIndex);
            return all[GlobalIndex];
        }
        public uint GetFolderAccessPermissions() { return m_Permissions; }
        public void SetFolderAccessPermission(CscXFolderAccessPermissions Permission) { m_Permissions = (uint)Permission; }
        public void SetFolderAccessPermissions(uint Permissions) { m_Permissions = Permissions; }
        public void SetSingleDocumentMode(bool Value) { SingleDocumentMode = Value; }

        public void Load(string FileName)
        {
            this.FileName = Path.GetFullPath(FileName);
            var e = XDocument.Load(this.FileName).Root;
            DocInfos.L.Clear(); Folders.L.Clear(); Fields.L.Clear();
            FromXml(e);
        }
        void FromXml(XElement e)
        {
            m_Permissions = (uint)X.I(e, "Permissions");
            foreach (var f in e.Elements("Field")) Fields.L.Add(CscXDocField.FromXml(f));
            foreach (var d in e.Elements("XDocInfo"))
                DocInfos.L.Add(new CscXDocInfo { Folder = this, FileName = X.Full(Root.FileName, X.S(d, "FileName")), m_PageCount = X.I(d, "PageCount") });
            foreach (var s in e.Elements("XFolder")) { var f = new CscXFolder { ParentFolder = this }; Folders.L.Add(f); f.FromXml(s); }
        }
        /// <summary>Saves the folder tree and every document loaded in it; a document held only in memory gets a file beside the folder file.</summary>
        public void Save(string FileName)
        {
            this.FileName = Path.GetFullPath(FileName);
            int n = 0;
            foreach (var i in AllDocInfos())
                while (string.IsNullOrEmpty(i.FileName) || AllDocInfos().Any(o => o != i && o.FileName == i.FileName))
                    i.FileName = Path.Combine(Path.GetDirectoryName(this.FileName), Path.GetFileNameWithoutExtension(this.FileName) + "_" + (++n) + ".xdc");
            foreach (var i in AllDocInfos()) if (i.Loaded != null) i.Loaded.Save(i.FileName);
            new XDocument(ToXml()).Save(this.FileName);
        }
        XElement ToXml()
        {
            return new XElement("XFolder", new XAttribute("Permissions", m_Permissions), Fields.L.Select(f => f.ToXml()),
                DocInfos.L.Select(d => new XElement("XDocInfo", new XAttribute("FileName", d.FileName ?? ""), new XAttribute("PageCount", d.PageCount))),
                Folders.L.Select(f => f.ToXml()));
        }
    }

    public interface ICscXDocLicensing { void ActivateLicense(string Company, string Developer, string ExpirationDate, int CheckSum); }
    /// <summary>Stand-in activation: makes and checks no key.</summary>
    public class CscXDocLicensing : ICscXDocLicensing { public void ActivateLicense(string Company, string Developer, string ExpirationDate, int CheckSum) { } }
    public class CscXDocLicensingClass : CscXDocLicensing { }
}
