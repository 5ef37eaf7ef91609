/*
 * Windows Forms designer for the color picker that reports every resize of the control to the host
 * as a change.
 */
using System;
using System.ComponentModel;
using System.Windows.Forms.Design;
using System.Windows.Forms;
namespace Janus.Windows.EditControls.Design
{
	public class UIColorPickerDesigner : ControlDesigner
	{
		#region Constructor

		public UIColorPickerDesigner()
		{
            Janus.Windows.UI.Design.AssemblyLoaderHelper.AttachCurrentDomainEvents();
		}

		#endregion

		#region Methods

		public override void Initialize(IComponent component)
		{
			base.Initialize (component);
			this.Control.Resize +=new EventHandler(OnControlResize);
		}

		private void OnControlResize(object sender, EventArgs e)
		{
			// Null member and values signal a general change of the whole component.
			this.RaiseComponentChanged(null, null, null);
		}
		#endregion
	}
}
