// Stand-in for Act.UI.PluginManager (outside code that can't be had): the host's plug-in setup. A DLL added to
// the dependent DLLs (not to be loaded) is listed in DependentDlls.txt of its folder, one file name a line; the
// host skips listed files from its next start.
using System;
using System.IO;

namespace Act.UI
{
    public class PluginManager
    {
        internal PluginManager() { }

        /// <summary>The setup file of a plug-in folder.</summary>
        public static string SetupFile(string folder) { return Path.Combine(folder, "DependentDlls.txt"); }

        /// <summary>True when the setup file of the DLL's folder lists it as a dependent DLL not to be loaded.</summary>
        public static bool IsDependentDll(string dllPath)
        {
            string file = SetupFile(Path.GetDirectoryName(dllPath));
            if (!File.Exists(file)) return false;
            foreach (string line in File.ReadAllLines(file))
                if (string.Equals(line.Trim(), Path.GetFileName(dllPath), StringComparison.OrdinalIgnoreCase)) return true;
            return false;
        }

        /// <summary>Lists the DLL as a dependent DLL of its folder; load False: the host no longer loads it as a
        /// plug-in (from its next start); True takes it off the list.</summary>
        public void AddToDependentDlls(string dllPath, bool load)
        {
            dllPath = dllPath.Replace('\\', Path.DirectorySeparatorChar);
            string file = SetupFile(Path.GetDirectoryName(dllPath));
            string name = Path.GetFileName(dllPath);
            var names = new System.Collections.Generic.List<string>(File.Exists(file) ? File.ReadAllLines(file) : new string[0]);
            names.RemoveAll(n => string.Equals(n.Trim(), name, StringComparison.OrdinalIgnoreCase));
            if (!load) names.Add(name);
            File.WriteAllLines(file, names.ToArray());
        }
    }
}
