// Stands in for Janus.Windows.GridEX.RowFindType: which rows GridEX.Find searches.
namespace Janus.Windows.GridEX
{
    public enum RowFindType
    {
        AnyCell,
        CurrentColumn
    }
}
