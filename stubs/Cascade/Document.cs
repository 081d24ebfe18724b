// Stand-in for the maker's document engine (Galtarix.Cascade.Project): the XDocument as the project sees it,
// its classification result and the document-set nodes, saved as the stand-in's own plain XML.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Text;
using System.Xml.Linq;
using Galtarix.Cascade.XDoc;
using CscXDocument = Galtarix.Cascade.Project.CscXDocTypes.CscXDocument;

namespace Galtarix.Cascade.Project
{
    /// <summary>The names that the project library shares with XDoc. They sit in a VB standard module, so that
    /// Galtarix.Cascade.Project.CscXDocument names them while a file importing both namespaces gets the XDoc type.</summary>
    [Microsoft.VisualBasic.CompilerServices.StandardModule]
    public static class CscXDocTypes
    {
        public interface ICscXDocument
        {
            CscCDocument CDoc { get; }
            CscXDocRepresentations Representations { get; }
        }

        public class CscXDocField
        {
            public string Text { get; set; }
            public bool Valid { get; set; }
            public double Confidence { get; set; }
        }

        /// <summary>The document: source files, pages with their words, fields, locator results, representations
        /// and classification result. XDoc.CscXDocument derives from it, so one object passes under both names.</summary>
        public abstract class CscXDocument : Galtarix.Cascade.XDoc.ICscXDocument
        {
            internal readonly List<CscXDocPage> PageList;
            internal readonly CscCDocSourceFiles Sources;
            protected CscXDocument()
            {
                Pages = new CscXDocPages();
                PageList = Pages.L;
                Sources = new CscCDocSourceFiles { Doc = this };
                CDoc = new CscCDocument { Doc = this };
            }
            public CscCDocument CDoc { get; }
            public CscXDocPages Pages { get; }
            public CscXDocFields Fields { get; } = new CscXDocFields();
            public CscXDocFields Locators { get; } = new CscXDocFields();
            public CscXDocRepresentations Representations { get; } = new CscXDocRepresentations();
            public string ExtractionClass { get; set; } = "";
            public string FileName { get; private set; } = "";
            public int TimeOCR { get; set; }
            public int TimeExtraction { get; set; }
            public CscResult ClassificationResult { get; set; }

            /// <summary>The words of all pages, in page order.</summary>
            public CscXDocWords Words
            {
                get { var w = new CscXDocWords(); foreach (var p in PageList) w.L.AddRange(p.Words.L); return w; }
            }

            internal void AddPage(CscXDocPage p, int at = -1)
            {
                p.Doc = this;
                if (at < 0 || at > PageList.Count) PageList.Add(p); else PageList.Insert(at, p);
                for (int i = 0; i < PageList.Count; i++) foreach (CscXDocWord w in PageList[i].Words) w.PageIndex = i;
            }

            public CscXDocWord GetWordAtPoint(int PageIndex, int X, int Y)
            {
                return PageList[PageIndex].Words.L.FirstOrDefault(w => X >= w.Left && X < w.Left + w.Width && Y >= w.Top && Y < w.Top + w.Height);
            }

            /// <summary>Inserts Count pages of Source, from SourceStart, before page Index (with their source files and words).</summary>
            public void InsertPages(CscXDocument Source, int Index, int SourceStart, int Count)
            {
                for (int i = 0; i < Count; i++)
                {
                    var sp = Source.PageList[SourceStart + i];
                    string file = sp.SourceFileName;
                    int si = Sources.L.FindIndex(s => s.FileName == file);
                    if (si < 0) { var sf = Source.Sources.L[sp.IndexOfSourceFile]; Sources.L.Add(new CscCDocSourceFile { Doc = this, FileName = sf.FileName, FileType = sf.FileType }); si = Sources.Count - 1; }
                    var np = new CscXDocPage { IndexOfSourceFile = si, PageIndexInSourceFile = sp.PageIndexInSourceFile, Rotation = sp.Rotation, LongTag = sp.LongTag,
                        SplitPage = sp.SplitPage, PageClassificationResult = sp.PageClassificationResult, ClassificationResult = sp.ClassificationResult, Paid = sp.Paid };
                    foreach (CscXDocWord w in sp.Words) np.Words.Append(new CscXDocWord { Text = w.Text, Left = w.Left, Top = w.Top, Width = w.Width, Height = w.Height });
                    AddPage(np, Index + i);
                }
            }
            public void CopyPages(CscXDocument Source, int StartPage, int Count) { InsertPages(Source, PageList.Count, StartPage, Count); }

