/*
 * Design-time designer for the Schedule control that adds three context verbs: open the schedule
 * designer dialog, retrieve fields and show an about box. Those actions change the control outside
 * its property descriptors, so SetDirty raises change notifications to make the designer host
 * treat the control as modified and serialize it again. The constructor installs the assembly
 * resolver first.
 */
using System;
using System.Windows.Forms.Design;
using System.ComponentModel.Design;
using System.ComponentModel;
using System.Windows.Forms;
using System.Drawing;

namespace Janus.Windows.Schedule.Design
{
	public class ScheduleDesigner : ControlDesigner
	{
		public ScheduleDesigner()
		{
            AssemblyLoaderHelper.AttachCurrentDomainEvents();
		}

		#region Verbs

		public override DesignerVerbCollection Verbs
		{
			get
			{
				// A new verb collection is built on every get.
				DesignerVerb[] verbs = new DesignerVerb[] {new DesignerVerb("Schedule Designer...", new EventHandler(OnDesigner) ),
															new DesignerVerb("Retrieve Fields", new EventHandler(OnRetrieveFields)),
															new DesignerVerb("About", new EventHandler(OnAbout))

														  };
				return new DesignerVerbCollection( verbs );
			}
		}

		#endregion

		private void OnRetrieveFields(object sender, EventArgs e)
		{
			// Does nothing when the designed control is not a Schedule.
			if (Control is Janus.Windows.Schedule.Schedule)
			{
				Janus.Windows.Schedule.Schedule sc = (Janus.Windows.Schedule.Schedule) Control;
				// The confirmation is shown only when existing fields would be overwritten; an
				// empty collection goes straight to retrieval.
				if (sc.Fields.Count > 0)
				{
					if (MessageBox.Show("This operation will overwrite the fields you currently have.\nDo you want to continue?", "Janus Schedule Control", 
						MessageBoxButtons.YesNo, MessageBoxIcon.Warning) == DialogResult.No)
						return;					
				}
				sc.RetrieveFields();
				SetDirty();
			}
		}

		private void OnAbout(object sender, EventArgs e)
		{
			DesignHelper.ShowAboutBox((Janus.Windows.Schedule.Schedule)this.Control);
		}

		private void OnDesigner(object sender, EventArgs e)
		{					
			try
			{				
				DialogResult result = DesignHelper.ShowScheduleDesigner((Janus.Windows.Schedule.Schedule)this.Control);
				// A cancelled dialog leaves the control unmarked, and any exception is shown in a
				// message box rather than thrown out of the verb.
				if (result == DialogResult.OK)
				{
					SetDirty();
				}
			}
			catch(Exception ex)
			{
				MessageBox.Show(ex.ToString());
			}
		}

		private void SetDirty()
		{
			//to force the serialization for this control
			PropertyDescriptor prop = TypeDescriptor.GetProperties(Control)["BackColor"];
			RaiseComponentChanging(prop);
			// BackColor is only a vehicle for the notification and is not changed; Color.Empty is
			// reported as its old value.
			RaiseComponentChanged(prop, Color.Empty, Control.BackColor);
		}

    }
}
