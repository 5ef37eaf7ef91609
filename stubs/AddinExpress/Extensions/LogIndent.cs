// Stands in for Add-in Express's LogIndent (outside code that can't be had): a log scope that writes its name on entry and exit, indented by depth.
using System;
using System.Diagnostics;

namespace AddinExpress.Extensions
{
    public sealed class LogIndent : IDisposable
    {
        [ThreadStatic] private static int depth;
        private readonly string name;

        public LogIndent(string name)
        {
            this.name = name;
            Trace.WriteLine(new string(' ', depth * 2) + "> " + name);
            depth++;
        }

        public void Dispose()
        {
            depth--;
            Trace.WriteLine(new string(' ', depth * 2) + "< " + name);
        }
    }
}
