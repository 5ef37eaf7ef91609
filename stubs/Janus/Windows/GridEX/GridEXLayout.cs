// Stands in for Janus.Windows.GridEX.GridEXLayout: a saved grid layout.

namespace Janus.Windows.GridEX
{
    public class GridEXLayout
    {
        public GridEXLayout()
        {
        }
    }
}
