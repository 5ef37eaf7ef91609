// Stands in for Janus.Windows.GridEX.EditControls.MultiColumnCombo (outside code that can't be had): the type that the project's declarations name.
namespace Janus.Windows.GridEX.EditControls
{
    public class MultiColumnCombo : System.Windows.Forms.ComboBox
    {
        /// <summary>The layout of the drop-down's grid.</summary>
        public Janus.Windows.GridEX.GridEXLayout DesignTimeLayout { get; set; }
    }
}
