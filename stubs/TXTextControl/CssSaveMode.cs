// Stands in for TXTextControl.CssSaveMode (outside code that can't be had): how styles are written with HTML.
namespace TXTextControl
{
    public enum CssSaveMode
    {
        None,
        Inline,
        CreateFile,
        OverwriteFile
    }
}
