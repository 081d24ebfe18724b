// Stand-in for the recognition engine's page and zone recognizing objects, their profiles and profile registries
// (Galtarix.Memphis.Forms). Recognizing a page reads its words from the text file beside the page image.
using System;
using System.Collections;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Text;
using System.Text.RegularExpressions;
using System.Xml.Linq;

namespace Galtarix.Memphis.Forms
{
    public enum MpsRotationType { mpsRotationNone, mpsRotation90, mpsRotation180, mpsRotation270 }
    public enum MpsRecogSubtype { Text, Digit }

    public interface IMpsRecogProfile
    {
        int Id { get; set; }
        string Name { get; set; }
        string ClassName { get; }
        string Displayname { get; }
        string DataXML { get; set; }
        int FeatureLicenseId { get; }
        MpsRecogSubtype Subtype { get; }
        void GetControlInfo(ref string AssemblyName, ref string ClassName);
    }
    public interface IMpsPageRecogProfile : IMpsRecogProfile { }
    public interface IMpsZoneRecogProfile : IMpsRecogProfile { object CreateRecognizer(); }

    /// <summary>A profile keeps its settings as named values; DataXML is the element named after its class.</summary>
    public abstract class MpsRecogProfile : IMpsRecogProfile
    {
        protected readonly Dictionary<string, string> Settings = new Dictionary<string, string>();
        public int Id { get; set; } = -1;
        public string Name { get => Get("Name", Displayname); set => Set("Name", value); }
        public string ClassName => GetType().Name;
        public abstract string Displayname { get; }
        public virtual int FeatureLicenseId => 0;
        public virtual MpsRecogSubtype Subtype => MpsRecogSubtype.Text;
        public virtual void GetControlInfo(ref string AssemblyName, ref string ClassName) { AssemblyName = ""; ClassName = ""; }

        public string DataXML
        {
            get => new XElement(ClassName, Settings.Select(s => new XAttribute(s.Key, s.Value))).ToString();
            set
            {
                Settings.Clear();
                if (string.IsNullOrEmpty(value)) return;
                foreach (var a in XElement.Parse(value).Attributes()) Settings[a.Name.LocalName] = a.Value;
            }
        }

        protected string Get(string key, string dflt) => Settings.TryGetValue(key, out var v) ? v : dflt;
        protected void Set(string key, object value) => Settings[key] = Convert.ToString(value, System.Globalization.CultureInfo.InvariantCulture);
        protected bool GetBool(string key, bool dflt) => bool.Parse(Get(key, dflt.ToString()));
        protected int GetInt(string key, int dflt) => int.Parse(Get(key, dflt.ToString()));
    }

    public interface IMpsRecogProfiles
    {
        int Count { get; }
        IMpsRecogProfile this[int Index] { get; }
        IMpsRecogProfile ItemById(int Id);
        bool ItemExistsById(int Id);
        int DefaultProfileIdPr { get; set; }
    }

    /// <summary>The recognition profiles of a project, kept in their order; the project adds them.</summary>
    public class MpsRecogProfiles : IMpsRecogProfiles
    {
        private readonly List<IMpsRecogProfile> m_Items = new List<IMpsRecogProfile>();
        public int Count => m_Items.Count;
        public IMpsRecogProfile this[int Index] => m_Items[Index];
        public int DefaultProfileIdPr { get; set; } = -1;
        public void Add(IMpsRecogProfile Profile) => m_Items.Add(Profile);
        public bool ItemExistsById(int Id) => m_Items.Any(p => p.Id == Id);
        public IMpsRecogProfile ItemById(int Id) => m_Items.FirstOrDefault(p => p.Id == Id);
    }

