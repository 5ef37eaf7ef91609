// Part of the Visual Studio host example: the debugger (EnvDTE.Debugger). Go would start the startup project's
// StartProgram (ACT!, which is not here); the example writes what it would start to the output window.
using System.Linq;

namespace VsAddinHost
{
    public class HostDebugger
    {
        private readonly HostDte dte;

        public HostDebugger(HostDte dte)
        {
            this.dte = dte;
        }

        public void Go(bool WaitForBreakOrEnd)
        {
            HostProject project = dte.OpenSolution.ProjectList.FirstOrDefault();
            string program = project == null ? "(no project)" : (string)project.ConfigurationOf("Debug").Properties.Item("StartProgram").Value;
            dte.Output("Debugger.Go: would start " + program);
        }
    }
}
