/*
 * Designer for ButtonGroup commands. It adds six "New ..." verbs after the verbs inherited from
 * CommandDesigner. Each verb handler creates a command of one type and passes it to AddCommand,
 * which appends it to the group's Commands collection. SetDirty raises change notifications for
 * the Commands property so the designer host records the edit. Only the button and drop-down
 * handlers copy the new command's site name into its Text. The other command types keep their own
 * default text.
 */
using System;
using System.ComponentModel;
using System.ComponentModel.Design;
using Janus.Windows.Ribbon;

namespace Janus.Windows.Ribbon.Design
{
    /// <summary>
    /// Provides custom designer support for <see cref="ButtonGroup"/> commands.
    /// </summary>
	public class ButtonGroupDesigner : CommandDesigner
	{
        /// <summary>
        /// Initializes a new instance of the <see cref="ButtonGroupDesigner"/> class.
        /// </summary>
        public ButtonGroupDesigner()
        {
            AssemblyLoaderHelper.AttachCurrentDomainEvents();
        }

        /// <summary>
        /// Gets a list of all available verbs in this designer.
        /// </summary>
        /// <returns>A <see cref="DesignerVerbCollection"/> that contains a list of all verbs available in this designer.</returns>
        public override DesignerVerbCollection Verbs
        {
            get
            {
                DesignerVerbCollection displayedVerbs = new DesignerVerbCollection();
                // The inherited verbs come first, so the "Select parent" verb, when there is one,
                // stays at the top of the list.
                displayedVerbs.AddRange(base.Verbs);
                displayedVerbs.Add(new DesignerVerb("New Button", new System.EventHandler(OnNewButton)));
                displayedVerbs.Add(new DesignerVerb("New CheckBox", new System.EventHandler(OnNewCheckBox)));
                displayedVerbs.Add(new DesignerVerb("New ComboBox", new System.EventHandler(OnNewComboBox)));
                displayedVerbs.Add(new DesignerVerb("New Container Control", new System.EventHandler(OnNewContainerControl)));
                displayedVerbs.Add(new DesignerVerb("New DropDown", new System.EventHandler(OnNewDropDown)));
                displayedVerbs.Add(new DesignerVerb("New Gallery", new System.EventHandler(OnNewGallery)));

                return displayedVerbs;
            }
        }

        private void OnNewButton(object sender, System.EventArgs e)
        {
            // Each handler calls SetDirty and AddCommand calls it again, so every verb raises the
            // change notifications twice.
            this.SetDirty();
            ButtonCommand cmd = new ButtonCommand();
            AddCommand(cmd);
            // The site name is copied only when adding the command to the collection gave it a
            // site; otherwise Text stays unchanged.
            if (cmd.Site != null)
            {
                cmd.Text = cmd.Site.Name;
            }
        }

        private void OnNewCheckBox(object sender, System.EventArgs e)
        {
            this.SetDirty();
            CheckBoxCommand cmd = new CheckBoxCommand();
            AddCommand(cmd);
        }

        private void OnNewComboBox(object sender, System.EventArgs e)
        {
            this.SetDirty();
            ComboBoxCommand cmd = new ComboBoxCommand();
            AddCommand(cmd);
        }

        private void OnNewContainerControl(object sender, System.EventArgs e)
        {
            this.SetDirty();
            ContainerControlCommand cmd = new ContainerControlCommand();
            AddCommand(cmd);
        }

        private void OnNewDropDown(object sender, System.EventArgs e)
        {
            this.SetDirty();
            DropDownCommand cmd = new DropDownCommand();
            AddCommand(cmd);
            if (cmd.Site != null)
            {
                cmd.Text = cmd.Site.Name;
            }
        }

        private void OnNewGallery(object sender, System.EventArgs e)
        {
            this.SetDirty();
            Gallery cmd = new Gallery();
            AddCommand(cmd);
        }

        private void AddCommand(CommandBase command)
        {
            this.SetDirty();
            // This is a direct cast, so it throws InvalidCastException if the designer is attached
            // to a component that is not a ButtonGroup.
            ButtonGroup btnGroup = (ButtonGroup)this.Component;
            btnGroup.Commands.Add(command);
        }

        /// <summary>
        /// Indicates that the control has changed.
        /// </summary>
        private void SetDirty()
        {
            IComponentChangeService changeService = (IComponentChangeService)GetService(typeof(IComponentChangeService));
            if (changeService != null)
            {
                // Changing and Changed are raised back to back with null old and new values. This
                // marks the Commands property as modified without describing the change.
                changeService.OnComponentChanging(this.Component, TypeDescriptor.GetProperties(this.Component)["Commands"]);
                changeService.OnComponentChanged(this.Component, TypeDescriptor.GetProperties(this.Component)["Commands"], null, null);
            }
        }
	}
}
