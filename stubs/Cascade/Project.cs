// Stand-in for the maker's document engine (Galtarix.Cascade.Project): the project with its class tree, fields,
// locators, views and settings, loaded and saved as the stand-in's own plain XML (.fpr), and the engine work
// on documents done by simple deterministic rules. Script events run no script engine.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Xml.Linq;
using Galtarix.Cascade.XDoc;
using Galtarix.Memphis.Forms;
using XDocField = Galtarix.Cascade.XDoc.CscXDocField;
using CscXDocument = Galtarix.Cascade.Project.CscXDocTypes.CscXDocument;
using CscXDocRotationTypeEnum = Galtarix.Cascade.Project.CscXDocTypes.CscXDocRotationTypeEnum;

namespace Galtarix.Cascade.Project
{
    public enum CscAutoRotation { cscAutoRotationNone = 0 }
    public enum CscBatchCloseMode
    {
        cscBatchCloseValidateBatch = 0, cscBatchCloseCloseBatch = 1, cscBatchCloseValidateBatchParsed = 2, cscBatchCompleteNormally = 3,
        cscBatchMaxBatchTimeReached = 4, cscBatchCloseRequested = 5, cscBatchIdleTimeOut = 6, cscBatchCompleteByException = 7
    }
    public enum CscContentClassificationType { CscContentStructureNone = 0, CscContentStructureAll = 1, CscContentStructureFirstOnly = 2, CscContentStructureSingleContentPageDoc = 3 }
    public enum CscLayoutClassificatonType { CscLayoutStructureNone = 0, CscLayoutStructureAll = 1, CscLayoutStructureFirstOnly = 2 }
    public enum CscCorrectionLoadOrder { cscCorrectionLoadOrderByOriginalDocument = 0, cscCorrectionLoadOrderByOriginalField = 1 }
    public enum CscLoadOptions { cscLoadNormal = 0, cscLoadFast = 1 }
    public enum CscScriptExecutionMode { cscScriptExecutionModeDefault = 0, cscScriptExecutionModeNoFrameworkActionsAtFolderLevel = 1 }
    public enum CscTextEncoding { CscTextEncodingAnsi = 0, CscTextEncodingUnicode = 1 }
    public enum CscResultMatrixExceptionStatus { tmxExceptionStatusNotException = 1, tmxExceptionStatusUnclassified = 2 }
    public enum CscQueryEvalMode { cscQueryEvalModeAnd = 0, cscQueryEvalModeOr = 1 }

    public delegate void _ICscProjectEvents_PerformOCROnDemandEventHandler(CscXDocument pXDoc, int PageNr);
    public delegate void _ICscProjectEvents_XDocPageRotatedEventHandler(CscAutoRotation RotationBy, CscXDocument pXDoc, int PageNr, CscXDocRotationTypeEnum RotationType, ref bool vbRotatedOnDisk);
    public delegate void _ICscProjectEvents_ProgressEventHandler(int DocCount, int MaxCount, string StateMsg, ref bool bCancel);
    public delegate void _ICscProjectEvents_StepEventHandler();

    public class CscFieldDef
    {
        public string Name { get; set; }
        public double LocatorThreshold { get; set; }
        /// <summary>Column names of a table field; a field with columns is extracted as a table.</summary>
        public List<string> Columns { get; } = new List<string>();
    }

    public class CscLocatorMethod { public string Name { get; set; } }
    public class CscLocatorDef
    {
        public string Name { get; set; }
        public int FeatureLicenseId { get; set; }
        public CscLocatorMethod LocatorMethod { get; } = new CscLocatorMethod();
        /// <summary>The table model a table locator reads its table by.</summary>
        public string TableModel { get; set; } = "";
    }

    /// <summary>Named items: 0-based Item(index) and Item(name).</summary>
    public class CscNamedList<T> : CscCollection<T>
    {
        internal Func<T, string> NameOf;
        public T this[string Name] { get { return ItemByName(Name); } }
        public bool ItemExists(string Name) { return L.Any(x => string.Equals(NameOf(x), Name, StringComparison.OrdinalIgnoreCase)); }
        public T ItemByName(string Name)
        {
            foreach (var x in L) if (string.Equals(NameOf(x), Name, StringComparison.OrdinalIgnoreCase)) return x;
            throw new ArgumentException("Item does not exist: " + Name);
        }
    }
    public class CscFieldDefs : CscNamedList<CscFieldDef> { public CscFieldDefs() { NameOf = f => f.Name; } }
    public partial class CscLocatorDefs : CscNamedList<CscLocatorDef> { public CscLocatorDefs() { NameOf = f => f.Name; } }

    /// <summary>Classes: 1-based Item, as the engine's class collections.</summary>
    public class CscClasses : CscCollection<CscClass>
    {
        public override CscClass this[int Index] { get { return L[Index - 1]; } }
    }

