// Namespaces that DesignerShell's and QuickProperties' using directives name but that no folder
// holds types for (the toolkit's Prompt/Controls/Data/Util, the scheduling tutorial, ACT!'s Security,
// the designer sample's global Host). Declared here so the directives resolve; no types.
namespace Gallanex.Common.Toolkit.Prompt { }
namespace Gallanex.Common.Toolkit.Controls { }
namespace Gallanex.Common.Toolkit.Data { }
namespace Gallanex.Common.Toolkit.Util { }
namespace DevExpress.Tutorials.Scheduling { }
namespace Act.Framework.Security { }
namespace Host { }
// The same for 033's CustomPropertyManager and MyTopLevelComponent (built here).
namespace Gallanex.Common.Classes.Enumerations { }
namespace Host.Services { }
namespace Gallanex.UI.Designer.Compiler { }
