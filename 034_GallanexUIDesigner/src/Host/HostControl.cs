using System;
using System.ComponentModel.Design;
using System.Windows.Forms;

namespace Gallanex.UI.Designer.Host
{
    /// <summary>The control a document tab shows: the view of one design surface.</summary>
    public class HostControl : UserControl
    {
        private readonly HostSurface _hostSurface;

        public HostControl(HostSurface hostSurface)
        {
            _hostSurface = hostSurface;
            Control view = (Control)hostSurface.View;
            view.Dock = DockStyle.Fill;
            view.Parent = this;
            Dock = DockStyle.Fill;
        }

        public HostSurface HostSurface
        {
            get { return _hostSurface; }
        }

        public IDesignerHost DesignerHost
        {
            get { return (IDesignerHost)_hostSurface.GetService(typeof(IDesignerHost)); }
        }
    }
}