    /// <summary>A document class: fields to extract, locators, sub-classes.</summary>
    public class CscClass
    {
        internal CscProject Project;
        public int ClassID { get; internal set; }
        public string Name { get; set; }
        public CscClass ParentClass { get; internal set; }
        public CscClasses SubClasses { get; } = new CscClasses();
        public CscFieldDefs Fields { get; } = new CscFieldDefs();
        public CscLocatorDefs Locators { get; } = new CscLocatorDefs();
        public int PageRecogProfileId { get; set; } = -1;

        IEnumerable<CscClass> Lineage() { for (var c = this; c != null; c = c.ParentClass) yield return c; }

        /// <summary>Every page of the document is to be recognized for extraction (LongTag 1).</summary>
        public void MarkPagesForOCR(CscXDocument pXDoc) { foreach (CscXDocPage p in pXDoc.Pages) p.LongTag = 1; }

        /// <summary>Each field of the class and its parents takes the word after the field's name (the rows below it
        /// for a table field); each locator the same for the locator's name. Every occurrence gives an alternative.</summary>
        public void Extract(CscXDocument pXDoc)
        {
            pXDoc.ExtractionClass = Name;
            foreach (CscXDocPage p in pXDoc.Pages) p.Paid = true;
            var words = pXDoc.Words.L;
            foreach (var def in Lineage().Reverse().SelectMany(c => c.Fields.L))
                Fill(pXDoc.Fields.Create(def.Name), def, words);
            foreach (var loc in Lineage().Reverse().SelectMany(c => c.Locators.L))
                Fill(pXDoc.Locators.Create(loc.Name), new CscFieldDef { Name = loc.Name }, words);
        }

        static bool IsKey(CscXDocWord w, string name) { return string.Equals(w.Text.TrimEnd(':'), name, StringComparison.OrdinalIgnoreCase); }

        static void Fill(XDocField f, CscFieldDef def, List<CscXDocWord> words)
        {
            f.Alternatives.Clear(); f.Words.Clear(); f.Table.Rows.Clear(); f.Table.Columns.Clear();
            var hits = Enumerable.Range(0, words.Count).Where(i => IsKey(words[i], def.Name) && i + 1 < words.Count && words[i + 1].PageIndex == words[i].PageIndex).ToList();
            foreach (var i in hits)
            {
                var v = words[i + 1];
                f.Alternatives.L.Add(new CscXDocFieldAlternative { Text = v.Text, Confidence = 1.0 / hits.Count, PageIndex = v.PageIndex, Left = v.Left, Top = v.Top, Width = v.Width, Height = v.Height });
            }
            if (def.Columns.Count > 0)
            {
                f.FieldType = CscExtractionFieldType.cscExtractionFieldTypeTable;
                foreach (var c in def.Columns) f.Table.Columns.L.Add(new CscXDocTableColumn { Table = f.Table, Index = f.Table.Columns.Count, Name = c });
                if (hits.Count > 0) ReadRows(f, def.Columns.Count, words, hits[0]);
                f.Text = f.Table.Rows.Count > 0 ? f.Table.Rows.Count.ToString() : "";
                f.Confidence = f.Table.Rows.Count > 0 ? 1 : 0;
                return;
            }
            if (hits.Count == 0) { f.Text = ""; f.Confidence = 0; f.PageIndex = -1; f.Left = f.Top = f.Width = f.Height = 0; return; }
            var a = f.Alternatives.L[0];
            var w = words[hits[0] + 1];
            f.Text = a.Text; f.Confidence = a.Confidence; f.PageIndex = a.PageIndex;
            f.Left = a.Left; f.Top = a.Top; f.Width = a.Width; f.Height = a.Height;
            f.Words.Append(w);
        }

        /// <summary>Rows of a table: the lines after the table's name that hold one word a column.</summary>
        static void ReadRows(XDocField f, int columns, List<CscXDocWord> words, int start)
        {
            var lines = words.Skip(start + 1).GroupBy(w => new { w.PageIndex, w.Top }).Select(g => g.ToList()).ToList();
            if (lines.Count > 0 && lines[0][0].Top == words[start].Top && lines[0][0].PageIndex == words[start].PageIndex) lines.RemoveAt(0);
            foreach (var line in lines)
            {
                if (line.Count != columns) break;
                var row = new CscXDocTableRow();
                foreach (var w in line) row.Cells.L.Add(new CscXDocTableCell { Text = w.Text, PageIndex = w.PageIndex, Left = w.Left, Top = w.Top, Width = w.Width, Height = w.Height });
                f.Table.Rows.L.Add(row);
            }
        }

