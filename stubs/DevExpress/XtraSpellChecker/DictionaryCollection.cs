// Stands in for DevExpress.XtraSpellChecker.DictionaryCollection (outside code that can't be had): the type that the project's declarations name.
namespace DevExpress.XtraSpellChecker
{
    public class DictionaryCollection
    {
    }
}
