using System;
using Janus.Windows.Ribbon;
using System.ComponentModel;
using System.Windows.Forms;
using System.Windows.Forms.Design;
using System.Drawing.Design;
using System.Windows.Forms.Design.Behavior;
using System.ComponentModel.Design;

namespace Janus.Windows.Ribbon.Design
{
    /// <summary>
    /// Designer for a single ribbon tab; its only verb adds a new group to the tab.
    /// </summary>
    internal class RibbonTabDesigner : ComponentDesigner
    {
        public RibbonTabDesigner()
        {
            AssemblyLoaderHelper.AttachCurrentDomainEvents();
        }

        public override DesignerVerbCollection Verbs
        {
            get
            {
                return new DesignerVerbCollection(new DesignerVerb[] 
		        { 
			        new DesignerVerb("New Group",new EventHandler(OnNewGroup)),
                });
            }
        }

        private RibbonTab Tab
        {
            get
            {
                return Component as RibbonTab;
            }
        }

        private void OnNewGroup(object sender, EventArgs e)
		{
            // Raises the changing notification first so the designer host records the Groups edit
            // before the group is added.
            this.SetDirty();
            IDesignerHost host = (IDesignerHost)GetService(typeof(IDesignerHost));

            RibbonGroup RibbonGroup = host.CreateComponent(typeof(RibbonGroup)) as RibbonGroup;
            // Names the group from the count before adding, so a tab with two groups gets "Group
            // 2".
            RibbonGroup.Text = "Group " + Tab.Groups.Count;
            Tab.Groups.Add(RibbonGroup);
            IComponentChangeService changeService = (IComponentChangeService)GetService(typeof(IComponentChangeService));
            if (changeService != null)
                changeService.OnComponentChanged(Tab, TypeDescriptor.GetProperties(Tab)["Groups"], null, null);
		}

		private void SetDirty()
		{
			IComponentChangeService changeService = (IComponentChangeService)GetService(typeof(IComponentChangeService));

			if (changeService != null)
			{
				// Changing is raised on the tab's "Groups" property; changed follows the edit in OnNewGroup;
				// if no change service exists, nothing is reported.
				changeService.OnComponentChanging(Tab, TypeDescriptor.GetProperties(Tab)["Groups"]);
			}
		}   
    }
}