        /// <summary>A field is valid when it is not empty.</summary>
        public void ValidateAll(CscXDocument pXDoc)
        {
            foreach (XDocField f in pXDoc.Fields) f.Valid = !string.IsNullOrWhiteSpace(f.Text);
        }
    }

    public class CscFolderDef
    {
        public CscFieldDefs FolderFields { get; } = new CscFieldDefs();
        /// <summary>Folder fields are valid when not empty, in the folder and every folder below it.</summary>
        public void ValidateRules(CscXFolder pFolder)
        {
            foreach (XDocField f in pFolder.Fields) f.Valid = !string.IsNullOrWhiteSpace(f.Text);
            foreach (CscXFolder s in pFolder.Folders) ValidateRules(s);
        }
    }

    public class CscCorrectionSettings
    {
        public bool AutoDupe { get; set; }
        public bool FastSaving { get; set; }
        public bool FullImagePreview { get; set; }
        public CscCorrectionLoadOrder LoadingOrder { get; set; }
        public bool ShowNextField { get; set; }
        public bool ShowOCR { get; set; }
        public bool ShowPreviousField { get; set; }
    }

    public class CscLocalizations { public string Default { get; set; } }
    public class CscGlobalColumn
    {
        public int ID { get; set; }
        public CscLocalizations DisplayNameLocalizations { get; } = new CscLocalizations();
    }
    public class CscGlobalColumns : CscCollection<CscGlobalColumn>
    {
        public CscGlobalColumn ItemByID(int ID) { return L.First(c => c.ID == ID); }
    }
    public class CscModelColumn { public int GlobalColumnID { get; set; } }
    public class CscModelColumns : CscCollection<CscModelColumn> { }
    public class CscTableModel
    {
        public string Name { get; set; }
        public CscModelColumns ModelColumns { get; } = new CscModelColumns();
    }
    public class CscTableModels : CscNamedList<CscTableModel> { public CscTableModels() { NameOf = m => m.Name; } }

    public class CscResultMatrixException
    {
        public int SourceClassID { get; set; }
        public int DestinationClassID { get; set; }
        public CscResultMatrixExceptionStatus ExceptionStatus { get; set; }
        public string Comment { get; set; } = "";
    }
    public class CscResultMatrixExceptionClass : CscResultMatrixException { }
    public class CscResultMatrixExceptions : CscCollection<CscResultMatrixException>
    {
        public void Add(CscResultMatrixException Exception) { L.Add(Exception); }
        /// <summary>The exception for documents of SourceClassID that got DestinationClassID (source -2: any class derived from the destination).</summary>
        public CscResultMatrixException this[int DestinationClassID, int SourceClassID]
        {
            get { return L.FirstOrDefault(e => e.DestinationClassID == DestinationClassID && (e.SourceClassID == SourceClassID || e.SourceClassID == -2 && Derived(SourceClassID, DestinationClassID))); }
        }
        internal CscProject Project;
        bool Derived(int Id, int BaseId)
        {
            for (var c = Project.ClassByID(Id).ParentClass; c != null; c = c.ParentClass) if (c.ClassID == BaseId) return true;
            return false;
        }
    }

    /// <summary>A view: a classifier of the project, with the tag of the result it writes to a document node.</summary>
    public class CscView
    {
        public string Name { get; set; }
        public string TypeName { get; internal set; }
        public string TypeDisplayName { get { return CscViewTypes.Types.First(t => t[0] == TypeName)[1]; } }
        public string ClsResultRepTag { get { return "ClsResult." + Name; } }
        public string FDSXmlPath { get; set; } = "";
        /// <summary>Score of each class id for the words of a document.</summary>
        internal virtual void Score(List<string> words, Dictionary<int, double> score) { }
        internal virtual void Train(Dictionary<int, List<string>> docs) { }
        internal virtual void Write(XElement e) { }
        internal virtual void Read(XElement e) { }
    }

    public class CscViewTypes
    {
        internal static readonly string[][] Types =
        {
            new[] { "TextClassifier", "Text classifier", "Asci" },
            new[] { "InstructionClassifier", "Instruction classifier", "Asci" },
        };
        public int Count { get { return Types.Length; } }
        public string Name(int Index) { return Types[Index][0]; }
        public string Displayname(int Index) { return Types[Index][1]; }
        public string ExternalRepTag(int Index) { return Types[Index][2]; }
    }

