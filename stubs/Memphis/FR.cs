// Stand-in for the recognition engine's FineReader part (Galtarix.Memphis.FR): its licensing object, its page and zone
// recognition profiles with their settings, its zone recognizer's language list and its setting enums.
using System;
using Galtarix.Memphis.Forms;

namespace Galtarix.Memphis.FR
{
    public enum MpsFRWritingStyle { Default, American, German, Russian, Polish, Thai, Japanese }
    public enum MpsFRFieldMarkingType { SimpleText, UnderlinedText, TextInFrame, GreyBoxes, SeparateBoxes, SimpleComb, CombInFrame, PartitionedFrame }
    public enum MpsFRCaseRecognitionMode { Auto, Small, Capital }
    public enum MpsFRTextCategory { Unknown, NaturalText, TableCells, FormFields, Listing }

    public interface IMpsOCRFRLicensing { void ActivateLicense(string Company, string Developer, string Expiry, int CheckSum); }
    public class MpsOCRFRLicensing : IMpsOCRFRLicensing
    {
        // Neither makes nor checks a key: this stand-in has no licence of its own.
        public void ActivateLicense(string Company, string Developer, string Expiry, int CheckSum) { }
    }
    public class MpsOCRFRLicensingClass : MpsOCRFRLicensing { }

    public class MpsPageRecogProfileFR : MpsRecogProfile, IMpsPageRecogProfile
    {
        public override string Displayname => "FineReader";
        public override void GetControlInfo(ref string AssemblyName, ref string ClassName)
        {
            AssemblyName = "Galtarix.PR.FineReader"; ClassName = "ctlPrProfileFR";
        }

        public string TextLanguage { get => Get("TextLanguage", "English"); set => Set("TextLanguage", value); }
        public bool FastMode { get => GetBool("FastMode", false); set => Set("FastMode", value); }
    }

    public class MpsZoneRecogProfileFR : MpsRecogProfile, IMpsZoneRecogProfile
    {
        public override string Displayname => "FineReader";
        public override MpsRecogSubtype Subtype => Numeric ? MpsRecogSubtype.Digit : MpsRecogSubtype.Text;
        public override void GetControlInfo(ref string AssemblyName, ref string ClassName)
        {
            AssemblyName = "Galtarix.ZR.FineReader"; ClassName = "ctlZrProfileFR";
        }
        public object CreateRecognizer() => new MpsZoneRecognizerFR();

        public bool Numeric { get => GetBool("Numeric", false); set => Set("Numeric", value); }
        public bool TTNormal { get => GetBool("TTNormal", true); set => Set("TTNormal", value); }
        public bool TTTypewriter { get => GetBool("TTTypewriter", false); set => Set("TTTypewriter", value); }
        public bool TTMatrix { get => GetBool("TTMatrix", false); set => Set("TTMatrix", value); }
        public bool TTIndex { get => GetBool("TTIndex", false); set => Set("TTIndex", value); }
        public bool TTHandprint { get => GetBool("TTHandprint", false); set => Set("TTHandprint", value); }
        public bool TTOCRA { get => GetBool("TTOCRA", false); set => Set("TTOCRA", value); }
        public bool TTOCRB { get => GetBool("TTOCRB", false); set => Set("TTOCRB", value); }
        public bool TTMicrE13B { get => GetBool("TTMicrE13B", false); set => Set("TTMicrE13B", value); }
        public bool TTGothic { get => GetBool("TTGothic", false); set => Set("TTGothic", value); }
        public bool OneWordPerLine { get => GetBool("OneWordPerLine", false); set => Set("OneWordPerLine", value); }
        public bool OneLinePerBlock { get => GetBool("OneLinePerBlock", false); set => Set("OneLinePerBlock", value); }
        public bool ProhibitSuperscript { get => GetBool("ProhibitSuperscript", false); set => Set("ProhibitSuperscript", value); }
        public bool ProhibitSubscript { get => GetBool("ProhibitSubscript", false); set => Set("ProhibitSubscript", value); }
        public bool ProhibitItalic { get => GetBool("ProhibitItalic", false); set => Set("ProhibitItalic", value); }
        public bool RemoveNoise { get => GetBool("RemoveNoise", false); set => Set("RemoveNoise", value); }
        public bool FastMode { get => GetBool("FastMode", false); set => Set("FastMode", value); }
        public bool ReadPageAsSingleColumn { get => GetBool("ReadPageAsSingleColumn", false); set => Set("ReadPageAsSingleColumn", value); }
        public bool SingleLine { get => GetBool("SingleLine", false); set => Set("SingleLine", value); }
        public int CellsCount { get => GetInt("CellsCount", 0); set => Set("CellsCount", value); }
        public string LetterSetProhibitedLetters { get => Get("LetterSetProhibitedLetters", ""); set => Set("LetterSetProhibitedLetters", value); }
        public string TextLanguage { get => Get("TextLanguage", "English"); set => Set("TextLanguage", value); }
        public MpsFRWritingStyle WritingStyle { get => (MpsFRWritingStyle)GetInt("WritingStyle", 0); set => Set("WritingStyle", (int)value); }
        public MpsFRFieldMarkingType FieldMarkingType { get => (MpsFRFieldMarkingType)GetInt("FieldMarkingType", 0); set => Set("FieldMarkingType", (int)value); }
        public MpsFRCaseRecognitionMode CaseRecognitionMode { get => (MpsFRCaseRecognitionMode)GetInt("CaseRecognitionMode", 0); set => Set("CaseRecognitionMode", (int)value); }
        public MpsFRTextCategory ImpliedTextCategory { get => (MpsFRTextCategory)GetInt("ImpliedTextCategory", 0); set => Set("ImpliedTextCategory", (int)value); }
    }

    /// <summary>The zone recognizer's languages: internal name and the name shown to users.</summary>
    public class MpsZoneRecognizerFR
    {
        private static readonly string[,] Languages =
        {
            { "English", "English" }, { "German", "German" }, { "French", "French" }, { "Italian", "Italian" },
            { "Spanish", "Spanish" }, { "Dutch", "Dutch" }, { "Portuguese", "Portuguese" }, { "Russian", "Russian" },
            { "ChinesePRC", "Chinese (Simplified)" }, { "ChineseTaiwan", "Chinese (Traditional)" }, { "Japanese", "Japanese" },
            { "Korean", "Korean" }, { "KoreanHangul", "Korean (Hangul)" },
        };
        public int GetPredefinedLanguageCount => Languages.GetLength(0);
        public void GetPredefinedLanguage(int Index, ref string InternalName, ref string ExternalName)
        {
            InternalName = Languages[Index, 0]; ExternalName = Languages[Index, 1];
        }
    }
}
