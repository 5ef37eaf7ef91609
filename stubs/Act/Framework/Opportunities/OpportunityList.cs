// Stands in for Act.Framework.Opportunities.OpportunityList: a list of opportunity records (a look-up's result).
using System.Collections;
using System.Collections.Generic;

namespace Act.Framework.Opportunities
{
    public class OpportunityList : Act.Shared.Collections.DataList<Act.Shared.Collections.IData>
    {
        internal readonly List<Opportunity> Items;
        internal override IList InnerList { get { return Items; } }

        public OpportunityList() { Items = new List<Opportunity>(); }

        internal OpportunityList(IEnumerable<Opportunity> records) { Items = new List<Opportunity>(records); }

        public int Count { get { return Items.Count; } }

        /// <summary>The IDs of the records, in the list's order.</summary>
        public System.Guid[] Keys { get { return Items.ConvertAll(x => x.ID).ToArray(); } }

        /// <summary>Whether the list holds the record (the same record: its ID).</summary>
        public bool Contains(Opportunity record) { return record != null && Items.Exists(x => x.ID == record.ID); }

        public Opportunity this[int index] { get { return Items[index]; } }

        public IEnumerator GetEnumerator() { return Items.GetEnumerator(); }
    }
}
