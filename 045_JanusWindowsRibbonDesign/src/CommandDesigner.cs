/*
 * Base designer for ribbon commands. It offers one verb that selects the component owning the
 * command. DesignHelper.GetOwner finds the owner, and the owner is used only when it is sited,
 * because the verb label and selection depend on its site. Verbs are rebuilt on every read, so the
 * label follows the command's current parent.
 */
using System;
using System.Collections;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Windows.Forms;
using System.Windows.Forms.Design;
using Janus.Windows.Ribbon;

namespace Janus.Windows.Ribbon.Design
{
	public class CommandDesigner : ComponentDesigner, ITreeDesigner
	{
        public CommandDesigner()
        {
            AssemblyLoaderHelper.AttachCurrentDomainEvents();
        }

        private DesignerVerb CreateSelectParentVerb()
        {
            string parentName = null;
            
            IComponent parent = GetParentComponent();
            if (parent != null && parent.Site != null)
            {
                parentName = parent.Site.Name;
            }

            if (parentName != null)
            {
                // Worked example: a parent sited as "group1" gives the verb text "Select
                // 'group1'".
                DesignerVerb selectParentVerb = new DesignerVerb("Select '" + parentName + "'", new EventHandler(OnSelectParent));

                return selectParentVerb;
            }

            return null;
        }

		/// <summary>
		/// Gets a list of all available verbs in this designer.
		/// </summary>
		/// <returns>A <see cref="T:System.ComponentModel.Design.DesignerVerbCollection"/> that contains a list of all verbs available in this designer.</returns>
		public override DesignerVerbCollection Verbs
		{
			get 
			{
                DesignerVerb selectParentVerb = CreateSelectParentVerb();
                if (selectParentVerb != null)
                {
                    DesignerVerb[] commands = new DesignerVerb[] { selectParentVerb };
                    return new DesignerVerbCollection(commands);
                }

                // Commands with no sited owner fall back to the base designer's verbs.
                return base.Verbs;
			}
		}

        private void OnSelectParent(object sender, EventArgs e)
        {
            IComponent parent = GetParentComponent();

            if (parent != null)
            {
                ISelectionService selSvc = (ISelectionService)this.GetService(typeof(ISelectionService));
                ArrayList list = new ArrayList();
                list.Add(parent);
                // The default selection type replaces the whole current selection with the parent.
                selSvc.SetSelectedComponents(list);
            }
        }

        private IComponent GetParentComponent()
        {
            CommandBase cmd = this.Component as CommandBase;
            if (cmd != null)
            {
                // An owner without a site is treated as no parent, so no verb is offered for it.
                IComponent parent = DesignHelper.GetOwner(cmd);
                if (parent != null && parent.Site != null)
                {
                    return parent;
                }
            }

            return null;
        }
	}
}
