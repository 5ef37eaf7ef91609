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
            // Raises change notifications first so the designer host marks the form as modified
            // before the group is added.
            this.SetDirty();
            IDesignerHost host = (IDesignerHost)GetService(typeof(IDesignerHost));

            RibbonGroup RibbonGroup = host.CreateComponent(typeof(RibbonGroup)) as RibbonGroup;
            // Names the group from the count before adding, so a tab with two groups gets "Group
            // 2".
            RibbonGroup.Text = "Group " + Tab.Groups.Count;
            Tab.Groups.Add(RibbonGroup);
		}

		private void SetDirty()
		{
			IComponentChangeService changeService = (IComponentChangeService)GetService(typeof(IComponentChangeService));

			if (changeService != null)
			{
				// Changing and changed are raised as a pair on the designer's own "Text" property;
				// if no change service exists, nothing is reported.
				changeService.OnComponentChanging(this, TypeDescriptor.GetProperties(this)["Text"]);
                changeService.OnComponentChanged(this, TypeDescriptor.GetProperties(this)["Text"], null, null);
			}
		}   
    }
}
