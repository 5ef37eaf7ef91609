// Stands in for Act.UI.PickList.NuPicklistControl (outside code that can't be had): a detail view's field
// control with a pick list: the text box that edits the field, the field's name and its descriptor.
namespace Act.UI.PickList
{
    public class NuPicklistControl : System.Windows.Forms.UserControl
    {
        /// <summary>The text box that shows and edits the field's value.</summary>
        internal readonly System.Windows.Forms.TextBox TextBox = new System.Windows.Forms.TextBox { Dock = System.Windows.Forms.DockStyle.Fill };

        public NuPicklistControl()
        {
            Controls.Add(TextBox);
            TextBox.TextChanged += delegate { OnTextChanged(System.EventArgs.Empty); };
        }

        /// <summary>The field's value as text: its text box's.</summary>
        public override string Text { get { return TextBox.Text; } set { TextBox.Text = value; } }

        /// <summary>The name of the field the control edits (its descriptor's Name).</summary>
        public string FieldName { get; set; }

        /// <summary>The descriptor of the field the control edits.</summary>
        public Act.Framework.MutableEntities.MutableEntityFieldDescriptor MutableEntityFieldDescriptor { get; set; }
    }
}
