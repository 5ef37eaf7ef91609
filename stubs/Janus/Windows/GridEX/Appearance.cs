// Stands in for Janus.Windows.GridEX.Appearance: the look of a grid area's format style.
namespace Janus.Windows.GridEX
{
    public enum Appearance
    {
        Default,
        Flat,
        Custom,
        Empty,
        Raised,
        RaisedLight,
        Sunken,
        SunkenLight
    }
}
