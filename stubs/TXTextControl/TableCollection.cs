// Stands in for TXTextControl.TableCollection (outside code that can't be had): the tables of a text control, each
// under its own ID.
namespace TXTextControl
{
    public class TableCollection : System.Collections.Generic.IEnumerable<Table>
    {
        private readonly TextControl owner;
        internal readonly System.Collections.Generic.List<Table> Items = new System.Collections.Generic.List<Table>();

        internal TableCollection(TextControl owner) { this.owner = owner; }

        public int Count { get { return Items.Count; } }

        /// <summary>The table the caret is in, or Nothing.</summary>
        public Table GetItem()
        {
            int caret = owner.SelectionStart;
            foreach (var t in Items) if (caret >= t.Start && caret <= t.End) return t;
            return null;
        }

        /// <summary>The table of the ID, or Nothing.</summary>
        public Table GetItem(int id)
        {
            foreach (var t in Items) if (t.ID == id) return t;
            return null;
        }

        /// <summary>Puts a table of empty cells on a line of its own at the caret. False where the ID is taken, the
        /// caret is in a table, or the size is none.</summary>
        public bool Add(int rows, int columns, int id)
        {
            if (rows < 1 || columns < 1 || GetItem(id) != null || GetItem() != null) return false;
            int caret = owner.SelectionStart;
            string text = owner.Text ?? "";
            string before = caret > 0 && text[caret - 1] != '\n' ? "\n" : "";
            var rowText = new string('\t', columns - 1);
            var sb = new System.Text.StringBuilder(before);
            for (int r = 0; r < rows; r++) sb.Append(rowText).Append('\n');
            owner.SelectionLength = 0;
            owner.SelectedText = sb.ToString();
            Items.Add(new Table(owner, id, caret + before.Length, rows, columns));
            return true;
        }

        /// <summary>Removes the table the caret is in, its text with it.</summary>
        public bool Remove()
        {
            var t = GetItem();
            if (t == null) return false;
            int start = t.Start, end = t.End;
            Items.Remove(t);
            string text = owner.Text ?? "";
            if (end < text.Length && text[end] == '\n') end++;
            owner.Select(start, end - start);
            owner.SelectedText = "";
            return true;
        }

        internal void Clear() { Items.Clear(); }

        public System.Collections.Generic.IEnumerator<Table> GetEnumerator() { return Items.GetEnumerator(); }
        System.Collections.IEnumerator System.Collections.IEnumerable.GetEnumerator() { return GetEnumerator(); }
    }
}