    /// <summary>Views: 1-based Item(index) and Item(name).</summary>
    public class CscViews : CscCollection<CscView>
    {
        public override CscView this[int Index] { get { return L[Index - 1]; } }
        public CscView this[string Name] { get { return L.First(v => v.Name == Name); } }
        public override CscView ItemByIndex(int Index) { return L[Index - 1]; }
        public int ItemIndex(string Name) { return L.FindIndex(v => v.Name == Name) + 1; }
        public bool ItemNameExists(string Name) { return L.Any(v => v.Name == Name); }
        /// <summary>Adds a view of one of the ViewTypes.</summary>
        public CscView Add(string Name, string TypeName)
        {
            CscView v = TypeName == "InstructionClassifier" ? (CscView)new Galtarix.Cascade.AFC.CscInstructionClassifier() : new Galtarix.Cascade.AFC.CscAFClassifier();
            v.Name = Name; v.TypeName = TypeName;
            L.Add(v);
            return v;
        }
    }

    /// <summary>The relative XML path of each view, by 0-based view index.</summary>
    public class CscViewPaths
    {
        internal CscViews Views;
        public string this[int Index] { get { return Views.L[Index].FDSXmlPath; } set { Views.L[Index].FDSXmlPath = value; } }
    }

    public class CscLanguagePackage { public string HeaderText { get; set; } = ""; }

    public interface ICscProjectLicensing { void ActivateLicense(string Company, string Developer, string ExpirationDate, int CheckSum); }
    /// <summary>Stand-in activation: makes and checks no key.</summary>
    public class CscProjectLicensing : ICscProjectLicensing { public void ActivateLicense(string Company, string Developer, string ExpirationDate, int CheckSum) { } }
    public class CscProjectLicensingClass : CscProjectLicensing { }

    /// <summary>The project: classes, folder definition, views and settings; classification, separation and
    /// foldering of documents by the rules the class names and views give.</summary>
    public partial class CscProject : Galtarix.Cascade.Stat.ICscProject
    {
        public event _ICscProjectEvents_PerformOCROnDemandEventHandler PerformOCROnDemand;
        public event _ICscProjectEvents_XDocPageRotatedEventHandler XDocPageRotated;
        public event _ICscProjectEvents_StepEventHandler TrainingStarted, TrainingDone, ClassifyingStarted, ClassifyingDone;
        public event _ICscProjectEvents_ProgressEventHandler TrainingDocument, ClassifyingDocument;

        public CscProject() { Clear(); }

        public string FileName { get; private set; }
        public CscClass RootClass { get; private set; }
        public CscClasses BaseClasses { get { return RootClass.SubClasses; } }
        public CscFolderDef RootFolder { get; private set; }
        public CscViews Views { get; private set; }
        public CscViewTypes ViewTypes { get; } = new CscViewTypes();
        public CscViewPaths ViewFDSXmlPath { get { return new CscViewPaths { Views = Views }; } }
        public CscCorrectionSettings CorrectionSettings { get; private set; }
        public CscGlobalColumns GlobalColumns { get; private set; }
        public CscTableModels TableModels { get; private set; }
        public CscResultMatrixExceptions ResultMatrixExceptions { get; private set; }
        /// <summary>The recognition profiles of the project, objects of the recognition engine.</summary>
        public MpsRecogProfiles RecogProfiles { get; private set; }
        public string ClsResultRepTag { get { return "ClsResult"; } }
        public ICscColorConversion ColorConversion { get; } = new CscColorConversion();

        public bool AllowScriptDebugging { get; set; }
        public bool AutoXDocClassification { get; set; }
        public CscContentClassificationType ContentClassificationType { get; set; }
        public CscLayoutClassificatonType LayoutClassificationType { get; set; }
        public int DefaultClassId { get; set; }
        public CscLoadOptions LoadOptions { get; set; }
        public double MinConfidence { get; set; }
        public double MinContentConfidence { get; set; }
        public double MinContentDistance { get; set; }
        public double MinLayoutConfidence { get; set; }
        public double MinLayoutDistance { get; set; }
        public CscScriptExecutionMode ScriptExecutionMode { get; set; }
        public bool ValidateAfterBatchRestructuring { get; set; }
        public bool RotationOnDisk { get; set; }
        public bool ADSEnabled { get; set; }
        public bool IsInvoiceProject { get; set; }
        /// <summary>The name of the project's validation form; empty for none.</summary>
        public string ValidationForm { get; set; }
        public bool UseHierarchicalRules { get; set; }
        public int ValidationInstances { get; set; } = 1;
        /// <summary>Foldering rule of the project: documents of one class go into one sub-folder.</summary>
        public bool FolderByClass { get; set; }
        List<int> m_ProtectedLicenses = new List<int>();
        public string DongleSerialNumber { get; private set; }
        public string UILanguage { get; private set; }
        public int ScriptExecutionInstance { get; private set; }

        public void SetDongleSerialNumber(string SerialNumber) { DongleSerialNumber = SerialNumber; }
        public void InitScriptEngine(object Host, int Flags) { }
        public void SetApplicationUILanguage(string Language) { UILanguage = Language; }
        public void SetScriptExecutionInstance(int Instance) { ScriptExecutionInstance = Instance; }
        public int GetProtectedLicensesCount() { return m_ProtectedLicenses.Count; }
        public int GetProtectedLicense(int Index) { return m_ProtectedLicenses[Index]; }

