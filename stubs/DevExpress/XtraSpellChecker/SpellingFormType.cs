// Stands in for DevExpress.XtraSpellChecker.SpellingFormType: the look of the spelling dialog.
namespace DevExpress.XtraSpellChecker
{
    public enum SpellingFormType
    {
        Outlook,
        Word
    }
}
