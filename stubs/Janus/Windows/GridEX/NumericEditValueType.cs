// Stands in for Janus.Windows.GridEX.NumericEditValueType (outside code that can't be had): the .NET type a numeric
// edit box hands its value out as.
namespace Janus.Windows.GridEX
{
    public enum NumericEditValueType { Decimal, Double, Single, Int16, Int32, Int64, Currency }
}
