// Namespaces that using directives of 002/003 files name but that no folder holds types for.
// Declared here so the directives resolve; no types.
namespace Gallanex.AI.Configuration { }
namespace Gallanex.AI.Core.Providers.Implementation { }
namespace Gallanex.AI.Entity.OpenClaw { }
namespace Gallanex.AI.Helpers { }
namespace Gallanex.AI.Listeners { }
namespace Gallanex.AI.Messages { }
namespace Gallanex.AI.Services.Repx { }
namespace Gallanex.AI.UI.Contracts { }
namespace Gallanex.AI.UI.Services { }
namespace Gallanex.AI.UI.core { }
namespace Gallanex.AI.managers { }
namespace Gallanex.AI.services.ai { }
namespace Gallanex.Compiler { }
namespace Gallanex.Config { }
namespace Gallanex.Core.Orchestration { }
namespace Gallanex.CustomReport.AIReport { }
namespace Gallanex.Security { }
namespace Gallanex.Services.Prompt { }
namespace Gallanex.Shared.SearchResultsEx { }
namespace Gallanex.Styling { }
namespace Gallanex.UI.Common.forms { }
namespace Gallanex.UI.Common.ControlsFact.FormWait { }
namespace Gallanex.UI.Core.SQLDebugger { }
namespace Gallanex.mail { }
namespace CustomAIControls.APP.MVVM.Markdown { }
namespace CustomAIControls.Tabs.Implementation.Workspace { }
// ACT! namespaces that using lines name, whose types the files don't use.
namespace Act.Framework.Entities { }
namespace Act.Framework.ObjectBuilders { }
namespace Act.UI.Controls { }
namespace Act.Framework.Campaigns { }
// DevExpress namespaces that using lines name, whose types the files don't use.
namespace DevExpress.XtraPrinting.Native { }
namespace DevExpress.Data.Helpers { }
namespace DevExpress.XtraTreeList { }
namespace Gallanex.AI.Reports { }
namespace ACT.BusinessLogicEditor { }
namespace DevExpress.XtraRichEdit.Commands { }
namespace DevExpress.XtraRichEdit.Menu { }
namespace DevExpress.Printing { }
namespace DevExpress.XtraPrinting.Drawing { }
namespace Act.Framework.Reports { }
namespace DevExpress.Data.NetCompatibility.Extensions { }
namespace ControlSiteEditor.Settings { }