    /// <summary>The profile classes the engine offers, by index and class name.</summary>
    public abstract class MpsProfileRegistry<T> where T : IMpsRecogProfile
    {
        private readonly Type[] m_Classes;
        protected MpsProfileRegistry(params Type[] Classes) { m_Classes = Classes; }
        public int Count => m_Classes.Length;
        public string ClassName(int Index) => m_Classes[Index].Name;
        public string Displayname(int Index) => Create(Index).Displayname;
        protected T Create(int Index) => (T)Activator.CreateInstance(m_Classes[Index]);
        protected T Create(string ClassName)
        {
            int i = Array.FindIndex(m_Classes, c => c.Name == ClassName);
            if (i < 0) throw new ArgumentException("Unknown recognition profile class: " + ClassName);
            return Create(i);
        }
    }

    public class MpsPageRecogProfileRegistry : MpsProfileRegistry<IMpsPageRecogProfile>
    {
        public MpsPageRecogProfileRegistry() : base(typeof(FR.MpsPageRecogProfileFR)) { }
        public IMpsPageRecogProfile CreatePageRecogProfileByIndex(int Index) => Create(Index);
        public IMpsPageRecogProfile CreatePageRecogProfileByClassname(string ClassName) => Create(ClassName);
    }
    public class MpsPageRecogProfileRegistryClass : MpsPageRecogProfileRegistry { }

    public class MpsZoneRecogProfileRegistry : MpsProfileRegistry<IMpsZoneRecogProfile>
    {
        public MpsZoneRecogProfileRegistry() : base(typeof(FR.MpsZoneRecogProfileFR)) { }
        public IMpsZoneRecogProfile CreateZoneRecogProfileByClassname(string ClassName) => Create(ClassName);
    }
    public class MpsZoneRecogProfileRegistryClass : MpsZoneRecogProfileRegistry { }

    public interface IMpsPageRecognizing { void ActivateLicense(string Company, string Developer, string Expiry, int CheckSum); }
    public interface IMpsZoneRecognizing { void ActivateLicense(string Company, string Developer, string Expiry, int CheckSum); }

    public delegate void MpsPageProcessingEventHandler(int Index, int Count, ref bool bCancel);
    public delegate void MpsRotateEventHandler(int Index, MpsRotationType Rotation, ref bool bRotated, ref bool bCancel);
    public delegate void MpsGetRecogProfileByIDEventHandler(int ID, ref IMpsRecogProfile ppProfile);

    /// <summary>
    /// Recognizes the pages of a document: the words of a page are those of the text file beside its image
    /// (same name, .txt), or of the source file itself when that is text.
    /// </summary>
    public class MpsPageRecognizing : IMpsPageRecognizing
    {
        public event MpsPageProcessingEventHandler OnStartPageProcessing;
        public event MpsPageProcessingEventHandler OnEndPageProcessing;
        public event MpsRotateEventHandler OnRotate;
        public event MpsGetRecogProfileByIDEventHandler OnGetRecogProfileByID;

        /// <summary>Kept for the host; this stand-in recognizes the pages one after another.</summary>
        public int MaxRecognitionProcesses { get; set; } = 1;

        // Neither makes nor checks a key: this stand-in has no licence of its own.
        public void ActivateLicense(string Company, string Developer, string Expiry, int CheckSum) { }

        // Holds no engine process to release.
        public void Deinit() { }

        /// <summary>PageNr -1 recognizes every page marked ExecuteOCR, else only that page.</summary>
        public void Recognize(object XDoc, IMpsRecogProfile Profile, int PageNr = -1)
        {
            // The host may hand a newer version of the profile under its ID.
            IMpsRecogProfile hostProfile = null;
            OnGetRecogProfileByID?.Invoke(Profile?.Id ?? -1, ref hostProfile);
            if ((hostProfile ?? Profile) == null) throw new ArgumentException("No page recognition profile");
            object pages = Late.Get(Late.Get(XDoc, "CDoc"), "Pages");
            int count = (int)Late.Get(pages, "Count");
            for (int i = 0; i < count; i++)
            {
                object page = Late.Call(pages, "ItemByIndex", i);
                if (PageNr == -1 ? !(bool)Late.Get(page, "ExecuteOCR") : i != PageNr) continue;
                bool cancel = false, rotated = false;
                OnStartPageProcessing?.Invoke(i, count, ref cancel);
                if (cancel) return;
                // A text file has no orientation, so a page never needs turning.
                OnRotate?.Invoke(i, MpsRotationType.mpsRotationNone, ref rotated, ref cancel);
                if (cancel) return;
                PageWords.Recognize(XDoc, page, (string)Late.Get(page, "SourceFileName"), (hostProfile ?? Profile).Name);
                OnEndPageProcessing?.Invoke(i, count, ref cancel);
                if (cancel) return;
            }
        }
    }
    public class MpsPageRecognizingClass : MpsPageRecognizing { }

