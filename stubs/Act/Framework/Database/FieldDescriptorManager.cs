// Stands in for Act.Framework.Database.FieldDescriptorManager (ActFramework.Fields): defines fields of
// the schema. Save adds the field to its table of the stand-in's database (a column, with its display
// name and data type in the Field table) and writes the data file.
using System;

namespace Act.Framework.Database
{
    public class FieldDescriptorManager
    {
        private readonly ActFramework framework;

        public FieldDescriptorManager() { }

        /// <summary>The manager of the schema of this framework's database (ActFramework.Fields is one).</summary>
        public FieldDescriptorManager(ActFramework framework) { this.framework = framework; }

        /// <summary>Raised when the schema was refreshed after changes.</summary>
        public event EventHandler SchemaRefreshed;

        /// <summary>The table of the stand-in's database that holds records of a record type.</summary>
        internal static string TableOf(RecordType recordType)
        {
            switch (recordType)
            {
                case RecordType.Contact: return "Contact";
                case RecordType.Company: return "Company";
                case RecordType.Group: return "Group";
                case RecordType.Opportunity: return "Opportunity";
                default: throw new NotSupportedException("The stand-in defines no fields for " + recordType + " records.");
            }
        }

        /// <summary>Defines the field in the schema; the database must be locked, as ACT! asks.</summary>
        public void Save(FieldDescriptor field)
        {
            if (field == null) throw new ArgumentNullException("field");
            if (string.IsNullOrEmpty(field.Name)) throw new ArgumentException("A field needs a name.", "field");
            if (!framework.Database.IsLocked) throw new InvalidOperationException("Lock the database before changing its schema.");
            FieldSchema.Define(framework.Store, TableOf(field), field.Name, field.DisplayName ?? field.Name, field.ACTFieldType);
            field.MarkSaved();
        }

        /// <summary>Changes a field's data type (the byte value of a FieldDataType): its values are converted to the new
        /// type's values where they can be (the others are emptied) and its Field row takes the type.</summary>
        public void Convert(FieldDescriptor field, byte newType)
        {
            if (field == null) throw new ArgumentNullException("field");
            if (!framework.Database.IsLocked) throw new InvalidOperationException("Lock the database before changing its schema.");
            FieldDataType type = (FieldDataType)newType;
            System.Data.DataTable t = framework.Store.Table(TableOf(field));
            if (t != null && t.Columns.Contains(field.Name))
            {
                Type valueType = FieldSchema.ValueType(type);
                System.Data.DataColumn old = t.Columns[field.Name];
                if (old.DataType != valueType)
                {
                    int ordinal = old.Ordinal;
                    old.ColumnName = field.Name + "~old";
                    System.Data.DataColumn column = t.Columns.Add(field.Name, valueType);
                    column.SetOrdinal(ordinal);
                    foreach (System.Data.DataRow r in t.Rows)
                    {
                        if (r.RowState == System.Data.DataRowState.Deleted || r[old] is DBNull) continue;
                        try { r[column] = System.Convert.ChangeType(r[old], valueType, System.Globalization.CultureInfo.InvariantCulture); }
                        catch (FormatException) { }
                        catch (InvalidCastException) { }
                        catch (OverflowException) { }
                    }
                    t.Columns.Remove(old);
                }
            }
            field.ACTFieldType = type;
            FieldSchema.Define(framework.Store, TableOf(field), field.Name, field.DisplayName ?? field.Name, type);
            field.MarkSaved();
        }

        /// <summary>The table of the field: its custom entity's, else its record type's.</summary>
        private static string TableOf(FieldDescriptor field)
        {
            return field.EntityDescriptor != null ? field.EntityDescriptor.Name : TableOf(field.RecordType);
        }

        /// <summary>Deletes the field from the schema (its column, values and Field row); the database must be locked.</summary>
        public void Delete(FieldDescriptor field)
        {
            if (field == null) throw new ArgumentNullException("field");
            if (!framework.Database.IsLocked) throw new InvalidOperationException("Lock the database before changing its schema.");
            string table = TableOf(field);
            System.Data.DataTable t = framework.Store.Table(table);
            string column = t == null ? null : FieldSchema.FindColumn(framework.Store, table, field.Name);
            if (column == null) throw new ArgumentException("No field " + field.Name + " in " + table, "field");
            System.Data.DataRow d = FieldSchema.Definition(framework.Store, table, column);
            if (d != null) d.Delete();
            t.Columns.Remove(column);
            framework.Store.Save();
        }

