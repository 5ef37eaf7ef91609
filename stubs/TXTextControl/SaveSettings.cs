// Stands in for TXTextControl.SaveSettings (outside code that can't be had): options of saving a document.
namespace TXTextControl
{
    public class SaveSettings
    {
        public CssSaveMode CssSaveMode { get; set; }
    }
}
