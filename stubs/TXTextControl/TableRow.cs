// Stands in for TXTextControl.TableRow (outside code that can't be had): a row of a table.
namespace TXTextControl
{
    public class TableRow
    {
    }
}
