using System.Reflection;

// The designer's company and description: AssemblyInfo (033) reads them to find the designer's
// preferences folder, My Documents\Gallanex Impact V5\Gallanex.UI.Designer\, the folder DesignerShell
// writes its preferences to.
[assembly: AssemblyCompany("Gallanex Impact V5")]
[assembly: AssemblyDescription("Gallanex.UI.Designer")]
