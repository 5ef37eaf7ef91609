// Stands in for TXTextControl.ViewMode (outside code that can't be had): how the text control lays out its
// document. Normal wraps the text at the control's width (a fresh control); PageView (which
// frmSocialNetworkTabs' designer sets) lays it out on the page: wrapped at the page width less its margins.
namespace TXTextControl
{
    public enum ViewMode
    {
        Normal,
        PageView
    }
}
