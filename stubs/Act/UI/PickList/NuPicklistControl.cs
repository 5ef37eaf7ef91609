// Stands in for Act.UI.PickList.NuPicklistControl (outside code that can't be had): a detail view's field
// control with a pick list: the text box that edits the field, and the field's name.
namespace Act.UI.PickList
{
    public class NuPicklistControl : System.Windows.Forms.UserControl
    {
        public NuPicklistControl()
        {
            Controls.Add(new System.Windows.Forms.TextBox { Dock = System.Windows.Forms.DockStyle.Fill });
        }

        /// <summary>The name of the field the control edits.</summary>
        public string FieldName { get; set; }
    }
}