        // Script events: no script engine runs here.
        public void RaiseEventApplicationInitializeScript() { }
        public void RaiseEventApplicationDeinitializeScript() { }
        public void RaiseEventApplicationInitializeBatch(CscXFolder pFolder) { }
        public void RaiseEventBatchOpen(CscXFolder pFolder) { }
        public void RaiseEventBatchClose(CscXFolder pFolder, CscBatchCloseMode CloseMode) { }
        /// <summary>A page was rotated: the project reports it, and tells whether the rotation went to disk.</summary>
        public void RaiseEventRotateXDocPage(CscAutoRotation RotationBy, CscXDocument pXDoc, int PageNr, CscXDocRotationTypeEnum RotationType, ref bool bCancel, ref bool bRotatedOnDisk)
        {
            bool onDisk = false;
            XDocPageRotated?.Invoke(RotationBy, pXDoc, PageNr, RotationType, ref onDisk);
            bRotatedOnDisk = onDisk;
        }

        public void Clear()
        {
            FileName = "";
            RootClass = new CscClass { Project = this, ClassID = 0, Name = "Project" };
            RootFolder = new CscFolderDef();
            Views = new CscViews();
            CorrectionSettings = new CscCorrectionSettings();
            GlobalColumns = new CscGlobalColumns();
            TableModels = new CscTableModels();
            ResultMatrixExceptions = new CscResultMatrixExceptions { Project = this };
            m_ProtectedLicenses = new List<int>();
            // A new project recognizes pages with the engine's first page profile.
            RecogProfiles = new MpsRecogProfiles();
            var first = new MpsPageRecogProfileRegistryClass().CreatePageRecogProfileByIndex(0);
            first.Id = 0;
            RecogProfiles.Add(first);
            RecogProfiles.DefaultProfileIdPr = 0;
            MinConfidence = 0; DefaultClassId = 0; FolderByClass = false; ValidateAfterBatchRestructuring = false; RotationOnDisk = false; ValidationForm = "";
        }

        // ---- classes ----
        IEnumerable<CscClass> All(CscClass c) { foreach (var s in c.SubClasses.L) { yield return s; foreach (var x in All(s)) yield return x; } }
        List<CscClass> Classes { get { return All(RootClass).ToList(); } }
        public int ClassCount { get { return Classes.Count; } }
        public int MaxClassId { get { return Classes.Select(c => c.ClassID).DefaultIfEmpty(0).Max(); } }
        public CscClass ClassByIndex(int Index) { return Classes[Index]; }
        public CscClass ClassByID(int ClassId) { return ClassId == 0 ? RootClass : Classes.FirstOrDefault(c => c.ClassID == ClassId); }
        internal CscClass FindClass(string Name) { return Classes.FirstOrDefault(c => string.Equals(c.Name, Name, StringComparison.OrdinalIgnoreCase)); }
        /// <summary>The class of that name, null for none.</summary>
        public CscClass ClassByName(string Name) { return FindClass(Name); }

        // ---- load and save ----
        public void Load(string FileName)
        {
            var e = System.Xml.Linq.XDocument.Load(FileName).Root;
            Clear();
            this.FileName = Path.GetFullPath(FileName);
            X.ReadSettings(this, e);
            ValidationForm = X.S(e, "ValidationForm");
            X.ReadSettings(CorrectionSettings, e.Element("CorrectionSettings"));
            ReadClass(RootClass, e);
            foreach (var f in e.Elements("FolderField")) RootFolder.FolderFields.L.Add(new CscFieldDef { Name = X.S(f, "Name") });
            foreach (var v in e.Elements("View")) { var view = Views.Add(X.S(v, "Name"), X.S(v, "Type")); view.FDSXmlPath = X.S(v, "FDSXmlPath"); view.Read(v); }
            foreach (var g in e.Elements("GlobalColumn")) { var c = new CscGlobalColumn { ID = X.I(g, "ID") }; c.DisplayNameLocalizations.Default = X.S(g, "Name"); GlobalColumns.L.Add(c); }
            foreach (var t in e.Elements("TableModel"))
            {
                var m = new CscTableModel { Name = X.S(t, "Name") };
                foreach (var c in t.Elements("Column")) m.ModelColumns.L.Add(new CscModelColumn { GlobalColumnID = X.I(c, "GlobalColumnID") });
                TableModels.L.Add(m);
            }
            foreach (var x in e.Elements("ResultMatrixException"))
                ResultMatrixExceptions.Add(new CscResultMatrixExceptionClass { SourceClassID = X.I(x, "Source"), DestinationClassID = X.I(x, "Destination"),
                    ExceptionStatus = (CscResultMatrixExceptionStatus)X.I(x, "Status"), Comment = X.S(x, "Comment") });
            foreach (var p in e.Elements("ProtectedLicense")) m_ProtectedLicenses.Add(X.I(p, "Id"));
            if (e.Elements("RecogProfile").Any())
            {
                RecogProfiles = new MpsRecogProfiles { DefaultProfileIdPr = X.I(e, "DefaultProfileId") };
                foreach (var r in e.Elements("RecogProfile"))
                {
                    string cls = X.S(r, "Class");
                    var page = new MpsPageRecogProfileRegistryClass();
                    IMpsRecogProfile p = Enumerable.Range(0, page.Count).Any(i => page.ClassName(i) == cls)
                        ? (IMpsRecogProfile)page.CreatePageRecogProfileByClassname(cls) : new MpsZoneRecogProfileRegistryClass().CreateZoneRecogProfileByClassname(cls);
                    p.DataXML = r.Value;
                    p.Id = X.I(r, "Id");
                    RecogProfiles.Add(p);
                }
            }
        }

