// Stands in for Janus.Windows.GridEX.GridEXDropDown: a grid shown as the drop-down of a column, named by its Key.

namespace Janus.Windows.GridEX
{
    public class GridEXDropDown : GridEX
    {
        private string key = "";

        public string Key
        {
            get { return key; }
            set { key = value ?? ""; }
        }
    }
}
