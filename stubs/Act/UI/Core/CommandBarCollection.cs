// Stand-in for Act.UI.Core.CommandBarCollection: the menu and command bars of the main window, by name.
using System.Collections;
using System.Collections.Generic;

namespace Act.UI.Core
{
    public class CommandBarCollection : IEnumerable
    {
        internal readonly List<CommandBar> Bars = new List<CommandBar>();

        internal CommandBarCollection() { }

        /// <summary>The bar of this name, or null.</summary>
        public CommandBar this[string name]
        {
            get
            {
                foreach (CommandBar b in Bars) if (b.Name == name) return b;
                return null;
            }
        }

        public IEnumerator GetEnumerator() { return Bars.GetEnumerator(); }
    }
}
