using System.ComponentModel;
using System.ComponentModel.Design;
using System.Drawing.Design;
using System.Windows.Forms;
using Host.Services;
using System.Windows.Forms.Design;
using Gallanex.UI.Designer.Compiler;
using Gallanex.Common.Utilities;

namespace Host
{
    [Designer(typeof(ComponentDesigner))]
    [Designer(typeof(MyRootDesigner), typeof(IRootDesigner))]
    public class MyTopLevelComponent : System.ComponentModel.Component
    {
        public MyTopLevelComponent()
        {
            // Note the IDesigner Interface is added in the above attribute.
            // However, once your component has a component designer associated with it, you
            // are required to provide IRootDesigner so hosts will know if the component
            // can be used as a root container UI.
        }
    }
}
