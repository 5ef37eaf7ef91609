// Stand-in for the DYMO SDK's printer: an installed printer of the system.
using DymoSDK.Interfaces;

namespace DymoSDK.Implementations
{
    public class Printer : IPrinter
    {
        internal Printer(string name) { Name = name; }

        public string Name { get; private set; }

        public bool IsTwinTurbo { get { return Name.IndexOf("Twin Turbo", System.StringComparison.OrdinalIgnoreCase) >= 0; } }
    }
}