        void ReadClass(CscClass c, XElement e)
        {
            foreach (var f in e.Elements("Field"))
            {
                var d = new CscFieldDef { Name = X.S(f, "Name"), LocatorThreshold = X.D(f, "LocatorThreshold") };
                d.Columns.AddRange(f.Elements("Column").Select(x => X.S(x, "Name")));
                c.Fields.L.Add(d);
            }
            foreach (var l in e.Elements("Locator"))
            {
                var d = new CscLocatorDef { Name = X.S(l, "Name"), FeatureLicenseId = X.I(l, "FeatureLicenseId"), TableModel = X.S(l, "TableModel") };
                d.LocatorMethod.Name = X.S(l, "Method");
                c.Locators.L.Add(d);
            }
            foreach (var s in e.Elements("Class"))
            {
                var sub = new CscClass { Project = this, ClassID = X.I(s, "ID"), Name = X.S(s, "Name"), ParentClass = c == RootClass ? null : c, PageRecogProfileId = X.I(s, "PageRecogProfileId", -1) };
                c.SubClasses.L.Add(sub);
                ReadClass(sub, s);
            }
        }

        public void Save(string FileName)
        {
            this.FileName = Path.GetFullPath(FileName);
            var e = X.WriteSettings(this, new XElement("Project", new XAttribute("ValidationForm", ValidationForm ?? "")));
            e.Add(X.WriteSettings(CorrectionSettings, new XElement("CorrectionSettings")));
            WriteClass(RootClass, e);
            e.Add(RootFolder.FolderFields.L.Select(f => new XElement("FolderField", new XAttribute("Name", f.Name))));
            foreach (var v in Views.L)
            {
                var x = new XElement("View", new XAttribute("Name", v.Name), new XAttribute("Type", v.TypeName), new XAttribute("FDSXmlPath", v.FDSXmlPath ?? ""));
                v.Write(x); e.Add(x);
            }
            e.Add(GlobalColumns.L.Select(c => new XElement("GlobalColumn", new XAttribute("ID", c.ID), new XAttribute("Name", c.DisplayNameLocalizations.Default ?? ""))));
            e.Add(TableModels.L.Select(m => new XElement("TableModel", new XAttribute("Name", m.Name), m.ModelColumns.L.Select(c => new XElement("Column", new XAttribute("GlobalColumnID", c.GlobalColumnID))))));
            e.Add(ResultMatrixExceptions.L.Select(x => new XElement("ResultMatrixException", new XAttribute("Source", x.SourceClassID), new XAttribute("Destination", x.DestinationClassID),
                new XAttribute("Status", (int)x.ExceptionStatus), new XAttribute("Comment", x.Comment ?? ""))));
            e.Add(m_ProtectedLicenses.Select(p => new XElement("ProtectedLicense", new XAttribute("Id", p))));
            e.Add(new XAttribute("DefaultProfileId", RecogProfiles.DefaultProfileIdPr));
            for (int i = 0; i < RecogProfiles.Count; i++)
                e.Add(new XElement("RecogProfile", new XAttribute("Id", RecogProfiles[i].Id), new XAttribute("Class", RecogProfiles[i].ClassName), RecogProfiles[i].DataXML));
            new System.Xml.Linq.XDocument(e).Save(this.FileName);
        }

