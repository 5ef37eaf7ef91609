// Stands in for DevExpress.XtraSpellChecker.ISpellCheckerDictionary: a word list of one culture.
namespace DevExpress.XtraSpellChecker
{
    public interface ISpellCheckerDictionary
    {
        System.Globalization.CultureInfo Culture { get; set; }
        bool Contains(string word);
    }
}
