// Stands in for Janus.Windows.GridEX.GridEXLayout: a saved grid layout.

namespace Janus.Windows.GridEX
{
    public class GridEXLayout
    {
        public GridEXLayout()
        {
        }

        /// <summary>The layout as the designer saved it, kept as set.</summary>
        public string LayoutString { get; set; }
    }
}
