// Part of the Visual Studio host example: Visual Studio's automation root (EnvDTE.DTE, EnvDTE80.DTE2), with what add-ins
// call: its version, commands, command bars, solution, debugger and ExecuteCommand. What it does goes to Output.
using System;
using System.Collections.Generic;
using EnvDTE;
using EnvDTE80;

namespace VsAddinHost
{
    public class HostDte
    {
        public readonly List<string> OutputLines = new List<string>();
        public event Action<string> OutputWritten;

        public HostDte(string templatesFolder)
        {
            HostCommands = new HostCommands();
            Bars = new HostCommandBars();
            OpenSolution = new HostSolution(templatesFolder);
        }

        public HostCommands HostCommands { get; private set; }
        public HostCommandBars Bars { get; private set; }
        public HostSolution OpenSolution { get; private set; }

        /// <summary>Visual Studio 2010's version, the newest that the add-in maps to its registry key.</summary>
        public string Version
        {
            get { return "10.0"; }
        }

        public Commands Commands
        {
            get { return Facade.As<Commands>(HostCommands, typeof(Commands2)); }
        }

        public object CommandBars
        {
            get { return Bars; }
        }

        public Solution Solution
        {
            get { return Facade.As<Solution>(OpenSolution, typeof(Solution2)); }
        }

        public Debugger Debugger
        {
            get { return Facade.As<Debugger>(new HostDebugger(this)); }
        }

        public void ExecuteCommand(string CommandName, string CommandArgs)
        {
            if (CommandName == "File.CloseSolution")
                OpenSolution.Close(false);
            // The example has no compiler: a rebuild is written to the output window with what it would build.
            Output(CommandName + (OpenSolution.IsOpen ? ": " + OpenSolution.FullName : string.Empty));
        }

        public void Output(string line)
        {
            OutputLines.Add(line);
            if (OutputWritten != null)
                OutputWritten(line);
        }
    }
}
