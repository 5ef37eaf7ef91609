// Stands in for DevExpress.XtraSpellChecker.DictionaryCollection: the dictionaries a spell checker uses.
namespace DevExpress.XtraSpellChecker
{
    public class DictionaryCollection : System.Collections.ObjectModel.Collection<ISpellCheckerDictionary>
    {
    }
}
