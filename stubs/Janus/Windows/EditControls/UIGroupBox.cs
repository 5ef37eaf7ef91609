// Stands in for Janus.Windows.EditControls.UIGroupBox (outside code that can't be had): the type that the project's declarations name.
namespace Janus.Windows.EditControls
{
    public class UIGroupBox : System.Windows.Forms.GroupBox
    {
        /// <summary>The look of the group box's frame.</summary>
        public Janus.Windows.UI.Dock.PanelVisualStyle VisualStyle { get; set; }
    }
}
