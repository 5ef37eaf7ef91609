// Stands in for the Janus GridEX composite-columns chooser: names a column as the lists show it.
namespace Janus.Windows.GridEX.Design
{
    public static class CompositeColumnsChooser
    {
        public static string GetName(int index, GridEXColumn column)
        {
            return "[" + index + "] - '" + column.Key + "'";
        }
    }
}
