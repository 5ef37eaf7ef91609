// Stands in for Janus.Windows.Ribbon.CheckBoxCommand (outside code that can't be had): the type that the project's declarations name.
namespace Janus.Windows.Ribbon
{
    public class CheckBoxCommand : CommandBase
    {
        private bool isChecked;
        private readonly Janus.Windows.EditControls.UICheckBox checkBox = new Janus.Windows.EditControls.UICheckBox();

        /// <summary>The check box the command shows on the ribbon.</summary>
        public Janus.Windows.EditControls.UICheckBox CheckBox { get { return checkBox; } }

        public CheckBoxCommand() { checkBox.CheckedChanged += (s, e) => Checked = checkBox.Checked; }

        /// <summary>Raised when Checked changes.</summary>
        public event CommandEventHandler CheckedChanged;

        public bool Checked
        {
            get { return isChecked; }
            set
            {
                if (isChecked == value) return;
                isChecked = value;
                checkBox.Checked = value;
                if (CheckedChanged != null) CheckedChanged(this, new CommandEventArgs());
            }
        }
    }
}