        void WriteClass(CscClass c, XElement e)
        {
            e.Add(c.Fields.L.Select(f => new XElement("Field", new XAttribute("Name", f.Name), new XAttribute("LocatorThreshold", X.F(f.LocatorThreshold)), f.Columns.Select(n => new XElement("Column", new XAttribute("Name", n))))));
            e.Add(c.Locators.L.Select(l => new XElement("Locator", new XAttribute("Name", l.Name), new XAttribute("FeatureLicenseId", l.FeatureLicenseId), new XAttribute("Method", l.LocatorMethod.Name ?? ""), new XAttribute("TableModel", l.TableModel ?? ""))));
            foreach (var s in c.SubClasses.L)
            {
                var x = new XElement("Class", new XAttribute("ID", s.ClassID), new XAttribute("Name", s.Name), new XAttribute("PageRecogProfileId", s.PageRecogProfileId));
                WriteClass(s, x); e.Add(x);
            }
        }

        // ---- views ----
        public void DeleteView(string Name) { Views.L.RemoveAll(v => v.Name == Name); }
        public void RenameView(string OldName, string NewName) { Views[OldName].Name = NewName; }
        /// <summary>Shows the settings of a view in a property grid.</summary>
        public void DisplayViewPPG(string Name, object Parent)
        {
            using (var f = new System.Windows.Forms.Form { Text = Name, Width = 400, Height = 400 })
            {
                f.Controls.Add(new System.Windows.Forms.PropertyGrid { Dock = System.Windows.Forms.DockStyle.Fill, SelectedObject = Views[Name] });
                f.ShowDialog(Parent as System.Windows.Forms.IWin32Window);
            }
        }

        // ---- classification ----
        /// <summary>Score of each class: how often its name occurs among the words, plus what the views find
        /// (with View given: what that view alone finds).</summary>
        internal CscResultClass Classify(List<string> words, CscView View = null)
        {
            var score = new Dictionary<int, double>();
            if (View == null)
                foreach (var c in Classes)
                {
                    int n = words.Count(w => string.Equals(w.TrimEnd(':', '.', ','), c.Name, StringComparison.OrdinalIgnoreCase));
                    if (n > 0) score[c.ClassID] = n;
                }
            foreach (var v in Views.L.Where(v => View == null || v == View)) v.Score(words, score);
            double total = score.Values.Sum();
            var r = new CscResultClass { RepType = View == null ? ClsResultRepTag : View.ClsResultRepTag };
            r.Initialize(MaxClassId + 1);
            foreach (var s in score.Where(s => s.Value > 0 && s.Key <= MaxClassId)) r.SetResultItem(s.Key, s.Value / total, CscResultType.cscResultTypeCandidate);
            if (r.NumberOfConfidences > 0 && r.BestConfidence(0) >= MinConfidence)
                r.SetResultItem(r.BestClassId(0), r.BestConfidence(0), CscResultType.cscResultTypeFinal);
            else if (DefaultClassId > 0 && DefaultClassId <= MaxClassId)
                r.SetResultItem(DefaultClassId, Math.Max(r.Confidence(DefaultClassId), 1e-9), CscResultType.cscResultTypeFinal);
            return r;
        }

        string ClassName(CscResult r) { return r.FinalClassCount > 0 ? ClassByID(r.FinalClassId(0)).Name : ""; }

        /// <summary>Pages without words are recognized first (PerformOCROnDemand); the document gets its class.</summary>
        public void ClassifyXDoc(CscXDocument pXDoc)
        {
            for (int i = 0; i < pXDoc.Pages.Count; i++)
                if (pXDoc.Pages.ItemByIndex(i).Words.Count == 0) PerformOCROnDemand?.Invoke(pXDoc, i);
            var r = Classify(pXDoc.Words.L.Select(w => w.Text).ToList());
            pXDoc.ClassificationResult = r;
            pXDoc.ExtractionClass = ClassName(r);
        }

        /// <summary>Each page is classified; a new document starts where the page class changes.</summary>
        public void SeparatePages(CscXDocument pXDoc)
        {
            string last = null;
            for (int i = 0; i < pXDoc.Pages.Count; i++)
            {
                var p = pXDoc.Pages.ItemByIndex(i);
                if (p.Words.Count == 0) PerformOCROnDemand?.Invoke(pXDoc, i);
                var r = Classify(p.Words.L.Select(w => w.Text).ToList());
                p.ClassificationResult = r;
                p.PageClassificationResult = ClassName(r);
                p.SplitPage = i == 0 || p.PageClassificationResult != last;
                last = p.PageClassificationResult;
            }
        }

        /// <summary>With the project's rule FolderByClass, the documents of the root folder move into one
        /// sub-folder a class (FolderAdded is raised for each new folder).</summary>
        public void PerformAutoFoldering(CscXFolder pFolder)
        {
            if (!FolderByClass) return;
            foreach (var g in pFolder.DocInfos.L.ToList().GroupBy(d => d.XDocument.ExtractionClass ?? ""))
            {
                if (g.Key == "") continue;
                var f = pFolder.Folders.Add();
                foreach (var d in g) { pFolder.DocInfos.L.Remove(d); d.Folder = f; f.DocInfos.L.Add(d); }
                f.Fields.Create("Class").Text = g.Key;
            }
        }

