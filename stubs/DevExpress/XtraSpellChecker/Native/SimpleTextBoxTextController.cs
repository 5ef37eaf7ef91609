// Stands in for DevExpress.XtraSpellChecker.Native.SimpleTextBoxTextController: the text controller of a plain
// text box (named when the program registers its own text boxes).
namespace DevExpress.XtraSpellChecker.Native
{
    public class SimpleTextBoxTextController
    {
    }
}
