// Stands in for DevExpress.XtraSpellChecker.SpellCheckerDictionaryBase: a word list read from its dictionary
// file (one word a line, on first use).
using System.Collections.Generic;

namespace DevExpress.XtraSpellChecker
{
    public class SpellCheckerDictionaryBase : ISpellCheckerDictionary
    {
        private HashSet<string> words;

        public System.Globalization.CultureInfo Culture { get; set; }

        /// <summary>The dictionary's word file.</summary>
        public string DictionaryPath { get; set; }

        protected HashSet<string> Words
        {
            get
            {
                if (words != null) return words;
                words = new HashSet<string>(System.StringComparer.OrdinalIgnoreCase);
                if (!string.IsNullOrEmpty(DictionaryPath) && System.IO.File.Exists(DictionaryPath))
                    foreach (string line in System.IO.File.ReadAllLines(DictionaryPath))
                    {
                        string word = line.Split('/')[0].Trim();
                        if (word.Length > 0) words.Add(word);
                    }
                return words;
            }
        }

        public int WordCount { get { return Words.Count; } }

        public bool Contains(string word) { return Words.Contains(word); }
    }
}
