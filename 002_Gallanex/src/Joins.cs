// Names the Gallanex AI files use unqualified, joined to the types and namespaces they mean.
// frmAbout's diagnostics button opens the diagnostics-level window of Gallanex.Common.Views.
global using frmDiagLevel = Gallanex.Common.Views.frmDiagLevel;
// frmAbout.Scripts names the layout kinds as LayoutDesigner.LayoutType (ACT!'s Act.UI.LayoutDesigner namespace).
global using LayoutDesigner = Act.UI.LayoutDesigner;
// frmScriptEdit's field lists hold Gallanex.Common.Classes' name-and-value pairs (Objects.ObjectNamed).
global using Objects = Gallanex.Common.Classes.Objects;
// 003's AssemblyInfo (global namespace) names the plug-in class unqualified.
global using AIAU = Gallanex.AI.UI.AIAU;
// 003's ImpactDesigner (global namespace) names the designer's toolbar window unqualified.
global using DesignerToolbarForm = Gallanex.AI.UI.DesignerToolbarForm;
