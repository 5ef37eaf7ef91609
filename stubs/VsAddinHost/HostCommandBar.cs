// Part of the Visual Studio host example: a command bar (menu bar, toolbar or a popup's list) with its controls in order.
using System.Collections.Generic;
using Microsoft.VisualStudio.CommandBars;

namespace VsAddinHost
{
    public class HostCommandBar
    {
        public readonly List<HostCommandBarControl> Items = new List<HostCommandBarControl>();

        public HostCommandBar(string name)
        {
            Name = name;
        }

        public string Name { get; set; }

        /// <summary>The menu control that opens this bar (a CommandBarControl), if any.</summary>
        public object Parent { get; set; }

        public CommandBarControls Controls
        {
            get { return Facade.As<CommandBarControls>(new HostCommandBarControls(this)); }
        }

        /// <summary>Inserts at a 1-based position, as command bars count; past the end it appends.</summary>
        public void Insert(HostCommandBarControl control, int position)
        {
            Items.Insert(position < 1 || position > Items.Count ? Items.Count : position - 1, control);
        }
    }
}