    public class MpsZoneRecognizing : IMpsZoneRecognizing
    {
        // Neither makes nor checks a key: this stand-in has no licence of its own.
        public void ActivateLicense(string Company, string Developer, string Expiry, int CheckSum) { }
    }
    public class MpsZoneRecognizingClass : MpsZoneRecognizing { }

    /// <summary>
    /// The words of a page, laid out as in its text file: one text line a line of words, each character 20 pixels wide
    /// and each line 40 pixels high. The document takes them through its page's AddWord and its first representation.
    /// </summary>
    internal static class PageWords
    {
        const int CharWidth = 20, LineHeight = 40;

        public static void Recognize(object XDoc, object Page, string SourceFile, string RepresentationName)
        {
            string txt = Path.ChangeExtension(SourceFile, ".txt");
            string[] lines = File.Exists(txt) ? File.ReadAllLines(txt) : new string[0];
            Late.Call(Late.Get(Page, "Words"), "Clear");
            MethodInfo add = Page.GetType().GetMethod("AddWord");
            for (int l = 0; l < lines.Length; l++)
                foreach (Match m in Regex.Matches(lines[l], @"\S+"))
                {
                    object word = Activator.CreateInstance(add.GetParameters()[0].ParameterType);
                    Late.Set(word, "Text", m.Value);
                    Late.Set(word, "Left", m.Index * CharWidth);
                    Late.Set(word, "Top", l * LineHeight);
                    Late.Set(word, "Width", m.Length * CharWidth);
                    Late.Set(word, "Height", LineHeight - 8);
                    add.Invoke(Page, new[] { word });
                }
            // The document's text: its pages' words, a line break where the line changes.
            object reps = Late.Get(XDoc, "Representations");
            if ((int)Late.Get(reps, "Count") == 0) Late.Call(reps, "Create", RepresentationName);
            object pages = Late.Get(XDoc, "Pages");
            var text = new StringBuilder();
            for (int p = 0; p < (int)Late.Get(pages, "Count"); p++)
            {
                int top = -1;
                foreach (object w in (IEnumerable)Late.Get(Late.Call(pages, "ItemByIndex", p), "Words"))
                {
                    int t = (int)Late.Get(w, "Top");
                    if (text.Length > 0) text.Append(t != top ? "\r\n" : " ");
                    text.Append(Late.Get(w, "Text"));
                    top = t;
                }
            }
            Late.Set(Late.Call(reps, "ItemByIndex", 0), "Text", text.ToString());
        }
    }

    /// <summary>Late-bound access to the document object, which belongs to the document engine.</summary>
    internal static class Late
    {
        const BindingFlags Flags = BindingFlags.Public | BindingFlags.Instance | BindingFlags.IgnoreCase;
        public static object Get(object o, string name) => o.GetType().InvokeMember(name, Flags | BindingFlags.GetProperty, null, o, null);
        public static void Set(object o, string name, object value) => o.GetType().InvokeMember(name, Flags | BindingFlags.SetProperty, null, o, new[] { value });
        public static object Call(object o, string name, params object[] args) =>
            o.GetType().InvokeMember(name, Flags | BindingFlags.InvokeMethod | BindingFlags.GetProperty, null, o, args);
    }
}
