// Stands in for Microsoft.Office.Interop.Word.ApplicationClass: Word's application object as code creates it
// with New (the class behind Application).
namespace Microsoft.Office.Interop.Word
{
    public class ApplicationClass : Application
    {
    }
}
