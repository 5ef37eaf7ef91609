// Stands in for Janus.Windows.EditControls.UIComboBase (outside code that can't be had): the base of the Janus combo
// boxes, with their combo style.
namespace Janus.Windows.EditControls
{
    public class UIComboBase : System.Windows.Forms.ComboBox
    {
        /// <summary>Combo lets the text be typed; DropDownList only picks from the list.</summary>
        public ComboStyle ComboStyle
        {
            get { return DropDownStyle == System.Windows.Forms.ComboBoxStyle.DropDownList ? ComboStyle.DropDownList : ComboStyle.Combo; }
            set { DropDownStyle = value == ComboStyle.DropDownList || value == ComboStyle.ReadOnlyList ? System.Windows.Forms.ComboBoxStyle.DropDownList : System.Windows.Forms.ComboBoxStyle.DropDown; }
        }
    }
}
