// Stands in for DevExpress.XtraSpellChecker.ISpellChecker: the spell checker's interface; a control on the
// ignore list is skipped.
namespace DevExpress.XtraSpellChecker
{
    public interface ISpellChecker
    {
        void RegisterIgnoreList(System.Windows.Forms.Control control);
        void UnregisterIgnoreList(System.Windows.Forms.Control control);
    }
}