            public void Save(string FileName = null)
            {
                if (!string.IsNullOrEmpty(FileName)) this.FileName = Path.GetFullPath(FileName);
                if (string.IsNullOrEmpty(this.FileName)) throw new InvalidOperationException("The document has no file name.");
                new XDocument(new XElement("XDocument", new XAttribute("ExtractionClass", ExtractionClass ?? ""),
                    new XAttribute("TimeOCR", TimeOCR), new XAttribute("TimeExtraction", TimeExtraction),
                    Sources.L.Select(s => new XElement("SourceFile", new XAttribute("FileName", s.FileName), new XAttribute("FileType", s.FileType ?? ""))),
                    PageList.Select(p => new XElement("Page", new XAttribute("Source", p.IndexOfSourceFile), new XAttribute("PageInSource", p.PageIndexInSourceFile),
                        new XAttribute("Rotation", (int)p.Rotation), new XAttribute("LongTag", p.LongTag), new XAttribute("ExecuteOCR", p.ExecuteOCR),
                        new XAttribute("SplitPage", p.SplitPage), new XAttribute("PageClass", p.PageClassificationResult ?? ""), new XAttribute("Paid", p.Paid),
                        p.Words.L.Select(w => w.ToXml()), CscResult.ToXml(p.ClassificationResult))),
                    Representations.L.Select(r => new XElement("Representation", new XAttribute("Name", r.Name ?? ""), new XAttribute("Text", r.Text ?? ""))),
                    Fields.L.Select(f => f.ToXml()),
                    Locators.L.Select(f => new XElement("Locator", f.ToXml())),
                    CscResult.ToXml(ClassificationResult))).Save(this.FileName);
            }

            public void Load(string FileName)
            {
                this.FileName = Path.GetFullPath(FileName);
                var e = System.Xml.Linq.XDocument.Load(this.FileName).Root;
                PageList.Clear(); Sources.L.Clear(); Fields.L.Clear(); Locators.L.Clear(); Representations.L.Clear();
                ExtractionClass = X.S(e, "ExtractionClass"); TimeOCR = X.I(e, "TimeOCR"); TimeExtraction = X.I(e, "TimeExtraction");
                foreach (var s in e.Elements("SourceFile")) Sources.L.Add(new CscCDocSourceFile { Doc = this, FileName = X.Full(this.FileName, X.S(s, "FileName")), FileType = X.S(s, "FileType") });
                foreach (var p in e.Elements("Page"))
                {
                    var page = new CscXDocPage { IndexOfSourceFile = X.I(p, "Source"), PageIndexInSourceFile = X.I(p, "PageInSource"), Rotation = (Galtarix.Cascade.XDoc.CscXDocRotationTypeEnum)X.I(p, "Rotation"),
                        LongTag = X.I(p, "LongTag"), ExecuteOCR = X.B(p, "ExecuteOCR"), SplitPage = X.B(p, "SplitPage"), PageClassificationResult = X.S(p, "PageClass"), Paid = X.B(p, "Paid"),
                        ClassificationResult = CscResult.FromXml(p.Element("Result")) };
                    foreach (var w in p.Elements("Word")) page.Words.Append(CscXDocWord.FromXml(w));
                    page.Doc = this; PageList.Add(page);
                }
                foreach (var r in e.Elements("Representation")) Representations.L.Add(new CscXDocRepresentation { Name = X.S(r, "Name"), Text = X.S(r, "Text") });
                foreach (var f in e.Elements("Field")) Fields.L.Add(Galtarix.Cascade.XDoc.CscXDocField.FromXml(f));
                foreach (var f in e.Elements("Locator")) Locators.L.Add(Galtarix.Cascade.XDoc.CscXDocField.FromXml(f.Element("Field")));
                ClassificationResult = CscResult.FromXml(e.Element("Result"));
            }
        }

        public class CscXDocumentClass : Galtarix.Cascade.XDoc.CscXDocument { }

        public enum CscXDocRotationTypeEnum { cscXDocRotationNone = 0, cscXDocRotationBy90 = 1, cscXDocRotationBy180 = 2, cscXDocRotationBy270 = 3 }
    }

