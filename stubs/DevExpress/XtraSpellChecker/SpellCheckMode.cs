// Stands in for DevExpress.XtraSpellChecker.SpellCheckMode (outside code that can't be had): when a spell checker checks a control's text.
namespace DevExpress.XtraSpellChecker
{
    public enum SpellCheckMode
    {
        AsYouType,
        OnDemand
    }
}
