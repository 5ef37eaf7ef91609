// Stands in for Act.Framework.Companies.CompanyList: a list of company records (a look-up's result).
using System.Collections;
using System.Collections.Generic;

namespace Act.Framework.Companies
{
    public class CompanyList : Act.Shared.Collections.DataList<Act.Shared.Collections.IData>
    {
        internal readonly List<Company> Items;
        internal override IList InnerList { get { return Items; } }

        public CompanyList() { Items = new List<Company>(); }

        internal CompanyList(IEnumerable<Company> records) { Items = new List<Company>(records); }

        public int Count { get { return Items.Count; } }

        /// <summary>Whether the list holds the record (the same record: its ID).</summary>
        public bool Contains(Company record) { return record != null && Items.Exists(x => x.ID == record.ID); }

        public Company this[int index] { get { return Items[index]; } }

        public IEnumerator GetEnumerator() { return Items.GetEnumerator(); }
    }
}