    public enum CscResultType { cscResultTypeNone = 0, cscResultTypeCandidate = 1, cscResultTypeFinal = 2 }

    /// <summary>A classification result: a confidence and a result type for each class id; the final classes
    /// are those of type final, best first.</summary>
    public class CscResult
    {
        internal double[] Conf = new double[0];
        internal CscResultType[] Types = new CscResultType[0];
        public string RepType { get; set; } = "";
        IEnumerable<int> Ranked { get { return Enumerable.Range(0, Conf.Length).Where(i => Conf[i] > 0).OrderByDescending(i => Conf[i]).ThenBy(i => i); } }
        public double Confidence(int ClassId) { return ClassId >= 0 && ClassId < Conf.Length ? Conf[ClassId] : 0; }
        public CscResultType ResultType(int ClassId) { return ClassId >= 0 && ClassId < Types.Length ? Types[ClassId] : CscResultType.cscResultTypeNone; }
        public int NumberOfConfidences { get { return Ranked.Count(); } }
        public int BestClassId(int Index) { return Ranked.ElementAt(Index); }
        public double BestConfidence(int Index) { return Conf[BestClassId(Index)]; }
        List<int> Final { get { return Ranked.Where(i => Types[i] == CscResultType.cscResultTypeFinal).ToList(); } }
        public int FinalClassCount { get { return Final.Count; } }
        public int FinalClassId(int Index) { return Final[Index]; }

        internal void Set(int id, double c, CscResultType t)
        {
            if (id >= Conf.Length) { Array.Resize(ref Conf, id + 1); Array.Resize(ref Types, id + 1); }
            Conf[id] = c; Types[id] = t;
        }
        internal static XElement ToXml(CscResult r)
        {
            if (r == null) return null;
            return new XElement("Result", new XAttribute("RepType", r.RepType ?? ""),
                Enumerable.Range(0, r.Conf.Length).Where(i => r.Conf[i] != 0 || r.Types[i] != 0)
                    .Select(i => new XElement("Class", new XAttribute("Id", i), new XAttribute("Conf", X.F(r.Conf[i])), new XAttribute("Type", (int)r.Types[i]))));
        }
        internal static CscResult FromXml(XElement e)
        {
            if (e == null) return null;
            var r = new CscResultClass { RepType = X.S(e, "RepType") };
            foreach (var c in e.Elements("Class")) r.Set(X.I(c, "Id"), X.D(c, "Conf"), (CscResultType)X.I(c, "Type"));
            return r;
        }
    }

    public class CscResultClass : CscResult
    {
        public void Initialize(int Count) { Conf = new double[Count]; Types = new CscResultType[Count]; }
        public void SetResultItem(int ClassId, double Confidence, CscResultType ResultType) { Set(ClassId, Confidence, ResultType); }
    }

    /// <summary>A document of a document set held as an XDocument file.</summary>
    public class CscXDocNode
    {
        CscXDocument m_XDoc;
        public string FileName { get; private set; } = "";
        public bool DeleteFieldsOnLoad { get; set; }
        public void SetFileName(string FileName) { this.FileName = FileName; }
        public CscXDocument XDoc
        {
            get
            {
                if (m_XDoc == null && File.Exists(FileName))
                {
                    m_XDoc = new Galtarix.Cascade.XDoc.CscXDocument();
                    m_XDoc.Load(FileName);
                    if (DeleteFieldsOnLoad) m_XDoc.Fields.Clear();
                }
                return m_XDoc;
            }
            set { m_XDoc = value; }
        }
    }

    public class CscRepresentations : CscCollection<object>
    {
        internal static string TypeOf(object r)
        {
            if (r is CscXDocNode) return "XDoc";
            if (r is CscTextRepresentation) return "Asci";
            if (r is CscTiffRepresentation) return "Tiff";
            var res = r as CscResult;
            return res == null ? "" : res.RepType;
        }
        public void Append(object Representation) { L.Add(Representation); }
        public object ItemByType(string RepType) { return L.FirstOrDefault(r => TypeOf(r) == RepType); }
        public void Remove(string RepType) { L.RemoveAll(r => TypeOf(r) == RepType); }
    }

    public class CscDocNodes : CscCollection<CscDocNode>
    {
        public void Append(CscDocNode Node) { L.Add(Node); }
    }

