// Stands in for DevExpress.XtraSpellChecker.SpellCheckerISpellDictionary: a dictionary in the ISpell format
// (its word file and its affix file).
namespace DevExpress.XtraSpellChecker
{
    public class SpellCheckerISpellDictionary : SpellCheckerDictionaryBase
    {
        /// <summary>The affix (grammar) file; the stand-in reads the words only.</summary>
        public string GrammarPath { get; set; }
    }
}
