// The host's plug-in loader (ACT!'s part, stand-in): finds the classes that implement Act.UI.IPlugin.
using System;
using System.Collections.Generic;
using System.IO;
using System.Reflection;

namespace ActHost
{
    public static class PluginLoader
    {
        /// <summary>A new instance of every public or internal non-abstract class of the assembly that implements IPlugin.</summary>
        public static List<Act.UI.IPlugin> CreatePlugins(Assembly assembly)
        {
            List<Act.UI.IPlugin> plugins = new List<Act.UI.IPlugin>();
            Type[] types;
            try { types = assembly.GetTypes(); }
            catch (ReflectionTypeLoadException ex) { types = ex.Types; }
            foreach (Type t in types)
                if (t != null && t.IsClass && !t.IsAbstract && typeof(Act.UI.IPlugin).IsAssignableFrom(t) && t.GetConstructor(Type.EmptyTypes) != null)
                    plugins.Add((Act.UI.IPlugin)Activator.CreateInstance(t));
            return plugins;
        }

        /// <summary>The plug-ins of every assembly (.dll) in a folder but the dependent DLLs its setup file lists; an assembly that fails to load is reported and skipped.</summary>
        public static List<Act.UI.IPlugin> LoadFolder(string folder, TextWriter log)
        {
            List<Act.UI.IPlugin> plugins = new List<Act.UI.IPlugin>();
            foreach (string file in Directory.GetFiles(folder, "*.dll"))
            {
                if (Act.UI.PluginManager.IsDependentDll(file)) { log.WriteLine("dependent DLL, not loaded: " + Path.GetFileName(file)); continue; }
                try
                {
                    List<Act.UI.IPlugin> found = CreatePlugins(Assembly.LoadFrom(file));
                    foreach (Act.UI.IPlugin p in found) log.WriteLine("plug-in: " + p.GetType().FullName);
                    plugins.AddRange(found);
                }
                catch (Exception ex) { log.WriteLine("skipped " + Path.GetFileName(file) + ": " + ex.Message); }
            }
            return plugins;
        }
    }
}
