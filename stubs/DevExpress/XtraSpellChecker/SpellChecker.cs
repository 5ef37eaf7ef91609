// Stands in for DevExpress.XtraSpellChecker.SpellChecker: checks the words of a control's text against the
// shared dictionaries. The stand-in has no spelling dialog: Check lists the unknown words of the text
// and leaves the text as it is.
using System.Collections.Generic;
using System.Windows.Forms;

namespace DevExpress.XtraSpellChecker
{
    public class SpellChecker : System.ComponentModel.Component, ISpellChecker
    {
        private readonly HashSet<Control> ignored = new HashSet<Control>();
        private readonly List<string> misspelled = new List<string>();

        public System.Globalization.CultureInfo Culture { get; set; }
        public SpellingFormType SpellingFormType { get; set; }
        public SpellCheckMode SpellCheckMode { get; set; }

        /// <summary>The words the last Check found in no dictionary.</summary>
        internal string[] MisspelledWords { get { return misspelled.ToArray(); } }

        public void RegisterIgnoreList(Control control) { if (control != null) ignored.Add(control); }
        public void UnregisterIgnoreList(Control control) { if (control != null) ignored.Remove(control); }

        public void Check(Control control)
        {
            misspelled.Clear();
            if (control == null || ignored.Contains(control)) return;
            DictionaryCollection dictionaries = new SharedDictionaryStorage().Dictionaries;
            if (dictionaries.Count == 0) return;
            foreach (string word in System.Text.RegularExpressions.Regex.Split(control.Text ?? "", @"[^\p{L}']+"))
            {
                if (word.Length == 0) continue;
                bool known = false;
                foreach (ISpellCheckerDictionary d in dictionaries)
                    if (d.Contains(word)) { known = true; break; }
                if (!known) misspelled.Add(word);
            }
        }
    }
}
