using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace Gallanex.UI.Designer
{
    /// <summary>The shell's document tab control; ShowTabs = false hides the tab strip.</summary>
    public class MyTabControl : TabControl
    {
        private bool _showTabs = true;

        [DefaultValue(true)]
        public bool ShowTabs
        {
            get { return _showTabs; }
            set
            {
                if (_showTabs == value) return;
                _showTabs = value;
                if (value)
                {
                    Appearance = TabAppearance.Normal;
                    SizeMode = TabSizeMode.Normal;
                    ItemSize = Size.Empty;
                }
                else
                {
                    Appearance = TabAppearance.FlatButtons;
                    SizeMode = TabSizeMode.Fixed;
                    ItemSize = new Size(0, 1);
                }
            }
        }
    }
}
