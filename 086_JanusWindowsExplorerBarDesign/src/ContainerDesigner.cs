/*
 * Design-time designer for a container that can be selected and resized only from its bottom edge
 * and shows the design grid; its constructor attaches the shared assembly resolver.
 */
using System.Windows.Forms.Design;
using System.Windows.Forms;

namespace Janus.Windows.ExplorerBar.Design
{
    public class ContainerDesigner : ParentControlDesigner
    {
        public ContainerDesigner() {
            AssemblyLoaderHelper.AttachCurrentDomainEvents();
        }
        public override SelectionRules SelectionRules
        {
            get
            {
                return SelectionRules.Visible | SelectionRules.BottomSizeable;
            }
        }

        public override void Initialize(System.ComponentModel.IComponent component)
        {
            base.Initialize(component);
            this.DrawGrid = true;
        }

    }
}
