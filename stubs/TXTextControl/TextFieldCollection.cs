// Stands in for TXTextControl.TextFieldCollection (outside code that can't be had): the text fields of a
// text control. A field added goes into the text at the caret; its place follows the edits of the text.
namespace TXTextControl
{
    public class TextFieldCollection : System.Collections.Generic.IEnumerable<TextField>
    {
        private readonly TextControl owner;
        internal readonly System.Collections.Generic.List<TextField> Items = new System.Collections.Generic.List<TextField>();

        internal TextFieldCollection(TextControl owner) { this.owner = owner; }

        public int Count { get { return Items.Count; } }

        /// <summary>False while the caret is inside a field: fields don't nest.</summary>
        public bool CanAdd { get { return owner.FieldAt(owner.SelectionStart, false) == null; } }

        /// <summary>Puts the field's text at the caret and keeps the field there. Returns False (and adds
        /// nothing) where CanAdd is False.</summary>
        public bool Add(TextField textField)
        {
            if (!CanAdd) return false;
            int start = owner.SelectionStart;
            owner.SelectionLength = 0;
            owner.SelectedText = textField.Text ?? "";
            textField.Start = start;
            textField.Length = (textField.Text ?? "").Length;
            textField.Owner = owner;
            Items.Add(textField);
            return true;
        }

        /// <summary>Ends the field; its text stays in the document.</summary>
        public void Remove(TextField textField) { Items.Remove(textField); textField.Owner = null; }

        internal void Clear() { foreach (var f in Items) f.Owner = null; Items.Clear(); }

        public System.Collections.Generic.IEnumerator<TextField> GetEnumerator() { return Items.GetEnumerator(); }
        System.Collections.IEnumerator System.Collections.IEnumerable.GetEnumerator() { return GetEnumerator(); }
    }
}
