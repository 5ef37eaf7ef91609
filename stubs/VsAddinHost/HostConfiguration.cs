// Part of the Visual Studio host example: one configuration of a project (EnvDTE.Configuration) and its properties.
using EnvDTE;

namespace VsAddinHost
{
    public class HostConfiguration
    {
        public HostConfiguration(string name, Properties properties)
        {
            ConfigurationName = name;
            Properties = properties;
        }

        public string ConfigurationName { get; private set; }
        public Properties Properties { get; private set; }
    }
}
