// Stands in for Janus.Windows.EditControls.UIComboBox (outside code that can't be had): the type that the project's declarations name.
namespace Janus.Windows.EditControls
{
    public class UIComboBox : System.Windows.Forms.ComboBox
    {
        /// <summary>Combo lets the text be typed; DropDownList only picks from the list.</summary>
        public ComboStyle ComboStyle
        {
            get { return DropDownStyle == System.Windows.Forms.ComboBoxStyle.DropDownList ? ComboStyle.DropDownList : ComboStyle.Combo; }
            set { DropDownStyle = value == ComboStyle.DropDownList ? System.Windows.Forms.ComboBoxStyle.DropDownList : System.Windows.Forms.ComboBoxStyle.DropDown; }
        }

        /// <summary>Raised when another item is selected.</summary>
        public event System.EventHandler SelectedItemChanged;

        protected override void OnSelectedIndexChanged(System.EventArgs e)
        {
            base.OnSelectedIndexChanged(e);
            if (SelectedItemChanged != null)
                SelectedItemChanged(this, e);
        }

        /// <summary>The list of the data source the combo box shows.</summary>
        public string DataMember { get; set; }
    }
}
