// Stands in for Janus.Windows.UI.BorderStyle (outside code that can't be had): the border the UI controls draw.
namespace Janus.Windows.UI
{
    public enum BorderStyle
    {
        Default,
        None,
        Flat,
        Sunken,
        Raised,
        RaisedLight3D,
        SunkenLight3D,
        Solid,
        FixedSingle
    }
}
