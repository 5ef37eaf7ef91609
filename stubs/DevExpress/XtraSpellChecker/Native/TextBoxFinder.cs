// Stands in for DevExpress.XtraSpellChecker.Native.TextBoxFinder: finds the text box of a plain text box control
// (named when the program registers its own text boxes).
namespace DevExpress.XtraSpellChecker.Native
{
    public class TextBoxFinder
    {
    }
}
