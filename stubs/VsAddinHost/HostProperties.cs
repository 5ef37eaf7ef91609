// Part of the Visual Studio host example: the properties of a project or a configuration (EnvDTE.Properties), by name or in order.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Linq;
using EnvDTE;

namespace VsAddinHost
{
    public class HostProperties
    {
        private readonly List<HostProperty> properties;

        public HostProperties(IEnumerable<HostProperty> properties)
        {
            this.properties = properties.ToList();
        }

        public int Count
        {
            get { return properties.Count; }
        }

        public Property Item(object index)
        {
            HostProperty p = properties.FirstOrDefault(x => string.Equals(x.Name, index.ToString(), StringComparison.OrdinalIgnoreCase));
            if (p == null)
                throw new ArgumentException("No property named " + index);
            return Facade.As<Property>(p);
        }

        public IEnumerator GetEnumerator()
        {
            return properties.Select(p => Facade.As<Property>(p)).GetEnumerator();
        }
    }
}
