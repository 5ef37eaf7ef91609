// Stands in for Janus.Web.GridEX.NumericEditValueType: the kind of number a web numeric edit box holds.
namespace Janus.Web.GridEX
{
    public enum NumericEditValueType { Decimal, Double, Single, Int16, Int32, Int64, Currency }
}
