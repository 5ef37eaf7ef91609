using System;
using System.ComponentModel;
using System.ComponentModel.Design;
using Janus.Windows.Ribbon;

namespace Janus.Windows.Ribbon.Design
{
    /// <summary>
    /// Provides custom designer support for <see cref="BackstageMenu"/> control.
    /// </summary>
    public class BackstageMenuDesigner : ComponentDesigner
    {
        /// <summary>
        /// Initializes a new instance of the <see cref="BackstageMenuDesigner"/> class.
        /// </summary>
        public BackstageMenuDesigner()
        {
            AssemblyLoaderHelper.AttachCurrentDomainEvents();
        }

        /// <summary>
        /// Gets a list of all available verbs in this designer.
        /// </summary>
        /// <returns>A <see cref="T:System.ComponentModel.Design.DesignerVerbCollection"/> that contains a list of all verbs available in this designer.</returns>
        public override DesignerVerbCollection Verbs
        {
            get
            {
                // A new collection is built on each read, so the verbs carry nothing over between
                // menu openings.
                DesignerVerb[] verbs = new DesignerVerb[] 
				{
					new DesignerVerb("New Button", new EventHandler(OnNewButton)),
                    new DesignerVerb("New Tab", new EventHandler(OnNewTab))

				};
                return new DesignerVerbCollection(verbs);
            }
        }

        private BackstageMenu BackstageMenu
        {
            get
            {
                return Component as BackstageMenu;
            }
        }

        private void OnNewButton(object sender, EventArgs e)
        {
            this.SetDirty();
            ButtonCommand cmd = new ButtonCommand();
            AddCommand(cmd);
            // Site is read after AddCommand; if the command is still unsited, Text keeps its
            // default.
            if (cmd.Site != null)
            {
                cmd.Text = cmd.Site.Name;
            }
        }

        private void OnNewTab(object sender, EventArgs e)
        {
            this.SetDirty();
            BackstageTab cmd = new BackstageTab();
            AddCommand(cmd);
            if (cmd.Site != null)
            {
                cmd.Text = cmd.Site.Name;
            }
        }

        /// <summary>
        /// Indicates that the control has changed.
        /// </summary>
        private void SetDirty()
        {
            // The changing/changed pair lets the designer host track that something changed.
            // Without the service, no notification is raised.
            IComponentChangeService changeService = (IComponentChangeService)GetService(typeof(IComponentChangeService));
            if (changeService != null)
            {
                changeService.OnComponentChanging(this, TypeDescriptor.GetProperties(this)["Text"]);
                changeService.OnComponentChanged(this, TypeDescriptor.GetProperties(this)["Text"], null, null);
            }
        }

        private void AddCommand(CommandBase command)
        {
            SetDirty();

            // With no BackstageMenu component, the command is created but added nowhere.
            if (this.BackstageMenu != null)
            {
                this.BackstageMenu.Commands.Add(command);
            }
        }
    }
}
