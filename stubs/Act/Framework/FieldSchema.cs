// Part of the ACT! stand-in (no ACT! type of this name): the field definitions of the stand-in's
// database. Each table's columns are its fields; a row of the Field table (Table, Column, DisplayName,
// Alias, DataType) gives a field its display name, alias and ACT! data type. Fields defined at run time
// (FieldDescriptorManager.Save) add a column and a Field row and are kept in the data file.
using System;
using System.Collections.Generic;
using System.Data;
using Act.Framework.Database;

namespace Act.Framework
{
    internal static class FieldSchema
    {
        /// <summary>ACT!'s table name of a stand-in table: Contact -> TBL_CONTACT.</summary>
        internal static string TableName(string table) { return "TBL_" + table.ToUpperInvariant(); }

        /// <summary>The Field row that describes a column, or null.</summary>
        internal static DataRow Definition(DataStore store, string table, string column)
        {
            DataTable fields = store.Table("Field");
            if (fields == null) return null;
            foreach (DataRow r in fields.Rows)
                if (r.RowState != DataRowState.Deleted
                    && string.Equals(r["Table"] as string, table, StringComparison.OrdinalIgnoreCase)
                    && string.Equals(r["Column"] as string, column, StringComparison.OrdinalIgnoreCase))
                    return r;
            return null;
        }

        /// <summary>The fields (columns) of a table, less the record ID and the stand-in's link lists.</summary>
        internal static IEnumerable<string> Columns(DataStore store, string table)
        {
            DataTable t = store.Table(table);
            if (t == null) yield break;
            foreach (DataColumn c in t.Columns)
                if (c.ColumnName != "ID" && !c.ColumnName.EndsWith("IDs", StringComparison.Ordinal)) yield return c.ColumnName;
        }

        /// <summary>The column of a table that a name stands for: the column, its real name (TBL_X.COLUMN), display name or alias.</summary>
        internal static string FindColumn(DataStore store, string table, string name)
        {
            if (string.IsNullOrEmpty(name)) return null;
            string column = name.StartsWith(TableName(table) + ".", StringComparison.OrdinalIgnoreCase) ? name.Substring(TableName(table).Length + 1) : name;
            foreach (string c in Columns(store, table))
                if (string.Equals(c, column, StringComparison.OrdinalIgnoreCase)) return c;
            foreach (string c in Columns(store, table))
            {
                DataRow d = Definition(store, table, c);
                if (d != null && (string.Equals(d["DisplayName"] as string, name, StringComparison.OrdinalIgnoreCase)
                               || string.Equals(d["Alias"] as string, name, StringComparison.OrdinalIgnoreCase))) return c;
            }
            return null;
        }

        /// <summary>The ACT! data type of a column: its Field row's, else the one its values' type implies.</summary>
        internal static FieldDataType DataType(DataStore store, string table, string column)
        {
            DataRow d = Definition(store, table, column);
            FieldDataType t;
            if (d != null && d["DataType"] is string && Enum.TryParse((string)d["DataType"], true, out t)) return t;
            DataTable tbl = store.Table(table);
            Type type = tbl != null && tbl.Columns.Contains(column) ? tbl.Columns[column].DataType : typeof(string);
            if (type == typeof(DateTime)) return FieldDataType.DateTime;
            if (type == typeof(decimal)) return FieldDataType.Currency;
            if (type == typeof(bool)) return FieldDataType.YesNo;
            if (type == typeof(int) || type == typeof(long) || type == typeof(double)) return FieldDataType.Number;
            return FieldDataType.Character;
        }

        /// <summary>The .NET type of a field's values.</summary>
        internal static Type ValueType(FieldDataType type)
        {
            switch (type)
            {
                case FieldDataType.Date:
                case FieldDataType.DateTime:
                case FieldDataType.Time:
                case FieldDataType.AnnualEvent: return typeof(DateTime);
                case FieldDataType.Currency:
                case FieldDataType.Decimal: return typeof(decimal);
                case FieldDataType.Number: return typeof(double);
                case FieldDataType.YesNo:
                case FieldDataType.Boolean: return typeof(bool);
                default: return typeof(string);
            }
        }

        /// <summary>Adds a field to a table (a column and its Field row), or renames an existing one.</summary>
        internal static void Define(DataStore store, string table, string column, string displayName, FieldDataType type)
        {
            DataTable t = store.Table(table);
            if (!t.Columns.Contains(column)) t.Columns.Add(column, ValueType(type));
            DataRow d = Definition(store, table, column);
            if (d == null)
            {
                d = store.Table("Field").NewRow();
                d["ID"] = Guid.NewGuid();
                d["Table"] = table;
                d["Column"] = column;
                store.Table("Field").Rows.Add(d);
            }
            d["DisplayName"] = displayName;
            d["DataType"] = type.ToString();
            store.Save();
        }
    }
}
