// Stands in for DevExpress.XtraSpellChecker.SpellCheckerOpenOfficeDictionary: an OpenOffice (Hunspell) dictionary
// (.dic word file, .aff affix file).
namespace DevExpress.XtraSpellChecker
{
    public class SpellCheckerOpenOfficeDictionary : SpellCheckerISpellDictionary
    {
    }
}
