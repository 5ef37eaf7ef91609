// Stands in for Janus.Windows.GridEX.EditControls.EditControlStyle (outside code that can't be had): how an edit
// control's buttons look.
namespace Janus.Windows.GridEX.EditControls
{
    public class EditControlStyle
    {
        public Janus.Windows.GridEX.ButtonAppearance ButtonAppearance { get; set; }
    }
}
