// Stands in for Janus.Windows.Ribbon.CheckBoxCommand (outside code that can't be had): the type that the project's declarations name.
namespace Janus.Windows.Ribbon
{
    public class CheckBoxCommand : CommandBase
    {
        private bool isChecked;

        /// <summary>Raised when Checked changes.</summary>
        public event CommandEventHandler CheckedChanged;

        public bool Checked
        {
            get { return isChecked; }
            set
            {
                if (isChecked == value) return;
                isChecked = value;
                if (CheckedChanged != null) CheckedChanged(this, new CommandEventArgs());
            }
        }
    }
}