        /// <summary>Gives the folder and every folder below it the folder fields of the project.</summary>
        public void InitializeFolderFieldsRecursive(CscXFolder pFolder)
        {
            foreach (var d in RootFolder.FolderFields.L) pFolder.Fields.Create(d.Name);
            foreach (CscXFolder s in pFolder.Folders) InitializeFolderFieldsRecursive(s);
        }

        /// <summary>Trains the view on the documents of the set, by their class (ClsClassID).</summary>
        public void TrainDocSet(CscFileDocSet DocSet, string ViewName)
        {
            TrainingStarted?.Invoke();
            var leaves = DocSet.RootDoc.Leaves().Where(n => n != DocSet.RootDoc).ToList();
            var docs = new Dictionary<int, List<string>>();
            bool cancel = false;
            for (int i = 0; i < leaves.Count && !cancel; i++)
            {
                TrainingDocument?.Invoke(i + 1, leaves.Count, "", ref cancel);
                if (!docs.ContainsKey(leaves[i].ClsClassID)) docs[leaves[i].ClsClassID] = new List<string>();
                docs[leaves[i].ClsClassID].AddRange(leaves[i].Words());
            }
            if (!cancel) Views[ViewName].Train(docs);
            TrainingDone?.Invoke();
        }

        /// <summary>Classifies every document of the set; each gets its result under ClsResultRepTag, and the result of each view under the view's tag.</summary>
        public void ClassifyDocSet(CscFileDocSet DocSet)
        {
            ClassifyingStarted?.Invoke();
            var leaves = DocSet.RootDoc.Leaves().Where(n => n != DocSet.RootDoc).ToList();
            bool cancel = false;
            for (int i = 0; i < leaves.Count && !cancel; i++)
            {
                ClassifyingDocument?.Invoke(i + 1, leaves.Count, "", ref cancel);
                var words = leaves[i].Words();
                foreach (var r in new[] { Classify(words) }.Concat(Views.L.Select(v => Classify(words, v))))
                {
                    leaves[i].Representations.Remove(r.RepType);
                    leaves[i].Representations.Append(r);
                }
            }
            ClassifyingDone?.Invoke();
        }
    }

    public class CscProjectClass : CscProject { }

    public class CscDatabaseResItem
    {
        public int RecID { get; internal set; }
        public double Score { get; internal set; }
    }
    public class CscDatabaseResItems : CscCollection<CscDatabaseResItem>
    {
    }

    /// <summary>A database of records read from a CSV file (first line: field names; a name starting with '_' is an internal field).</summary>
    public class CscDatabase
    {
        readonly List<string> m_Names;
        readonly List<string[]> m_Records;
        public CscDatabase(string CsvFile)
        {
            var lines = File.ReadAllLines(CsvFile).Where(l => l.Length > 0).Select(l => l.Split(';', ',')).ToList();
            m_Names = lines[0].ToList();
            m_Records = lines.Skip(1).ToList();
        }
        public int FieldCount { get { return m_Names.Count; } }
        public string FieldName(int Index) { return m_Names[Index]; }
        /// <summary>0 a searchable field, 2 an internal one.</summary>
        public int FieldType(int Index) { return m_Names[Index].StartsWith("_") ? 2 : 0; }
        public string[] GetRecordData(int RecID) { return m_Records[RecID]; }
        /// <summary>Scores each record by the share of the query strings found in its searchable fields (Mode And: all must be found).</summary>
        public CscDatabaseResItems Search(string[] Strings, int[] Results, CscQueryEvalMode Mode, int MaxResults)
        {
            var q = Strings.Where(s => !string.IsNullOrEmpty(s)).ToList();
            var items = new CscDatabaseResItems();
            for (int r = 0; r < m_Records.Count; r++)
            {
                var values = Enumerable.Range(0, Math.Min(FieldCount, m_Records[r].Length)).Where(i => FieldType(i) == 0).Select(i => m_Records[r][i]).ToList();
                int hits = q.Count(s => values.Any(v => v.IndexOf(s, StringComparison.OrdinalIgnoreCase) >= 0));
                if (q.Count == 0 || hits == 0 || (Mode == CscQueryEvalMode.cscQueryEvalModeAnd && hits < q.Count)) continue;
                items.L.Add(new CscDatabaseResItem { RecID = r, Score = (double)hits / q.Count });
            }
            var sorted = items.L.OrderByDescending(i => i.Score).ThenBy(i => i.RecID).Take(MaxResults).ToList();
            items.L.Clear(); items.L.AddRange(sorted);
            return items;
        }
    }
}
