// Stands in for Act.Framework.PickLists.PickListManager (outside code that can't be had): the pick lists of the
// database. A list is the rows of the data file's PickList table with its Name (Name, Item, Description columns,
// in file order; the table is made on first use); a field has the list its Field-table row names in a PickList column.
using System;
using System.Collections.Generic;
using System.Data;
using Act.Framework.ComponentModel;

namespace Act.Framework.PickLists
{
    public class PickListManager
    {
        internal const string Table = "PickList";
        private readonly ActFramework framework;

        internal PickListManager(ActFramework framework) { this.framework = framework; }

        /// <summary>The PickList table; made (and filled from the data file) on first use.</summary>
        private DataTable Rows()
        {
            DataStore store = framework.Store;
            if (store == null) return null;
            DataTable t = store.Table(Table);
            if (t != null) return t;
            t = store.Data.Tables.Add(Table);
            t.Columns.Add("ID", typeof(Guid));
            t.Columns.Add("Name");
            t.Columns.Add("Item");
            t.Columns.Add("Description");
            store.ReadRows(t);
            return t;
        }

        /// <summary>The pick list of that name, or null when the database has none of that name.</summary>
        public PickList GetPickList(string name)
        {
            DataTable table = string.IsNullOrEmpty(name) ? null : Rows();
            if (table == null) return null;
            PickList list = null;
            foreach (DataRow row in table.Rows)
            {
                if (row.RowState == DataRowState.Deleted || !string.Equals(row["Name"] as string, name, StringComparison.OrdinalIgnoreCase))
                    continue;
                if (list == null) list = new PickList(PickListType.Text, (string)row["Name"], null);
                string item = row["Item"] as string;
                if (!string.IsNullOrEmpty(item))
                    list.Items.Add(new PickListItem(item, row["Description"] as string));
            }
            return list;
        }

        /// <summary>The pick list of that ID, or null when the database has none.</summary>
        public PickList GetPickList(System.Guid id)
        {
            DataTable table = id == System.Guid.Empty ? null : Rows();
            if (table == null) return null;
            foreach (DataRow row in table.Rows)
                if (row.RowState != DataRowState.Deleted && PickList.IdOf(row["Name"] as string) == id) return GetPickList((string)row["Name"]);
            return null;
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

        /// <summary>The pick list bound to the field, or null when the field has none.</summary>
        public PickList GetPickLists(DBFieldDescriptor field) { return GetPickList(field); }

        /// <summary>All pick lists of the database, in the order of their first entry.</summary>
        public PickListCollection GetPickLists()
        {
            List<PickList> lists = new List<PickList>();
            DataTable table = Rows();
            if (table != null)
            {
                List<string> names = new List<string>();
                foreach (DataRow row in table.Rows)
                {
                    string name = row.RowState == DataRowState.Deleted ? null : row["Name"] as string;
                    if (!string.IsNullOrEmpty(name) && !names.Exists(n => string.Equals(n, name, StringComparison.OrdinalIgnoreCase)))
                        names.Add(name);
                }
                foreach (string name in names) lists.Add(GetPickList(name));
            }
            return new PickListCollection(this, lists);
        }

        /// <summary>A new, empty pick list; UpdatePickList writes it to the database.</summary>
        public PickList CreatePickList(PickListType type, string name, string description, bool isEditable, bool option)
        {
            return new PickList(type, name, description) { IsEditable = isEditable };
        }

        /// <summary>Drops cached lists: the stand-in reads every list from the database on each call, so none are kept.</summary>
        public void RefreshAllPickLists() { }

        /// <summary>Writes the list's entries to the database, in place of the ones stored under its name.</summary>
        public void UpdatePickList(PickList pickList)
        {
            DataTable table = Rows();
            if (pickList == null || string.IsNullOrEmpty(pickList.Name) || table == null) return;
            foreach (DataRow row in table.Select())
                if (string.Equals(row["Name"] as string, pickList.Name, StringComparison.OrdinalIgnoreCase)) row.Delete();
            if (pickList.Items.Count == 0)
                table.Rows.Add(Guid.NewGuid(), pickList.Name, null, null);
            foreach (PickListItem item in pickList.Items)
                table.Rows.Add(Guid.NewGuid(), pickList.Name, item.ToString(), item.Description);
            framework.Store.Save();
        }
    }
}
