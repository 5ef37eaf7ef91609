// Part of the Visual Studio host example: one property of a project or a configuration (EnvDTE.Property); setting it writes the project's file.
using System;

namespace VsAddinHost
{
    public class HostProperty
    {
        private readonly Func<string> read;
        private readonly Action<string> write;

        public HostProperty(string name, Func<string> read, Action<string> write)
        {
            Name = name;
            this.read = read;
            this.write = write;
        }

        public string Name { get; private set; }

        public object Value
        {
            get { return read(); }
            set { write(Convert.ToString(value)); }
        }
    }
}
