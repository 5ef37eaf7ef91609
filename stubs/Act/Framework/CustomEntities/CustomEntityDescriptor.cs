// Stands in for Act.Framework.CustomEntities.CustomEntityDescriptor: a custom table of the database (its name and the
// kinds of record its records attach to).
namespace Act.Framework.CustomEntities
{
    public class CustomEntityDescriptor
    {
        internal readonly Record Definition;
        internal CustomEntityDescriptor(Record definition) { Definition = definition; }

        /// <summary>The table's name (its records' table in the stand-in).</summary>
        public string Name { get { return Definition.Get<string>("Name", ""); } }
        public string DisplayName { get { return Definition.Get<string>("DisplayName", Name); } }
        /// <summary>The parents its records attach to, as flags: contact 1, group 2, company 4, opportunity 8.</summary>
        public int ParentEntity { get { return Definition.Get<int>("ParentEntity", 0); } }

        /// <summary>The table's description (empty when it has none).</summary>
        public string Description { get { return Definition.Get<string>("Description", ""); } }

        /// <summary>The kind of custom table: the stand-in's custom tables are all sub-tables of the main records.</summary>
        public CustomEntityType EntityType { get { return CustomEntityType.CustomSubEntity; } }

        public override string ToString() { return DisplayName; }

        /// <summary>The ParentEntity flags by name (the values of ParentEntity).</summary>
        [System.Flags]
        public enum ParentEntityEnum
        {
            None = 0,
            Contact = 1,
            Group = 2,
            Company = 4,
            Opportunity = 8
        }
    }
}
