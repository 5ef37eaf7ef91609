// Stands in for Act.UI.SchedDialogOwnerEdit (outside code that can't be had): ACT!'s window that edits a scheduled
// activity. Add-ins recognise it by its type name when it is activated and read the activity it edits from its
// private "activity" field; the window shows the activity's regarding text.
namespace Act.UI
{
    public class SchedDialogOwnerEdit : System.Windows.Forms.Form
    {
        private readonly Act.Framework.Activities.Activity activity;

        public SchedDialogOwnerEdit(Act.Framework.Activities.Activity activity)
        {
            this.activity = activity;
            Text = "Schedule Activity";
            System.Windows.Forms.Label regarding = new System.Windows.Forms.Label { Dock = System.Windows.Forms.DockStyle.Top, Text = activity == null ? "" : activity.Regarding };
            Controls.Add(regarding);
        }
    }
}
