// Visual Studio host example for 063 Gallanex.ACT.PluginBuilder (Visual Studio itself can't be had). It gives the
// add-in the folder for new projects, connects it and shows a window with the menus the add-in added; a menu item
// runs its command (QueryStatus, then Exec). The output pane shows what the host did.
//   VsAddinHost.exe PROJECTS_FOLDER [--run COMMAND]     e.g. --run Gallanex.ACT.PluginBuilder.Connect.GallanexACTPluginMaker
using System;
using System.Drawing;
using System.Windows.Forms;
using Microsoft.VisualStudio.CommandBars;

namespace VsAddinHost
{
    internal static class Program
    {
        [STAThread]
        private static int Main(string[] args)
        {
            if (args.Length < 1)
            {
                Console.Error.WriteLine("usage: VsAddinHost.exe PROJECTS_FOLDER [--run COMMAND]");
                return 2;
            }
            var host = new Host(args[0], "Gallanex.ACT.PluginBuilder", "Gallanex.ACT.PluginBuilder.Connect");
            var window = new Form { Text = "Visual Studio (host example)", Size = new Size(800, 500) };
            var output = new TextBox { Multiline = true, ReadOnly = true, Dock = DockStyle.Fill, ScrollBars = ScrollBars.Vertical };
            host.Dte.OutputWritten += line => { output.AppendText(line + Environment.NewLine); Console.WriteLine(line); };
            window.Controls.Add(output);
            host.Connect();

            var menu = new MenuStrip();
            foreach (HostCommandBarControl popup in host.Dte.Bars.MenuBar.Items)
            {
                var item = new ToolStripMenuItem(popup.Caption) { Visible = popup.Visible };
                foreach (HostCommandBarControl button in popup.PopupBar.Items)
                {
                    string command = button.Command == null ? null : button.Command.Name;
                    item.DropDownItems.Add(button.Caption, null, (s, e) => host.Run(command));
                }
                menu.Items.Add(item);
            }
            window.Controls.Add(menu);
            window.MainMenuStrip = menu;

            int run = Array.IndexOf(args, "--run");
            if (run >= 0)
                window.Shown += (s, e) => { host.Dte.Output(args[run + 1] + " handled: " + host.Run(args[run + 1])); window.Close(); };
            Application.Run(window);
            return 0;
        }
    }
}
