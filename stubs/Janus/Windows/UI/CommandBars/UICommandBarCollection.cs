// Stands in for Janus.Windows.UI.CommandBars.UICommandBarCollection: the command bars of a manager or rebar, found by index or Key.
using System.Collections.Generic;

namespace Janus.Windows.UI.CommandBars
{
    public class UICommandBarCollection : List<UICommandBar>
    {
        /// <summary>The bar with the key, or null.</summary>
        public UICommandBar this[string key]
        {
            get { return Find(bar => bar.Key == key); }
        }
    }
}
