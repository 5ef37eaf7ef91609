// Stands in for Janus.Windows.Common.Layouts.JanusLayoutReference (outside code that can't be had): an object a
// saved layout refers to by its path in the layout (an image of a value list item ...), kept as set.
namespace Janus.Windows.Common.Layouts
{
    public class JanusLayoutReference
    {
        public JanusLayoutReference(string path) { Path = path; }

        /// <summary>Where in the layout the object sits, e.g. "GridEXLayoutData.RootTable.Columns.Column6.ValueList.Item1.Image".</summary>
        public string Path { get; private set; }

        /// <summary>The object referred to.</summary>
        public object Instance { get; set; }
    }
}
