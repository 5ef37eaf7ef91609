// Stands in for Act.Framework.Lookups.LookupManager (ActFramework.Lookups): makes lookups of contacts, companies,
// groups and opportunities from criteria; the lookup's Get... method returns the records that meet them.
namespace Act.Framework.Lookups
{
    public class LookupManager
    {
        private readonly ActFramework framework;
        internal LookupManager(ActFramework framework) { this.framework = framework; }

        /// <summary>The criteria column of a field (a field descriptor of any table).</summary>
        public CriteriaColumn GetCriteriaColumn(object fieldDescriptor)
        {
            var field = fieldDescriptor as Act.Framework.ComponentModel.DBFieldDescriptor;
            if (field == null) throw new System.ArgumentException("Not a field descriptor", "fieldDescriptor");
            if (field is Act.Framework.Contacts.ContactFieldDescriptor) return new ContactColumn(field.ColumnName, field.TableName ?? "Contact");
            return new CriteriaColumn(field.ColumnName, field.TableName ?? "Contact");
        }

        /// <summary>The criteria column of a field given by its table (TBL_CONTACT or the table's name) and its column
        /// (its real name, display name or alias).</summary>
        public CriteriaColumn GetCriteriaColumn(string tableName, string columnName, bool isRealName)
        {
            string table = tableName ?? "";
            if (table.StartsWith("TBL_", System.StringComparison.OrdinalIgnoreCase)) table = table.Substring(4);
            foreach (System.Data.DataTable t in framework.Store.Data.Tables)
                if (string.Equals(t.TableName, table, System.StringComparison.OrdinalIgnoreCase)) table = t.TableName;
            return new CriteriaColumn(FieldSchema.FindColumn(framework.Store, table, columnName) ?? columnName, table);
        }

        /// <summary>Reads the criteria of a saved query (.QRY, .CRY, .GRY, .ORY): an XML file whose elements carry
        /// Column, Operator (an OperatorEnum name), Value and, where given, LogicalOperator, LeftParens and RightParens.</summary>
        public Criteria[] LoadLookupCriteria(System.IO.Stream stream)
        {
            System.Xml.XmlDocument doc = new System.Xml.XmlDocument();
            try { doc.Load(stream); }
            catch (System.Xml.XmlException ex) { throw new LoadLookupException("The query file could not be read", ex); }
            System.Collections.Generic.List<Criteria> list = new System.Collections.Generic.List<Criteria>();
            foreach (System.Xml.XmlElement e in doc.SelectNodes("//*[@Column]"))
            {
                LogicalOperator logical = LogicalOperator.And;
                OperatorEnum op = OperatorEnum.EqualTo;
                if (e.HasAttribute("LogicalOperator")) logical = (LogicalOperator)System.Enum.Parse(typeof(LogicalOperator), e.GetAttribute("LogicalOperator"), true);
                if (e.HasAttribute("Operator")) op = (OperatorEnum)System.Enum.Parse(typeof(OperatorEnum), e.GetAttribute("Operator"), true);
                int left, right;
                int.TryParse(e.GetAttribute("LeftParens"), out left);
                int.TryParse(e.GetAttribute("RightParens"), out right);
                list.Add(new Criteria(logical, left, right, new CriteriaColumn(e.GetAttribute("Column")), op, e.GetAttribute("Value")));
            }
            return list.ToArray();
        }

        /// <summary>Writes criteria to a saved query (.QRY) in the form LoadLookupCriteria reads; a criterion made of a
        /// field and a text alone is written as Contains.</summary>
        public void SaveLookupCriteria(Criteria[] criteria, System.IO.Stream stream)
        {
            System.Xml.XmlDocument doc = new System.Xml.XmlDocument();
            System.Xml.XmlElement root = doc.CreateElement("lookup");
            doc.AppendChild(root);
            foreach (Criteria k in criteria ?? new Criteria[0])
            {
                System.Xml.XmlElement e = doc.CreateElement("criteria");
                e.SetAttribute("Column", k.FieldName ?? "");
                e.SetAttribute("Operator", (k.Column != null ? k.Operator : OperatorEnum.Contains).ToString());
                e.SetAttribute("Value", k.Value == null ? "" : k.Value.ToString());
                e.SetAttribute("LogicalOperator", k.LogicalOperator.ToString());
                e.SetAttribute("LeftParens", k.LeftParentheses.ToString());
                e.SetAttribute("RightParens", k.RightParentheses.ToString());
                root.AppendChild(e);
            }
            doc.Save(stream);
        }

