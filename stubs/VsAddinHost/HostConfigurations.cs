// Part of the Visual Studio host example: a project's configurations (EnvDTE.ConfigurationManager), Debug and Release.
using System.Collections;
using System.Linq;
using EnvDTE;

namespace VsAddinHost
{
    public class HostConfigurations
    {
        private readonly HostProject project;

        public HostConfigurations(HostProject project)
        {
            this.project = project;
        }

        public IEnumerator GetEnumerator()
        {
            return new[] { "Debug", "Release" }.Select(c => Facade.As<Configuration>(project.ConfigurationOf(c))).GetEnumerator();
        }
    }
}
