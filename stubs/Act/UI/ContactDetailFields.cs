// Part of the ACT! stand-in (no ACT! type of this name): the contact detail view's field controls, as ACT!'s
// contact layout has them: for a field of the contact, read through its descriptor, a pick-list control
// (NuPicklistControl), or a check box (ContactCheckBox) for a yes/no field, showing the current contact's value.
using System;
using System.Windows.Forms;
using Act.Framework.Contacts;

namespace Act.UI
{
    internal static class ContactDetailFields
    {
        /// <summary>The field control of a column of the contact; null when the column is no field of the contact.</summary>
        internal static Control Create(ContactManager contacts, Contact contact, string column)
        {
            ContactFieldDescriptor field = contact == null ? null : contacts.GetContactFieldDescriptor(column);
            if (field == null) return null;
            object value = field.GetValue(contact);
            if (field.ACTFieldType == Act.Framework.Database.FieldDataType.YesNo)
            {
                Act.Framework.ComponentModel.ContactCheckBox box = new Act.Framework.ComponentModel.ContactCheckBox { MutableEntityFieldDescriptor = field, Checked = value is bool && (bool)value };
                box.CheckedChanged += delegate { field.SetValue(contact, box.Checked); };
                return box;
            }
            return new Act.UI.PickList.NuPicklistControl { FieldName = field.Name, MutableEntityFieldDescriptor = field, Text = Convert.ToString(value), Height = 22 };
        }
    }
}
