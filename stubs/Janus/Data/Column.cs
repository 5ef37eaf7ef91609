// Stands in for Janus.Data.Column (outside code that can't be had): a named column.
namespace Janus.Data
{
    public class Column
    {
        public string Name { get; set; }
    }
}
