/*
 * Designer for a parent control: it installs the assembly-resolve hook, lets the control be
 * resized only from its bottom edge, and shows the grid.
 */
using System.ComponentModel;
using System.Windows.Forms;
using System.Windows.Forms.Design;

namespace Janus.Windows.ButtonBar.Design
{
	public class ContainerDesigner : ParentControlDesigner
	{
		public ContainerDesigner()
		{
			AssemblyLoaderHelper.AttachCurrentDomainEvents();
		}

		public override SelectionRules SelectionRules
		{
			get
			{
				return SelectionRules.Visible | SelectionRules.BottomSizeable;
			}
		}

		public override void Initialize(IComponent component)
		{
			base.Initialize(component);
			this.DrawGrid = true;
		}
	}
	
}
