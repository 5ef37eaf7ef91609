// Part of the Visual Studio host example: Visual Studio's command bars (DTE.CommandBars): the menu bar with its Tools
// menu, and the Standard, Tools and Code Window bars. Add-ins reach it late-bound, as Item("name").
using System;
using System.Collections.Generic;
using Microsoft.VisualStudio.CommandBars;

namespace VsAddinHost
{
    public class HostCommandBars
    {
        private readonly Dictionary<string, HostCommandBar> bars = new Dictionary<string, HostCommandBar>(StringComparer.OrdinalIgnoreCase);

        public HostCommandBars()
        {
            var menuBar = Add("MenuBar");
            foreach (string menu in new[] { "File", "Edit", "View", "Build", "Debug", "Tools", "Help" })
            {
                var popup = new HostCommandBarControl(MsoControlType.msoControlPopup, menuBar) { Caption = menu };
                popup.PopupBar.Name = menu;
                menuBar.Items.Add(popup);
            }
            Add("Standard");
            Add("Code Window");
            var tools = menuBar.Items.Find(c => c.Caption == "Tools");
            bars.Add("Tools", tools.PopupBar);
            tools.PopupBar.Parent = Facade.As<CommandBarControl>(tools, typeof(CommandBarPopup));
        }

        public HostCommandBar MenuBar
        {
            get { return bars["MenuBar"]; }
        }

        public CommandBar Item(object Index)
        {
            return Facade.As<CommandBar>(bars[Index.ToString()]);
        }

        private HostCommandBar Add(string name)
        {
            var bar = new HostCommandBar(name);
            bars.Add(name, bar);
            return bar;
        }
    }
}