        public ContactLookup LookupContactsReplace(Criteria[] criteria, bool includePrivate, bool includeUsers)
        {
            if (criteria == null) throw new CriteriaValidationException("A lookup needs criteria");
            return new ContactLookup(criteria, framework);
        }

        /// <summary>A lookup of the contacts whose annual event in one of these date fields falls from start to end.</summary>
        public AnnualEventLookup LookupAnnualEvent(System.Collections.ICollection fieldDescriptors, System.DateTime start, System.DateTime end)
        {
            if (fieldDescriptors == null) throw new System.ArgumentNullException("fieldDescriptors");
            return new AnnualEventLookup(framework, fieldDescriptors, start, end);
        }

        /// <summary>A lookup of just the contacts of the list.</summary>
        public ContactLookup LookupContacts(Act.Framework.Contacts.ContactList contacts)
        {
            return new ContactLookup(contacts, framework);
        }

        /// <summary>The contacts of the earlier lookup together with those that meet the criteria.</summary>
        public ContactLookup LookupContactsAppend(Criteria[] criteria, ContactLookup lookup)
        {
            System.Collections.Generic.List<Act.Framework.Contacts.Contact> all = new System.Collections.Generic.List<Act.Framework.Contacts.Contact>();
            foreach (Act.Framework.Contacts.Contact c in lookup.GetContacts()) all.Add(c);
            foreach (Act.Framework.Contacts.Contact c in new ContactLookup(criteria, framework).GetContacts())
                if (!all.Exists(x => x.ID == c.ID)) all.Add(c);
            return new ContactLookup(new Act.Framework.Contacts.ContactList(all), framework);
        }

        /// <summary>The contacts of the earlier lookup that also meet the criteria.</summary>
        public ContactLookup LookupContactsNarrow(Criteria[] criteria, ContactLookup lookup)
        {
            System.Collections.Generic.List<Act.Framework.Contacts.Contact> meet = new System.Collections.Generic.List<Act.Framework.Contacts.Contact>();
            System.Collections.Generic.List<Act.Framework.Contacts.Contact> matching = new System.Collections.Generic.List<Act.Framework.Contacts.Contact>();
            foreach (Act.Framework.Contacts.Contact c in new ContactLookup(criteria, framework).GetContacts()) matching.Add(c);
            foreach (Act.Framework.Contacts.Contact c in lookup.GetContacts())
                if (matching.Exists(x => x.ID == c.ID)) meet.Add(c);
            return new ContactLookup(new Act.Framework.Contacts.ContactList(meet), framework);
        }

        public CompanyLookup LookupCompaniesReplace(Criteria[] criteria) { return new CompanyLookup(criteria, framework); }

        public GroupLookup LookupGroupsReplace(Criteria[] criteria) { return new GroupLookup(criteria, framework); }

        public OpportunityLookup LookupOpportunitiesReplace(Criteria[] criteria) { return new OpportunityLookup(criteria, framework); }

        /// <summary>The records of the earlier lookup together with those that meet the criteria.</summary>
        public CompanyLookup LookupCompaniesAppend(Criteria[] criteria, CompanyLookup lookup) { return new CompanyLookup(criteria, framework, lookup, false); }

        public GroupLookup LookupGroupsAppend(Criteria[] criteria, GroupLookup lookup) { return new GroupLookup(criteria, framework, lookup, false); }

        /// <summary>The records of the earlier lookup that also meet the criteria.</summary>
        public OpportunityLookup LookupOpportunitiesNarrow(Criteria[] criteria, OpportunityLookup lookup) { return new OpportunityLookup(criteria, framework, lookup, true); }
    }
}
