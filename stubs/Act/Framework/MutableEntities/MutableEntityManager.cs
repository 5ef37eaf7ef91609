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

        /// <summary>Deletes the record from the database (one never written has nothing to delete).</summary>
        public void DeleteMutableEntity(MutableEntity entity)
        {
            if (entity == null) throw new System.ArgumentNullException("entity");
            if (entity.Record.Row != null) entity.Record.Delete();
        }

        /// <summary>The fields of the manager's table whose data type is one of the types.</summary>
        public DBFieldDescriptor[] GetFieldDescriptors(Act.Framework.Database.FieldDataType[] fieldTypes)
        {
            System.Collections.Generic.List<DBFieldDescriptor> found = new System.Collections.Generic.List<DBFieldDescriptor>();
            foreach (DBFieldDescriptor f in FieldDescriptors())
                if (fieldTypes == null || System.Array.IndexOf(fieldTypes, f.ACTFieldType) >= 0) found.Add(f);
            return found.ToArray();
        }

        /// <summary>The field of the name (a real name TBL_X.COLUMN or the column, a display name or an alias); Nothing when
        /// the table has none.</summary>
        public MutableEntityFieldDescriptor GetMutableEntityFieldDescriptor(string name)
        {
            if (name == null) return null;
            string column = name.Substring(name.LastIndexOf('.') + 1);
            foreach (DBFieldDescriptor f in FieldDescriptors())
                if (string.Equals(f.ColumnName, column, System.StringComparison.OrdinalIgnoreCase) || string.Equals(f.Name, name, System.StringComparison.OrdinalIgnoreCase)
                    || string.Equals(f.DisplayName, name, System.StringComparison.OrdinalIgnoreCase) || string.Equals(f.Alias, name, System.StringComparison.OrdinalIgnoreCase))
                    return f as MutableEntityFieldDescriptor;
            return null;
        }

        /// <summary>The field of the name, read as the name type says (a display name, else a real name).</summary>
        public MutableEntityFieldDescriptor GetMutableEntityFieldDescriptor(string name, FieldNameType nameType)
        {
            if (nameType != FieldNameType.DisplayName) return GetMutableEntityFieldDescriptor(name);
            foreach (DBFieldDescriptor f in FieldDescriptors())
                if (string.Equals(f.DisplayName, name, System.StringComparison.OrdinalIgnoreCase)) return f as MutableEntityFieldDescriptor;
            return null;
        }

        /// <summary>The field of the real name (TBL_X.COLUMN or the column); an error when there is none and throwIfNotFound.</summary>
        public MutableEntityFieldDescriptor GetMutableEntityFieldDescriptor(string realName, bool throwIfNotFound)
        {
            MutableEntityFieldDescriptor f = GetMutableEntityFieldDescriptor(realName);
            if (f == null && throwIfNotFound) throw new System.ArgumentException("No field " + realName, "realName");
            return f;
        }

        /// <summary>The manager's fields (each manager returns its own descriptors).</summary>
        protected abstract DBFieldDescriptor[] FieldDescriptors();
    }
}
