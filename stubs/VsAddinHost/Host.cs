// Part of the Visual Studio host example: what Visual Studio does with an add-in. It sets the default projects folder
// in the registry (where Visual Studio 2010 keeps it), creates the add-in's Connect class from its assembly, connects
// it (UI setup, then startup) and runs a command as a menu click does: QueryStatus, then Exec when enabled.
using System;
using System.IO;
using System.Reflection;
using EnvDTE;
using EnvDTE80;
using Extensibility;
using Microsoft.Win32;

namespace VsAddinHost
{
    public class Host
    {
        public Host(string projectsFolder, string addInAssembly, string addInClass)
        {
            using (RegistryKey key = Registry.CurrentUser.CreateSubKey(@"Software\Microsoft\VisualStudio\10.0"))
                key.SetValue("VisualStudioProjectsLocation", projectsFolder);
            string here = Path.GetDirectoryName(new Uri(typeof(Host).Assembly.CodeBase).LocalPath);
            Dte = new HostDte(Path.Combine(here, "ProjectTemplates"));
            AddIn = new HostAddIn(addInClass);
            AddInObject = Assembly.LoadFrom(Path.Combine(here, addInAssembly + ".dll")).CreateInstance(addInClass);
        }

        public HostDte Dte { get; private set; }
        public HostAddIn AddIn { get; private set; }
        public object AddInObject { get; private set; }

        public void Connect()
        {
            var addIn = (IDTExtensibility2)AddInObject;
            Array custom = new object[0];
            object dte = Facade.As<DTE2>(Dte, typeof(DTE));
            object addInEntry = Facade.As<AddIn>(AddIn);
            addIn.OnConnection(dte, ext_ConnectMode.ext_cm_UISetup, addInEntry, ref custom);
            addIn.OnConnection(dte, ext_ConnectMode.ext_cm_Startup, addInEntry, ref custom);
            addIn.OnStartupComplete(ref custom);
        }

        /// <summary>Runs a command as its menu item does; False when the add-in does not enable it or does not handle it.</summary>
        public bool Run(string commandName)
        {
            var target = (IDTCommandTarget)AddInObject;
            vsCommandStatus status = vsCommandStatus.vsCommandStatusUnsupported;
            object text = null;
            target.QueryStatus(commandName, vsCommandStatusTextWanted.vsCommandStatusTextWantedNone, ref status, ref text);
            if ((status & vsCommandStatus.vsCommandStatusEnabled) == 0)
                return false;
            object input = null, output = null;
            bool handled = false;
            target.Exec(commandName, vsCommandExecOption.vsCommandExecOptionDoDefault, ref input, ref output, ref handled);
            return handled;
        }
    }
}
