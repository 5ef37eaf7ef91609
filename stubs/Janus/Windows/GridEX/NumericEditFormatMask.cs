// Stands in for Janus.Windows.GridEX.NumericEditFormatMask (outside code that can't be had): how a
// numeric edit box formats its value.
namespace Janus.Windows.GridEX
{
    public enum NumericEditFormatMask
    {
        General,
        Numeric,
        Currency,
        Percent
    }
}
