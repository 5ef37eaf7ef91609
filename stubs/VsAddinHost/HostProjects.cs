// Part of the Visual Studio host example: the projects of the open solution (EnvDTE.Projects).
using System.Collections;
using System.Collections.Generic;
using System.Linq;
using EnvDTE;

namespace VsAddinHost
{
    public class HostProjects
    {
        private readonly List<HostProject> projects;

        public HostProjects(List<HostProject> projects)
        {
            this.projects = projects;
        }

        public int Count
        {
            get { return projects.Count; }
        }

        public IEnumerator GetEnumerator()
        {
            return projects.Select(p => Facade.As<Project>(p)).ToList().GetEnumerator();
        }
    }
}
