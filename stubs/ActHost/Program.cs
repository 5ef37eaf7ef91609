// The start of the ACT! stand-in: loads the plug-ins in its folder, calls OnLoad with the main window,
// logs on to the sample data (raising AfterLogon) and shows the main window.
//   ActHost.exe [data file] [user]     (default: a working copy of sample.xml, user Alex Reed)
using System;
using System.IO;
using System.Windows.Forms;

namespace ActHost
{
    public static class Program
    {
        [STAThread]
        public static void Main(string[] args)
        {
            string folder = AppDomain.CurrentDomain.BaseDirectory;
            string data = args.Length > 0 ? args[0] : Path.Combine(folder, "ActData", "sample.xml");
            string user = args.Length > 1 ? args[1] : "Alex Reed";
            if (args.Length == 0 && !File.Exists(data))
            {
                Directory.CreateDirectory(Path.GetDirectoryName(data));
                File.Copy(Path.Combine(folder, "sample.xml"), data);
            }
            Application.EnableVisualStyles();
            Act.UI.ActApplication app = new Act.UI.ActApplication();
            foreach (Act.UI.IPlugin plugin in PluginLoader.LoadFolder(folder, Console.Out))
            {
                try { plugin.OnLoad(app); }
                catch (Exception ex) { Console.WriteLine(plugin.GetType().FullName + ".OnLoad: " + ex.Message); }
            }
            app.Shown += delegate { app.Logon(data, user, ""); };
            Application.Run(app);
        }
    }
}
