// Stands in for Act.Framework.ComponentModel.ContactCheckBox (outside code that can't be had): a contact
// detail view's field control for a yes/no field, and the descriptor of the field it edits.
namespace Act.Framework.ComponentModel
{
    public class ContactCheckBox : System.Windows.Forms.CheckBox
    {
        /// <summary>The descriptor of the field the control edits.</summary>
        public Act.Framework.MutableEntities.MutableEntityFieldDescriptor MutableEntityFieldDescriptor { get; set; }
    }
}
