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

        internal FieldDescriptorManager(ActFramework framework) { this.framework = framework; }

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
            FieldSchema.Define(framework.Store, TableOf(field.RecordType), field.Name, field.DisplayName ?? field.Name, field.ACTFieldType);
        }

        /// <summary>The fields of a record type: its table's columns, with the display name, data type, length
        /// and pick list their Field rows give.</summary>
        public FieldDescriptorCollection GetFields(RecordType recordType)
        {
            string table = TableOf(recordType);
            var all = new System.Collections.Generic.List<FieldDescriptor>();
            if (framework != null && framework.Store != null)
                foreach (string column in FieldSchema.Columns(framework.Store, table))
                {
                    System.Data.DataRow d = FieldSchema.Definition(framework.Store, table, column);
                    string display = d == null ? null : d["DisplayName"] as string;
                    var field = new FieldDescriptor(column, string.IsNullOrEmpty(display) ? column : display, recordType, FieldSchema.DataType(framework.Store, table, column));
                    if (d != null && d.Table.Columns.Contains("Length") && !(d["Length"] is DBNull))
                        field.Attributes[FieldProperty.Length] = new LengthAttribute(Convert.ToInt32(d["Length"]));
                    if (d != null && d.Table.Columns.Contains("PickList") && !string.IsNullOrEmpty(d["PickList"] as string))
                    {
                        Act.Framework.PickLists.PickList list = framework.PickLists.GetPickList((string)d["PickList"]);
                        if (list != null) field.Attributes[FieldProperty.PickList] = new PickListAttribute(list, false, false, false, false);
                    }
                    all.Add(field);
                }
            return new FieldDescriptorCollection(all);
        }

        /// <summary>Tells the listeners the schema changed, unless notification is suspended.</summary>
        public void RefreshSchema()
        {
            if (!DescriptorBaseManager.IsNotificationSuspended && SchemaRefreshed != null) SchemaRefreshed(this, EventArgs.Empty);
        }
    }
}
