// Part of the Visual Studio host example: a project of the open solution (EnvDTE.Project). Its assembly properties
// are MSBuild properties of its project file; each configuration's debug start (StartAction, StartProgram) goes to
// the project's .user file, as Visual Studio keeps them.
using System.Collections;
using System.IO;
using System.Linq;
using System.Xml.Linq;
using EnvDTE;

namespace VsAddinHost
{
    public class HostProject
    {
        private static readonly string[] AssemblyProperties = { "Title", "Description", "Company", "Product", "Copyright", "Trademark", "RootNamespace", "AssemblyName" };
        private static readonly string[] StartActions = { "Project", "Program", "URL" };

        public HostProject(string fullName)
        {
            FullName = fullName;
        }

        public string FullName { get; private set; }

        public string Name
        {
            get { return Path.GetFileNameWithoutExtension(FullName); }
        }

        public Properties Properties
        {
            get { return Facade.As<Properties>(new HostProperties(AssemblyProperties.Select(n => new HostProperty(n, () => Read(FullName, null, Element(n)), v => Write(FullName, null, Element(n), v))))); }
        }

        // The Title property is the assembly's title, AssemblyTitle in the project file.
        private static string Element(string property)
        {
            return property == "Title" ? "AssemblyTitle" : property;
        }

        public ConfigurationManager ConfigurationManager
        {
            get { return Facade.As<ConfigurationManager>(new HostConfigurations(this)); }
        }

        internal HostConfiguration ConfigurationOf(string configuration)
        {
            string user = FullName + ".user";
            var start = new HostProperty("StartAction", () => Read(user, configuration, "StartAction"), v => Write(user, configuration, "StartAction", StartActions[int.Parse(v)]));
            var program = new HostProperty("StartProgram", () => Read(user, configuration, "StartProgram"), v => Write(user, configuration, "StartProgram", v));
            return new HostConfiguration(configuration, Facade.As<Properties>(new HostProperties(new[] { start, program })));
        }

        private static string Read(string file, string configuration, string name)
        {
            if (!File.Exists(file))
                return string.Empty;
            XElement e = Group(XDocument.Load(file), configuration).Element(name);
            return e == null ? string.Empty : e.Value;
        }

        private static void Write(string file, string configuration, string name, string value)
        {
            XDocument doc = File.Exists(file) ? XDocument.Load(file) : new XDocument(new XElement("Project"));
            Group(doc, configuration).SetElementValue(name, value);
            doc.Save(file);
        }

        private static XElement Group(XDocument doc, string configuration)
        {
            string condition = configuration == null ? null : "'$(Configuration)' == '" + configuration + "'";
            XElement group = doc.Root.Elements("PropertyGroup").FirstOrDefault(g => (string)g.Attribute("Condition") == condition);
            if (group == null)
            {
                group = new XElement("PropertyGroup");
                if (condition != null)
                    group.SetAttributeValue("Condition", condition);
                doc.Root.Add(group);
            }
            return group;
        }
    }
}
