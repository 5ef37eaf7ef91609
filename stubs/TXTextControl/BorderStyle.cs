// Stands in for TXTextControl.BorderStyle (outside code that can't be had): the border drawn around the
// text control (frmSocialNetworkTabs' designer sets FixedSingle; None is a fresh control's border).
namespace TXTextControl
{
    public enum BorderStyle
    {
        None,
        FixedSingle
    }
}
