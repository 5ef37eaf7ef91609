// Stands in for Janus.Windows.EditControls.UIFontPicker: a list of the installed font families to pick from.
using System.Drawing;
using System.Windows.Forms;

namespace Janus.Windows.EditControls
{
    public class UIFontPicker : ComboBox
    {
        public UIFontPicker()
        {
            DropDownStyle = ComboBoxStyle.DropDownList;
            DisplayMember = "Name";
            foreach (FontFamily family in FontFamily.Families)
                Items.Add(family);
        }
    }
}
