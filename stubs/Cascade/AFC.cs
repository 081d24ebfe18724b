// Stand-in for the maker's document engine (Galtarix.Cascade.AFC): the auto-feature text classifier, trained on the
// words of a document set, and the instruction classifier, which scores classes by phrases.
using System;
using System.Collections.Generic;
using System.Linq;
using System.Xml.Linq;
using Galtarix.Cascade.Project;

namespace Galtarix.Cascade.AFC
{
    public enum CscPhraseDistance { CscPhraseDistanceAny = 0, CscPhraseDistanceLine = 1, CscPhraseDistanceWord = 2 }
    public enum CscPhraseLocation { CscPhraseLocationAnywhere = 0, CscPhraseLocationTop = 1, CscPhraseLocationBottom = 2 }

    /// <summary>Features are words of a class: of a length between MinFeatureLen and MaxFeatureLen, found at least
    /// MinFreq times, and with at least MinClassEntropy of their occurrences in that class; the MaxFeatures most
    /// frequent are kept. A document word matching a feature (its beginning with WordsBegin, inside it with
    /// UseStrings) scores one for the feature's class.</summary>
    public class CscAFClassifier : CscView
    {
        public int MaxFeatures { get; set; } = 1000;
        public int MinFeatureLen { get; set; } = 3;
        public int MaxFeatureLen { get; set; } = 30;
        public int MinFreq { get; set; } = 1;
        public double MinClassEntropy { get; set; } = 0.5;
        public bool UseStrings { get; set; }
        public bool WordsBegin { get; set; }
        readonly Dictionary<string, int> m_Features = new Dictionary<string, int>(StringComparer.OrdinalIgnoreCase);

        internal override void Train(Dictionary<int, List<string>> docs)
        {
            m_Features.Clear();
            var counts = docs.SelectMany(d => d.Value.Where(w => w.Length >= MinFeatureLen && w.Length <= MaxFeatureLen).Select(w => new { Cls = d.Key, W = w.ToLowerInvariant() }))
                .GroupBy(x => x.W).Select(g => new { W = g.Key, Total = g.Count(), Best = g.GroupBy(x => x.Cls).OrderByDescending(c => c.Count()).ThenBy(c => c.Key).First() })
                .Where(x => x.Best.Key > 0 && x.Best.Count() >= MinFreq && (double)x.Best.Count() / x.Total >= MinClassEntropy)
                .OrderByDescending(x => x.Best.Count()).ThenBy(x => x.W, StringComparer.Ordinal).Take(MaxFeatures);
            foreach (var f in counts) m_Features[f.W] = f.Best.Key;
        }

        bool Matches(string word, string feature)
        {
            if (UseStrings) return word.IndexOf(feature, StringComparison.OrdinalIgnoreCase) >= 0;
            if (WordsBegin) return word.StartsWith(feature, StringComparison.OrdinalIgnoreCase);
            return string.Equals(word, feature, StringComparison.OrdinalIgnoreCase);
        }

        internal override void Score(List<string> words, Dictionary<int, double> score)
        {
            foreach (var w in words)
                foreach (var f in m_Features)
                    if (Matches(w, f.Key)) { double s; score.TryGetValue(f.Value, out s); score[f.Value] = s + 1; }
        }

        internal override void Write(XElement e)
        {
            e.Add(new XAttribute("MaxFeatures", MaxFeatures), new XAttribute("MinFeatureLen", MinFeatureLen), new XAttribute("MaxFeatureLen", MaxFeatureLen),
                new XAttribute("MinFreq", MinFreq), new XAttribute("MinClassEntropy", X.F(MinClassEntropy)), new XAttribute("UseStrings", UseStrings), new XAttribute("WordsBegin", WordsBegin),
                m_Features.Select(f => new XElement("Feature", new XAttribute("Word", f.Key), new XAttribute("Class", f.Value))));
        }
        internal override void Read(XElement e)
        {
            MaxFeatures = X.I(e, "MaxFeatures", MaxFeatures); MinFeatureLen = X.I(e, "MinFeatureLen", MinFeatureLen); MaxFeatureLen = X.I(e, "MaxFeatureLen", MaxFeatureLen);
            MinFreq = X.I(e, "MinFreq", MinFreq); MinClassEntropy = X.D(e, "MinClassEntropy", MinClassEntropy); UseStrings = X.B(e, "UseStrings"); WordsBegin = X.B(e, "WordsBegin");
            foreach (var f in e.Elements("Feature")) m_Features[X.S(f, "Word")] = X.I(f, "Class");
        }
    }