    /// <summary>A node of a document set: a class folder with sub-nodes, or a document with its representations.</summary>
    public class CscDocNode : Galtarix.Cascade.Stat.ICscDocNode
    {
        public CscDocNodes Subnodes { get; } = new CscDocNodes();
        public CscRepresentations Representations { get; } = new CscRepresentations();
        public int ClsClassID { get; set; }
        public CscDocNode this[int Index] { get { return Subnodes.L[Index]; } }
        public object GetRepresentation(string RepType) { return Representations.ItemByType(RepType); }
        public CscResult GetResult(string RepType) { return Representations.ItemByType(RepType) as CscResult; }

        /// <summary>The documents below this node (the node itself when it is a document: no sub-nodes, a representation).</summary>
        internal IEnumerable<CscDocNode> Leaves()
        {
            if (Subnodes.Count == 0) return Representations.Count > 0 ? new[] { this } : new CscDocNode[0];
            return Subnodes.L.SelectMany(n => n.Leaves());
        }
        /// <summary>The words of the document: of its XDocument, its text file, or the text beside its image.</summary>
        internal List<string> Words()
        {
            var x = GetRepresentation("XDoc") as CscXDocNode;
            if (x != null && x.XDoc != null) return x.XDoc.Words.L.Select(w => w.Text).ToList();
            var t = GetRepresentation("Asci") as CscTextRepresentation;
            if (t != null) return Tokens(t.Text);
            var i = GetRepresentation("Tiff") as CscTiffRepresentation;
            if (i != null) { var f = Path.ChangeExtension(i.FileName, ".txt"); if (File.Exists(f)) return Tokens(File.ReadAllText(f)); }
            return new List<string>();
        }
        internal static List<string> Tokens(string s)
        {
            return (s ?? "").Split(new[] { ' ', '\t', '\r', '\n' }, StringSplitOptions.RemoveEmptyEntries).ToList();
        }
    }

    /// <summary>A document set read from a folder: one sub-folder a class (named after it), its files the documents.</summary>
    public class CscFileDocSet
    {
        string m_Path = "", m_Mask = "*.*";
        public CscDocNode RootDoc { get; private set; } = new CscDocNode();
        public void SetPathInfo(string Path, string FileMask) { m_Path = Path; m_Mask = string.IsNullOrEmpty(FileMask) ? "*.*" : FileMask; }
        public void LoadTrainingSet(CscProject Project, string DocType)
        {
            RootDoc = new CscDocNode();
            foreach (var dir in Directory.GetDirectories(m_Path).OrderBy(d => d, StringComparer.Ordinal))
            {
                var cls = Project.FindClass(System.IO.Path.GetFileName(dir));
                var node = new CscDocNode { ClsClassID = cls == null ? 0 : cls.ClassID };
                // A mask without wildcard or dot is an extension ("txt").
                foreach (var f in m_Mask.Split(';').Select(m => m.Trim()).Select(m => m.IndexOfAny(new[] { '*', '?', '.' }) < 0 ? "*." + m : m)
                    .SelectMany(m => Directory.GetFiles(dir, m)).Distinct().OrderBy(f => f, StringComparer.Ordinal))
                {
                    var doc = new CscDocNode { ClsClassID = node.ClsClassID };
                    if (DocType == "XDoc") { var x = new CscXDocNode(); x.SetFileName(f); doc.Representations.Append(x); }
                    else if (DocType == "Tiff") doc.Representations.Append(new CscTiffRepresentation { FileName = f });
                    else doc.Representations.Append(new CscTextRepresentation { FileName = f });
                    node.Subnodes.Append(doc);
                }
                RootDoc.Subnodes.Append(node);
            }
        }
    }

    /// <summary>A text file as a representation of a document.</summary>
    public class CscTextRepresentation
    {
        public string FileName { get; set; } = "";
        public CscTextEncoding TextEncoding { get; set; }
        public string Text { get { return File.Exists(FileName) ? File.ReadAllText(FileName, TextEncoding == CscTextEncoding.CscTextEncodingUnicode ? Encoding.Unicode : Encoding.Default) : ""; } }
    }

    /// <summary>An image file as a representation of a document.</summary>
    public class CscTiffRepresentation { public string FileName { get; set; } = ""; }
}
