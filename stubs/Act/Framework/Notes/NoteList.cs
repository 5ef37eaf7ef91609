// Stand-in for Act.Framework.Notes.NoteList: a list of notes (a lookup's result).
using System.Collections;
using System.Collections.Generic;

namespace Act.Framework.Notes
{
    public class NoteList : Act.Shared.Collections.DataList<Act.Shared.Collections.IData>
    {
        internal readonly List<Note> Items;
        internal override IList InnerList { get { return Items; } }

        internal NoteList(IEnumerable<Note> notes) { Items = new List<Note>(notes); }

        public int Count { get { return Items.Count; } }

        public Note this[int index] { get { return Items[index]; } }

        public IEnumerator GetEnumerator() { return Items.GetEnumerator(); }
    }
}
