// Stands in for TXTextControl.LoadSettings (outside code that can't be had): options of loading a document.
namespace TXTextControl
{
    public class LoadSettings
    {
    }
}