        /// <summary>The fields of a record type: its table's columns, with the display name, data type, length
        /// and pick list their Field rows give.</summary>
        public FieldDescriptorCollection GetFields(RecordType recordType) { return GetFields(TableOf(recordType), recordType); }

        /// <summary>The fields of a custom table, as GetFields of a record type.</summary>
        public FieldDescriptorCollection GetFields(Act.Framework.CustomEntities.CustomEntityDescriptor entity)
        {
            return GetFields(entity.Name, RecordType.CustomEntity);
        }

        /// <summary>The fields of a custom table the logged-on user may see (Accessible), or all of them.</summary>
        public FieldDescriptorCollection GetFields(Act.Framework.CustomEntities.CustomEntityDescriptor entity, FieldDescriptorAccess access)
        {
            FieldDescriptorCollection all = GetFields(entity);
            if (access != FieldDescriptorAccess.Accessible || framework.CurrentUser == null) return all;
            var visible = new System.Collections.Generic.List<FieldDescriptor>();
            foreach (FieldDescriptor f in all)
                if ((GetSecurity(f, "User", framework.CurrentUser.Name) ?? SecurityGetDefaultAccess(f)) != FieldSecurityAccessEnum.NoAccess) visible.Add(f);
            return new FieldDescriptorCollection(visible);
        }

        private FieldDescriptorCollection GetFields(string table, RecordType recordType)
        {
            var all = new System.Collections.Generic.List<FieldDescriptor>();
            if (framework != null && framework.Store != null)
                foreach (string column in FieldSchema.Columns(framework.Store, table))
                {
                    System.Data.DataRow d = FieldSchema.Definition(framework.Store, table, column);
                    string display = d == null ? null : d["DisplayName"] as string;
                    var field = new FieldDescriptor(column, string.IsNullOrEmpty(display) ? column : display, recordType, FieldSchema.DataType(framework.Store, table, column));
                    if (d != null && !string.IsNullOrEmpty(d["Alias"] as string)) field.Alias = (string)d["Alias"];
                    else if (recordType == RecordType.CustomEntity) field.Alias = field.DisplayName;  // a custom field's display name is also its alias
                    if (d != null && d.Table.Columns.Contains("Length") && !(d["Length"] is DBNull))
                        field.Attributes[FieldProperty.Length] = new LengthAttribute(System.Convert.ToInt32(d["Length"]));
                    if (d != null && d.Table.Columns.Contains("PickList") && !string.IsNullOrEmpty(d["PickList"] as string))
                    {
                        Act.Framework.PickLists.PickList list = framework.PickLists.GetPickList((string)d["PickList"]);
                        if (list != null) field.Attributes[FieldProperty.PickList] = new PickListAttribute(list, false, false, false, false);
                    }
                    field.MarkSaved();
                    all.Add(field);
                }
            return new FieldDescriptorCollection(all);
        }

        // Field security. The stand-in keeps it in the data file's FieldSecurity table: one row per field and
        // user or team (Kind "Default", "User" or "Team") with its access; a user or team without a row has the
        // field's default (full access when none is set). Teams are the rows of the data file's Team table.
        private System.Data.DataTable SecurityTable()
        {
            System.Data.DataTable t = framework.Store.Table("FieldSecurity");
            if (t != null) return t;
            t = framework.Store.Data.Tables.Add("FieldSecurity");
            foreach (string c in new[] { "Field", "Kind", "Name", "Access" }) t.Columns.Add(c);
            framework.Store.ReadRows(t);
            return t;
        }

        private static string Key(FieldDescriptor field) { return field.EntityName + "." + field.Name; }

        private System.Data.DataRow SecurityRow(FieldDescriptor field, string kind, string name)
        {
            foreach (System.Data.DataRow r in SecurityTable().Rows)
                if (r.RowState != System.Data.DataRowState.Deleted && (string)r["Field"] == Key(field) && (string)r["Kind"] == kind && string.Equals(r["Name"] as string, name, StringComparison.OrdinalIgnoreCase)) return r;
            return null;
        }

        private void SetSecurity(FieldDescriptor field, string kind, string name, FieldSecurityAccessEnum? access)
        {
            System.Data.DataRow r = SecurityRow(field, kind, name);
            if (access == null) { if (r != null) r.Delete(); }
            else if (r != null) r["Access"] = access.Value.ToString();
            else SecurityTable().Rows.Add(Key(field), kind, name, access.Value.ToString());
            framework.Store.Save();
        }

