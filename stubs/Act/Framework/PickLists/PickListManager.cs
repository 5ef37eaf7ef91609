// Stands in for Act.Framework.PickLists.PickListManager (outside code that can't be had): the pick lists of the
// database. A list is the rows of the data file's PickList table with its Name (Name, Item columns, in file
// order); a field has the list its Field-table row names in a PickList column.
using System;
using System.Collections.Generic;
using System.Data;
using Act.Framework.ComponentModel;

namespace Act.Framework.PickLists
{
    public class PickListManager
    {
        private readonly ActFramework framework;

        internal PickListManager(ActFramework framework) { this.framework = framework; }

        /// <summary>The pick list of that name, or null when the database has none of that name.</summary>
        public PickList GetPickList(string name)
        {
            DataTable table = framework.Store == null || string.IsNullOrEmpty(name) ? null : framework.Store.Table("PickList");
            if (table == null || !table.Columns.Contains("Name") || !table.Columns.Contains("Item"))
                return null;
            List<string> items = new List<string>();
            bool found = false;
            foreach (DataRow row in table.Rows)
            {
                if (!string.Equals(row["Name"] as string, name, StringComparison.OrdinalIgnoreCase))
                    continue;
                found = true;
                string item = row["Item"] as string;
                if (!string.IsNullOrEmpty(item))
                    items.Add(item);
            }
            return found ? new PickList(name, items.ToArray()) : null;
        }

        /// <summary>The pick list bound to the field, or null when the field has none.</summary>
        public PickList GetPickList(DBFieldDescriptor field)
        {
            if (field == null || field.Store == null)
                return null;
            DataRow definition = FieldSchema.Definition(field.Store, field.StoreTable, field.StoreColumn);
            string name = definition == null || !definition.Table.Columns.Contains("PickList") ? null : definition["PickList"] as string;
            return GetPickList(name);
        }
    }
}
