// Part of the Visual Studio host example: the open solution (EnvDTE.Solution, Solution2). AddFromTemplate unpacks a
// project template (a zip) into the destination folder, names the project after ProjectName, writes the .sln there
// and opens it.
using System.Collections;
using System.Collections.Generic;
using System.IO;
using System.IO.Compression;
using System.Linq;
using EnvDTE;

namespace VsAddinHost
{
    public class HostSolution
    {
        private readonly List<HostProject> projects = new List<HostProject>();
        private readonly string templatesFolder;

        public HostSolution(string templatesFolder)
        {
            this.templatesFolder = templatesFolder;
        }

        public string FullName { get; private set; }

        public bool IsOpen
        {
            get { return FullName != null; }
        }

        public int Count
        {
            get { return projects.Count; }
        }

        public IReadOnlyList<HostProject> ProjectList
        {
            get { return projects; }
        }

        public Projects Projects
        {
            get { return Facade.As<Projects>(new HostProjects(projects)); }
        }

        public string GetProjectTemplate(string TemplateName, string Language)
        {
            return Path.Combine(templatesFolder, Language, TemplateName);
        }

        public Project AddFromTemplate(string FileName, string Destination, string ProjectName, bool Exclusive)
        {
            string name = Path.GetFileNameWithoutExtension(ProjectName);
            Destination = Destination.Replace('\\', Path.DirectorySeparatorChar);
            Directory.CreateDirectory(Destination);
            ZipFile.ExtractToDirectory(FileName, Destination);
            string template = Directory.GetFiles(Destination, "*.??proj").First();
            string project = Path.Combine(Destination, name + Path.GetExtension(template));
            File.Move(template, project);
            projects.Add(new HostProject(project));
            FullName = Path.Combine(Destination, name + ".sln");
            File.WriteAllText(FullName,
                "Microsoft Visual Studio Solution File, Format Version 11.00\r\n" +
                "Project(\"{F184B08F-C81C-45F6-A57F-5ABD9991F28F}\") = \"" + name + "\", \"" + Path.GetFileName(project) + "\", \"{" + System.Guid.NewGuid().ToString().ToUpper() + "}\"\r\n" +
                "EndProject\r\n");
            return Facade.As<Project>(projects.Last());
        }

        public void Close(bool SaveFirst)
        {
            projects.Clear();
            FullName = null;
        }
    }
}