    public class CscInstructionPhrase
    {
        public string Phrase { get; set; } = "";
        public bool NotFlag { get; set; }
    }
    public class CscInstructionPhrases : CscCollection<CscInstructionPhrase>
    {
        public void Append(CscInstructionPhrase Phrase) { L.Add(Phrase); }
    }

    public class CscInstruction
    {
        public int ClassID { get; set; }
        public int Relevance { get; set; } = 100;
        public bool SearchExact { get; set; }
        public CscPhraseDistance PhraseDistance { get; set; }
        public CscPhraseLocation PhraseLocation { get; set; }
        public int PhraseLocationAttribute { get; set; }
        public CscInstructionPhrases Phrases { get; } = new CscInstructionPhrases();

        /// <summary>True when every phrase is found in the text, and no phrase marked NotFlag is.</summary>
        internal bool Holds(string text, List<string> words)
        {
            return Phrases.L.Count > 0 && Phrases.L.All(p => Found(p.Phrase, text, words) != p.NotFlag);
        }
        bool Found(string phrase, string text, List<string> words)
        {
            if (!SearchExact) return text.IndexOf(phrase, StringComparison.OrdinalIgnoreCase) >= 0;
            var p = phrase.Split(' ');
            for (int i = 0; i + p.Length <= words.Count; i++)
                if (p.Select((w, k) => words[i + k] == w).All(b => b)) return true;
            return false;
        }
    }
    public class CscInstructions : CscCollection<CscInstruction>
    {
        public void Append(CscInstruction Instruction) { L.Add(Instruction); }
    }

    /// <summary>Each instruction that holds for a document adds its Relevance (in percent) to its class.</summary>
    public class CscInstructionClassifier : CscView
    {
        public CscInstructions Instructions { get; } = new CscInstructions();

        internal override void Score(List<string> words, Dictionary<int, double> score)
        {
            var text = string.Join(" ", words);
            foreach (var i in Instructions.L.Where(i => i.Holds(text, words)))
            {
                double s; score.TryGetValue(i.ClassID, out s); score[i.ClassID] = Math.Max(0, s + i.Relevance / 100.0);
            }
        }
        internal override void Write(XElement e)
        {
            e.Add(Instructions.L.Select(i => new XElement("Instruction", new XAttribute("ClassID", i.ClassID), new XAttribute("Relevance", i.Relevance),
                new XAttribute("SearchExact", i.SearchExact), new XAttribute("Distance", (int)i.PhraseDistance), new XAttribute("Location", (int)i.PhraseLocation),
                new XAttribute("LocationAttribute", i.PhraseLocationAttribute),
                i.Phrases.L.Select(p => new XElement("Phrase", new XAttribute("Text", p.Phrase), new XAttribute("Not", p.NotFlag))))));
        }
        internal override void Read(XElement e)
        {
            foreach (var x in e.Elements("Instruction"))
            {
                var i = new CscInstruction { ClassID = X.I(x, "ClassID"), Relevance = X.I(x, "Relevance", 100), SearchExact = X.B(x, "SearchExact"),
                    PhraseDistance = (CscPhraseDistance)X.I(x, "Distance"), PhraseLocation = (CscPhraseLocation)X.I(x, "Location"), PhraseLocationAttribute = X.I(x, "LocationAttribute") };
                foreach (var p in x.Elements("Phrase")) i.Phrases.Append(new CscInstructionPhrase { Phrase = X.S(p, "Text"), NotFlag = X.B(p, "Not") });
                Instructions.Append(i);
            }
        }
    }
}