        private FieldSecurityAccessEnum? GetSecurity(FieldDescriptor field, string kind, string name)
        {
            System.Data.DataRow r = SecurityRow(field, kind, name);
            return r == null ? (FieldSecurityAccessEnum?)null : (FieldSecurityAccessEnum)Enum.Parse(typeof(FieldSecurityAccessEnum), (string)r["Access"]);
        }

        /// <summary>The field's access for users and teams with no setting of their own.</summary>
        public FieldSecurityAccessEnum SecurityGetDefaultAccess(FieldDescriptor field)
        {
            return GetSecurity(field, "Default", "") ?? FieldSecurityAccessEnum.FullAccess;
        }

        public void SecuritySetDefaultAccess(FieldDescriptor field, FieldSecurityAccessEnum access)
        {
            SetSecurity(field, "Default", "", access);
        }

        private string[] TeamNames()
        {
            var names = new System.Collections.Generic.List<string>();
            System.Data.DataTable teams = framework.Store.Table("Team");
            if (teams != null && teams.Columns.Contains("Name"))
                foreach (System.Data.DataRow r in teams.Rows) if (r.RowState != System.Data.DataRowState.Deleted) names.Add(r["Name"] as string);
            return names.ToArray();
        }

        /// <summary>Each team's access to the field.</summary>
        public FieldSecurityAccessListItem[] SecurityGetTeams(FieldDescriptor field)
        {
            var items = new System.Collections.Generic.List<FieldSecurityAccessListItem>();
            foreach (string team in TeamNames())
            {
                FieldSecurityAccessEnum? own = GetSecurity(field, "Team", team);
                items.Add(new FieldSecurityAccessListItem(team, own ?? SecurityGetDefaultAccess(field), own == null ? FieldSecurityPermissionEnum.DefaultPermission : FieldSecurityPermissionEnum.TeamPermission));
            }
            return items.ToArray();
        }

        /// <summary>Each user's access to the field: the user's own setting, else the default.</summary>
        public FieldSecurityAccessListItem[] SecurityGetUsers(FieldDescriptor field)
        {
            var items = new System.Collections.Generic.List<FieldSecurityAccessListItem>();
            foreach (Act.Framework.Users.User user in framework.Users.Users)
            {
                FieldSecurityAccessEnum? own = GetSecurity(field, "User", user.Name);
                items.Add(new FieldSecurityAccessListItem(user.Name, own ?? SecurityGetDefaultAccess(field), own == null ? FieldSecurityPermissionEnum.DefaultPermission : FieldSecurityPermissionEnum.UserPermission));
            }
            return items.ToArray();
        }

        /// <summary>Saves the access of the items given as the users' own settings.</summary>
        public void SecuritySetUsers(FieldDescriptor field, FieldSecurityAccessListItem[] items)
        {
            if (items != null) foreach (FieldSecurityAccessListItem i in items) if (i != null) SetSecurity(field, "User", i.Name, i.Access);
        }

        public void SecuritySetTeams(FieldDescriptor field, FieldSecurityAccessListItem[] items)
        {
            if (items != null) foreach (FieldSecurityAccessListItem i in items) if (i != null) SetSecurity(field, "Team", i.Name, i.Access);
        }

        /// <summary>Drops the users' own settings: they get the field's default again.</summary>
        public void SecurityResetUsers(FieldDescriptor field, FieldSecurityAccessListItem[] items)
        {
            if (items != null) foreach (FieldSecurityAccessListItem i in items) if (i != null) SetSecurity(field, "User", i.Name, null);
        }

        public void SecurityResetTeams(FieldDescriptor field, FieldSecurityAccessListItem[] items)
        {
            if (items != null) foreach (FieldSecurityAccessListItem i in items) if (i != null) SetSecurity(field, "Team", i.Name, null);
        }

        /// <summary>Tells the listeners the schema changed, unless notification is suspended.</summary>
        public void RefreshSchema()
        {
            if (!DescriptorBaseManager.IsNotificationSuspended && SchemaRefreshed != null) SchemaRefreshed(this, EventArgs.Empty);
        }

        /// <summary>Tells the listeners the schema changed; the flag (ACT!'s "refresh the cached descriptors") changes
        /// nothing in the stand-in, which reads the schema from the database on each call.</summary>
        public void RefreshSchema(bool refreshCache) { RefreshSchema(); }
    }
}
