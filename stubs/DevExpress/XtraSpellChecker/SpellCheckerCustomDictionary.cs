// Stands in for DevExpress.XtraSpellChecker.SpellCheckerCustomDictionary: the user's own words, written back
// to its file by Save.
namespace DevExpress.XtraSpellChecker
{
    public class SpellCheckerCustomDictionary : SpellCheckerDictionaryBase
    {
        public SpellCheckerCustomDictionary() { }

        public SpellCheckerCustomDictionary(string dictionaryPath, System.Globalization.CultureInfo culture)
        {
            DictionaryPath = dictionaryPath;
            Culture = culture;
        }

        /// <summary>The file of the letters words are made of.</summary>
        public string AlphabetPath { get; set; }

        /// <summary>Writes the words to the dictionary file, one a line.</summary>
        public void Save()
        {
            var sorted = new System.Collections.Generic.List<string>(Words);
            sorted.Sort(System.StringComparer.OrdinalIgnoreCase);
            System.IO.File.WriteAllLines(DictionaryPath, sorted.ToArray());
        }
    }
}
