// Stands in for Janus.Data.ColumnCollection (outside code that can't be had): the columns, in order.
namespace Janus.Data
{
    public class ColumnCollection : System.Collections.Generic.List<Column>
    {
    }
}
