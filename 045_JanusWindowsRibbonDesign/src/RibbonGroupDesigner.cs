/*
 * Provides design-time verbs that create ribbon commands inside the designed component, which may
 * be a RibbonGroup or a CommandBox. Each verb handler raises a change notification through
 * SetDirty, builds one command of its kind and passes it to AddCommand. AddCommand raises the
 * notification again and appends the command to the component's Commands collection. Both
 * changing/changed pairs are sent before the collection changes, and both name the component's
 * "Commands" property. The button and drop-down handlers then copy the site name, when a site
 * exists, into the new command's Text.
 */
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
    internal class RibbonGroupDesigner : CommandDesigner
    {
        public RibbonGroupDesigner()
        {
            AssemblyLoaderHelper.AttachCurrentDomainEvents();
        }

        public override DesignerVerbCollection Verbs
        {
            get
            {
                // Appends ten verbs, in the order shown, to the collection returned by the base
                // designer.
                DesignerVerbCollection verbs = base.Verbs;

                verbs.Add(new DesignerVerb("New Button", new EventHandler(OnNewButton)));
                verbs.Add(new DesignerVerb("New Button Group", new EventHandler(OnNewButtonGroup)));
                verbs.Add(new DesignerVerb("New CheckBox", new EventHandler(OnNewCheckBox)));
                verbs.Add(new DesignerVerb("New ComboBox", new EventHandler(OnNewComboBox)));
                verbs.Add(new DesignerVerb("New TextBox", new EventHandler(OnNewEditBox)));
                verbs.Add(new DesignerVerb("New Container Control", new EventHandler(OnNewContainerControl)));
                verbs.Add(new DesignerVerb("New DropDown", new EventHandler(OnNewDropDown)));
                verbs.Add(new DesignerVerb("New Gallery", new EventHandler(OnNewGallery)));
                verbs.Add(new DesignerVerb("New Separator", new EventHandler(OnNewSeparator)));
                verbs.Add(new DesignerVerb("New Box", new EventHandler(OnNewBox)));

                return verbs;
            }
        }

        public override void Initialize(IComponent component)
        {
            base.Initialize(component);
        }

        private void OnNewSeparator(object sender, EventArgs e)
        {
            SetDirty();

			SeparatorCommand separator = new SeparatorCommand();
            this.AddCommand(separator);
        }

        private void OnNewEditBox(object sender, EventArgs e)
        {
            SetDirty();

            TextBoxCommand textBoxCmd = new TextBoxCommand();
            this.AddCommand(textBoxCmd);
        }

		private void OnNewButton(object sender, EventArgs e)
		{
            SetDirty();
            
			ButtonCommand button = new ButtonCommand();
            this.AddCommand(button);

            // Text is set only when the added command has a site, so a site named N gives Text N;
            // without a site, Text stays as the constructor left it.
            if (button.Site != null)
            {
                button.Text = button.Site.Name;
            }
        }
        
        private void OnNewButtonGroup(object sender, EventArgs e)
        {
            SetDirty();

            ButtonGroup buttonGroup = new ButtonGroup();
            this.AddCommand(buttonGroup);
        }

        private void OnNewCheckBox(object sender, EventArgs e)
        {
            SetDirty();

            CheckBoxCommand checkBox = new CheckBoxCommand();
            this.AddCommand(checkBox);
        }

        private void OnNewComboBox(object sender, EventArgs e)
        {
            SetDirty();
            ComboBoxCommand comboBoxCmd = new ComboBoxCommand();
            this.AddCommand(comboBoxCmd);
        }

        private void OnNewContainerControl(object sender, EventArgs e)
        {
            SetDirty();
            ContainerControlCommand containerControlCommand = new ContainerControlCommand();
            this.AddCommand(containerControlCommand);
        }
        
        private void OnNewDropDown(object sender, EventArgs e)
        {
            SetDirty();

            DropDownCommand dropDownCommand = new DropDownCommand();
            this.AddCommand(dropDownCommand);

            // Same rule as for buttons: the site name becomes the text only when a site exists.
            if (dropDownCommand.Site != null)
            {
                dropDownCommand.Text = dropDownCommand.Site.Name;
            }
        }

        private void OnNewGallery(object sender, EventArgs e)
        {
            SetDirty();
            Gallery gallery = new Gallery();
            this.AddCommand(gallery);
        }

        private void OnNewBox(object sender, EventArgs e)
        {
            SetDirty();
            CommandBox box = new CommandBox();
            this.AddCommand(box);
        }

        /// <summary>
        /// Each verb handler has already called SetDirty before calling this, so every new command
        /// reports the change twice, both times before the add.
        /// </summary>
        private void AddCommand(CommandBase command)
        {
            SetDirty();

            // For a component of any other type, the command is not added anywhere, although the
            // notification has already been raised.
            if (this.Component is RibbonGroup)
            {
                RibbonGroup RibbonGroup = (RibbonGroup)this.Component;
                RibbonGroup.Commands.Add(command);
            }
            else if (this.Component is CommandBox)
            {
                CommandBox commandBox = (CommandBox)this.Component;
                commandBox.Commands.Add(command);
            }
        }

        /// <summary>
        /// Internal so other design classes can report a change through this designer; the changing
        /// and changed pair names the designed component's "Commands" property.
        /// </summary>
        internal void SetDirty()
		{
			// Without a change service, nothing is reported.
			IComponentChangeService changeService = (IComponentChangeService)GetService(typeof(IComponentChangeService));

            if (changeService != null)
			{
                // If the component has no "Commands" property, the descriptor lookup yields null
                // and the notification carries no member. Old and new values are passed as null.
                changeService.OnComponentChanging(this.Component, TypeDescriptor.GetProperties(this.Component)["Commands"]);
                changeService.OnComponentChanged(this.Component, TypeDescriptor.GetProperties(this.Component)["Commands"], null, null);
			}
		}
    }
}
