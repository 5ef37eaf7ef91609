// Stand-in for Act.Framework.Associations.AssociationManager: the links between records of two kinds (for example
// contact to contact), kept as rows of the data file's Association table (Entity1, ID1, Entity2, ID2).
using System;
using System.Collections.Generic;
using System.Data;

namespace Act.Framework.Associations
{
    public class AssociationManager
    {
        internal const string Table = "Association";
        private readonly ActFramework framework;
        private readonly string entity1, entity2;

        internal AssociationManager(ActFramework framework) : this(framework, null, null) { }

        private AssociationManager(ActFramework framework, string entity1, string entity2)
        {
            this.framework = framework; this.entity1 = entity1; this.entity2 = entity2;
            DataStore store = framework.Store;
            if (store == null || store.Table(Table) != null) return;
            DataTable t = store.Data.Tables.Add(Table);
            t.Columns.Add("ID", typeof(Guid));
            t.Columns.Add("Entity1");
            t.Columns.Add("ID1", typeof(Guid));
            t.Columns.Add("Entity2");
            t.Columns.Add("ID2", typeof(Guid));
            store.ReadRows(t);
        }

        /// <summary>The links between records of these two kinds (names as "Contact", "Company", "Group", "Opportunity").</summary>
        public AssociationManager GetAssociationManager(string entityName1, string entityName2)
        {
            return new AssociationManager(framework, entityName1, entityName2);
        }

        /// <summary>The records linked to this one (from either end of a link of this manager's two kinds).</summary>
        public Act.Framework.MutableEntities.MutableEntity[] GetAssociations(Act.Framework.MutableEntities.MutableEntity entity)
        {
            List<Act.Framework.MutableEntities.MutableEntity> found = new List<Act.Framework.MutableEntities.MutableEntity>();
            if (entity == null) return found.ToArray();
            string kind = entity.Record.Table;
            foreach (Record r in framework.Store.Records(Table))
            {
                string e1 = r.Get("Entity1", ""), e2 = r.Get("Entity2", "");
                bool pair = (Same(e1, entity1) && Same(e2, entity2)) || (Same(e1, entity2) && Same(e2, entity1));
                if (!pair) continue;
                if (Same(e1, kind) && r.Get("ID1", Guid.Empty) == entity.ID) Add(found, e2, r.Get("ID2", Guid.Empty));
                else if (Same(e2, kind) && r.Get("ID2", Guid.Empty) == entity.ID) Add(found, e1, r.Get("ID1", Guid.Empty));
            }
            return found.ToArray();
        }

        private static bool Same(string a, string b) { return string.Equals(a, b, StringComparison.OrdinalIgnoreCase); }

        private void Add(List<Act.Framework.MutableEntities.MutableEntity> found, string kind, Guid id)
        {
            DataRow row = framework.Store.Table(kind) == null ? null : framework.Store.Find(kind, id);
            if (row == null) return;
            Record r = new Record(framework.Store, kind, row);
            switch (kind.ToLowerInvariant())
            {
                case "contact": found.Add(new Act.Framework.Contacts.Contact(r)); break;
                case "company": found.Add(new Act.Framework.Companies.Company(r)); break;
                case "group": found.Add(new Act.Framework.Groups.Group(r)); break;
                case "opportunity": found.Add(new Act.Framework.Opportunities.Opportunity(r)); break;
            }
        }
    }
}
