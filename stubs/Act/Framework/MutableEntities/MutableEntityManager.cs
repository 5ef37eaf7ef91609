// Stands in for Act.Framework.MutableEntities.MutableEntityManager: the common base of the managers of
// records with fields (contacts, companies, groups, opportunities, custom tables), through which callers
// read a manager's fields without knowing its kind.
using Act.Framework.ComponentModel;

namespace Act.Framework.MutableEntities
{
    public abstract class MutableEntityManager
    {
        /// <summary>The fields of the manager's table, as the manager's own GetFieldDescriptors.</summary>
        public DBFieldDescriptor[] GetFieldDescriptors() { return FieldDescriptors(); }

        /// <summary>The manager's fields (each manager returns its own descriptors).</summary>
        protected abstract DBFieldDescriptor[] FieldDescriptors();
    }
}
