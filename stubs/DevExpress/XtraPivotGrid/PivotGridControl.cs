// Stands in for DevExpress.XtraPivotGrid.PivotGridControl (outside code that can't be had): the type that the project's declarations name.
// It shows its pivot as a read-only table: a row for each combination of the row-area fields' values, a column for each
// combination of the column-area fields' values (dates of a DateMonth field by month) and each data field, its cells the
// data fields' summaries of the records there, with grand totals.
namespace DevExpress.XtraPivotGrid
{
    public class PivotGridControl : System.Windows.Forms.Control, System.ComponentModel.ISupportInitialize
    {
        public PivotGridControl() { Fields = new PivotGridFieldCollection(); }

        /// <summary>The data the pivot summarises (a DataSet, DataTable or list); kept as set, and shown.</summary>
        public object DataSource
        {
            get { return dataSource; }
            set { dataSource = value; ShowPivot(); }
        }
        private object dataSource;

        /// <summary>Shows the pivot anew (its fields may have changed) and redraws it.</summary>
        public override void Refresh() { ShowPivot(); base.Refresh(); }

        private System.Windows.Forms.DataGridView cells;

        // The pivot of the data source's records over the fields, as a table in the grid the control shows.
        private void ShowPivot()
        {
            if (cells == null)
            {
                cells = new System.Windows.Forms.DataGridView { Name = "cells", Dock = System.Windows.Forms.DockStyle.Fill, ReadOnly = true, AllowUserToAddRows = false, AllowUserToDeleteRows = false, RowHeadersVisible = false, BackgroundColor = System.Drawing.SystemColors.Window };
                Controls.Add(cells);
            }
            System.Data.DataTable table = DataTable();
            var rowFields = GetFieldsByArea(PivotArea.RowArea);
            var columnFields = GetFieldsByArea(PivotArea.ColumnArea);
            var dataFields = GetFieldsByArea(PivotArea.DataArea);
            var records = new System.Collections.Generic.List<System.Data.DataRow>();
            if (table != null) foreach (System.Data.DataRow r in table.Rows) records.Add(r);
            var rowKeys = Keys(records, rowFields);
            var columnKeys = Keys(records, columnFields);
            var shown = new System.Data.DataTable("Pivot");
            foreach (PivotGridField f in rowFields) shown.Columns.Add(f.Caption ?? f.FieldName);
            foreach (string[] column in columnKeys.Values)
                foreach (PivotGridField d in dataFields)
                    shown.Columns.Add(UniqueName(shown, string.Join(" | ", columnFields.Count == 0 || dataFields.Count > 1 ? new System.Collections.Generic.List<string>(column) { d.Caption ?? d.FieldName }.ToArray() : column)));
            if (columnFields.Count > 0)
                foreach (PivotGridField d in dataFields) shown.Columns.Add(UniqueName(shown, "Grand Total" + (dataFields.Count > 1 ? " | " + (d.Caption ?? d.FieldName) : "")));
            var lines = new System.Collections.Generic.List<string>(rowKeys.Keys);
            if (rowFields.Count > 0) lines.Add(null);
            foreach (string line in lines)
            {
                var inRow = line == null ? records : records.FindAll(r => Key(r, rowFields) == line);
                var values = new System.Collections.Generic.List<object>();
                for (int i = 0; i < rowFields.Count; i++) values.Add(line == null ? (i == 0 ? "Grand Total" : "") : rowKeys[line][i]);
                foreach (string column in columnKeys.Keys)
                    foreach (PivotGridField d in dataFields) values.Add(Summary(inRow.FindAll(r => Key(r, columnFields) == column), d));
                if (columnFields.Count > 0)
                    foreach (PivotGridField d in dataFields) values.Add(Summary(inRow, d));
                shown.Rows.Add(values.ToArray());
            }
            cells.DataSource = shown;
        }

        // The distinct combinations of the fields' shown values in the records, in the order of their values.
        private static System.Collections.Generic.SortedDictionary<string, string[]> Keys(System.Collections.Generic.List<System.Data.DataRow> records, System.Collections.Generic.List<PivotGridField> fields)
        {
            var keys = new System.Collections.Generic.SortedDictionary<string, string[]>(System.StringComparer.Ordinal);
            foreach (System.Data.DataRow r in records)
            {
                string key = Key(r, fields);
                if (!keys.ContainsKey(key)) keys[key] = fields.ConvertAll(f => Shown(r, f)).ToArray();
            }
            if (keys.Count == 0 && fields.Count == 0) keys[""] = new string[0];
            return keys;
        }

        // A sortable key of the record's values of the fields (a date by its month where the field groups by month).
        private static string Key(System.Data.DataRow r, System.Collections.Generic.List<PivotGridField> fields)
        {
            return string.Join("\u0001", fields.ConvertAll(f =>
            {
                object v = Value(r, f);
                if (v is System.DateTime) return f.GroupInterval == PivotGroupInterval.DateMonth ? ((System.DateTime)v).Month.ToString("00") : ((System.DateTime)v).ToString("s");
                if (System.Convert.GetTypeCode(v) >= System.TypeCode.SByte && System.Convert.GetTypeCode(v) <= System.TypeCode.Decimal) return System.Convert.ToDecimal(v).ToString("0000000000000000.########", System.Globalization.CultureInfo.InvariantCulture);
                return System.Convert.ToString(v);
            }).ToArray());
        }

        // The record's value of a field as the pivot shows it (a month's name where the field groups dates by month).
        private static string Shown(System.Data.DataRow r, PivotGridField f)
        {
            object v = Value(r, f);
            if (v is System.DateTime && f.GroupInterval == PivotGroupInterval.DateMonth) return ((System.DateTime)v).ToString("MMMM");
            return System.Convert.ToString(v);
        }

        private static object Value(System.Data.DataRow r, PivotGridField f)
        {
            if (f.FieldName == null || !r.Table.Columns.Contains(f.FieldName) || r.IsNull(f.FieldName)) return null;
            object v = r[f.FieldName];
            System.DateTime d;
            if (v is string && f.GroupInterval == PivotGroupInterval.DateMonth && System.DateTime.TryParse((string)v, System.Globalization.CultureInfo.InvariantCulture, System.Globalization.DateTimeStyles.None, out d)) return d;
            return v;
        }

        // The field's summary of the records: the number of their values, or their sum; nothing where they have no value.
        private static object Summary(System.Collections.Generic.List<System.Data.DataRow> records, PivotGridField f)
        {
            var values = records.ConvertAll(r => Value(r, f)).FindAll(v => v != null);
            if (values.Count == 0) return null;
            if (f.SummaryType == DevExpress.Data.PivotGrid.PivotSummaryType.Count) return values.Count;
            decimal sum = 0;
            foreach (object v in values) { decimal n; if (decimal.TryParse(System.Convert.ToString(v, System.Globalization.CultureInfo.InvariantCulture), System.Globalization.NumberStyles.Any, System.Globalization.CultureInfo.InvariantCulture, out n)) sum += n; }
            return sum;
        }

        private static string UniqueName(System.Data.DataTable table, string name)
        {
            string unique = name == "" ? " " : name;
            for (int i = 2; table.Columns.Contains(unique); i++) unique = name + " (" + i + ")";
            return unique;
        }

        /// <summary>Raised to let the code draw a row or column header cell itself.</summary>
        public event System.EventHandler<PivotCustomDrawFieldValueEventArgs> CustomDrawFieldValue;

        /// <summary>Raised when a field is moved to another area.</summary>
        public event System.EventHandler<PivotFieldEventArgs> FieldAreaChanged;

        /// <summary>Moves a field to an area, raising FieldAreaChanged when the area changes.</summary>
        public void SetFieldArea(PivotGridField field, PivotArea area)
        {
            if (field == null || field.Area == area) return;
            field.Area = area;
            ShowPivot();
            FieldAreaChanged?.Invoke(this, new PivotFieldEventArgs(field));
        }

        protected virtual void OnCustomDrawFieldValue(PivotCustomDrawFieldValueEventArgs e) { CustomDrawFieldValue?.Invoke(this, e); }
        /// <summary>The fields, each in its area (row, column, data, filter).</summary>
        public PivotGridFieldCollection Fields { get; private set; }
        public PivotGridAppearances Appearance { get; } = new PivotGridAppearances();
        public DevExpress.LookAndFeel.UserLookAndFeel LookAndFeel { get; } = new DevExpress.LookAndFeel.UserLookAndFeel();
        public PivotGridOptionsView OptionsView { get; } = new PivotGridOptionsView();

        public DevExpress.XtraEditors.Controls.BorderStyles BorderStyle { get; set; }

        /// <summary>The stand-in draws and prints no pivot tables: no print preview.</summary>
        public bool IsPrintingAvailable { get { return false; } }

        public void ShowPrintPreview() { throw new System.NotSupportedException("The pivot grid stand-in has no print preview."); }

        /// <summary>The grid as it shows on screen, as a PNG image.</summary>
        public void ExportToImage(string path)
        {
            using (var bmp = new System.Drawing.Bitmap(System.Math.Max(Width, 1), System.Math.Max(Height, 1)))
            {
                DrawToBitmap(bmp, new System.Drawing.Rectangle(0, 0, bmp.Width, bmp.Height));
                bmp.Save(path, System.Drawing.Imaging.ImageFormat.Png);
            }
        }

        /// <summary>The data source's rows of the grid's fields as an HTML table.</summary>
        public void ExportToHtml(string path) { System.IO.File.WriteAllText(path, DataHtml(), System.Text.Encoding.UTF8); }

        public void ExportToMht(string path)
        {
            System.IO.File.WriteAllText(path, "MIME-Version: 1.0\r\nContent-Type: text/html; charset=\"utf-8\"\r\n\r\n" + DataHtml(), System.Text.Encoding.UTF8);
        }

        /// <summary>The data as a rich-text table (one line a row, cells by tabs).</summary>
        public void ExportToRtf(string path)
        {
            var sb = new System.Text.StringBuilder("{\\rtf1\\ansi ");
            foreach (string[] row in DataRows()) sb.Append(string.Join("\\tab ", System.Array.ConvertAll(row, s => s.Replace("\\", "\\\\").Replace("{", "\\{").Replace("}", "\\}")))).Append("\\par ");
            System.IO.File.WriteAllText(path, sb.Append("}").ToString());
        }

        public void ExportToPdf(string path) { throw new System.NotSupportedException("The pivot grid stand-in writes no PDF."); }
        public void ExportToXls(string path) { throw new System.NotSupportedException("The pivot grid stand-in writes no Excel file."); }
        public void ExportToXlsx(string path) { throw new System.NotSupportedException("The pivot grid stand-in writes no Excel file."); }

        // The field names and the data source's rows of those columns.
        private System.Collections.Generic.List<string[]> DataRows()
        {
            var columns = new System.Collections.Generic.List<string>();
            foreach (PivotGridField f in Fields) columns.Add(f.FieldName ?? "");
            var rows = new System.Collections.Generic.List<string[]> { columns.ToArray() };
            System.Data.DataTable table = DataSource as System.Data.DataTable ?? (DataSource is System.Data.DataView ? ((System.Data.DataView)DataSource).ToTable() : null);
            if (table == null && DataSource is System.Data.DataSet && ((System.Data.DataSet)DataSource).Tables.Count > 0) table = ((System.Data.DataSet)DataSource).Tables[0];
            if (table == null) return rows;
            foreach (System.Data.DataRow r in table.Rows)
                rows.Add(columns.ConvertAll(c => table.Columns.Contains(c) ? System.Convert.ToString(r[c]) : "").ToArray());
            return rows;
        }

        private string DataHtml()
        {
            var sb = new System.Text.StringBuilder("<html><body><table border=\"1\">");
            foreach (string[] row in DataRows())
            {
                sb.Append("<tr>");
                foreach (string c in row) sb.Append("<td>").Append(System.Net.WebUtility.HtmlEncode(c)).Append("</td>");
                sb.Append("</tr>");
            }
            return sb.Append("</table></body></html>").ToString();
        }

        public PivotGridOptionsMenu OptionsMenu { get; } = new PivotGridOptionsMenu();
        public PivotGridOptionsCustomization OptionsCustomization { get; } = new PivotGridOptionsCustomization();
        public System.Collections.Generic.List<PivotGridGroup> Groups { get; } = new System.Collections.Generic.List<PivotGridGroup>();
        public System.Collections.Generic.List<PivotGridStyleFormatCondition> FormatConditions { get; } = new System.Collections.Generic.List<PivotGridStyleFormatCondition>();

        /// <summary>Raised when BestFit changes a field's width.</summary>
        public event System.EventHandler<PivotFieldEventArgs> FieldWidthChanged;

        /// <summary>The fields of an area, in their order there.</summary>
        public System.Collections.Generic.List<PivotGridField> GetFieldsByArea(PivotArea area)
        {
            var list = Fields.FindAll(f => f.Area == area);
            list.Sort((a, b) => a.AreaIndex.CompareTo(b.AreaIndex));
            return list;
        }

        public PivotGridCells Cells { get { return new PivotGridCells(this); } }

        // Where the header areas lie (DevExpress keeps it non-public; callers read it by reflection).
        internal ViewInfo.PivotGridViewInfo ViewInfo { get { return new ViewInfo.PivotGridViewInfo(this); } }

        /// <summary>Sets each field's width to that of its caption, raising FieldWidthChanged for those that change.</summary>
        public void BestFit()
        {
            foreach (PivotGridField f in Fields)
            {
                int w = System.Windows.Forms.TextRenderer.MeasureText(f.Caption ?? f.FieldName ?? "", Font).Width + 20;
                if (w == f.Width) continue;
                f.Width = w;
                FieldWidthChanged?.Invoke(this, new PivotFieldEventArgs(f));
            }
        }

        /// <summary>The stand-in shows no expanded field values: nothing to collapse.</summary>
        public void CollapseAll() { }

        /// <summary>Shows the field list in the control: each field's caption under its area, in area order.</summary>
        public void FieldsCustomization(System.Windows.Forms.Control parent)
        {
            var list = new System.Windows.Forms.ListBox { Dock = System.Windows.Forms.DockStyle.Fill, IntegralHeight = false };
            foreach (PivotArea area in new[] { PivotArea.FilterArea, PivotArea.ColumnArea, PivotArea.RowArea, PivotArea.DataArea })
            {
                list.Items.Add(area.ToString());
                foreach (PivotGridField f in GetFieldsByArea(area)) list.Items.Add("    " + (f.Caption ?? f.FieldName));
            }
            parent.Controls.Clear();
            parent.Controls.Add(list);
        }

        // The data source as a table (a DataTable, DataView or the first table of a DataSet), or null.
        internal System.Data.DataTable DataTable()
        {
            System.Data.DataTable table = DataSource as System.Data.DataTable ?? (DataSource is System.Data.DataView ? ((System.Data.DataView)DataSource).ToTable() : null);
            if (table == null && DataSource is System.Data.DataSet && ((System.Data.DataSet)DataSource).Tables.Count > 0) table = ((System.Data.DataSet)DataSource).Tables[0];
            return table;
        }

        public void BeginInit() { }
        public void EndInit() { }

        /// <summary>Writes the fields (name, area, order, caption) to an XML file.</summary>
        public void SaveLayoutToXml(string xmlFile, DevExpress.Utils.OptionsLayoutBase options)
        {
            var root = new System.Xml.Linq.XElement("PivotGridLayout");
            foreach (PivotGridField f in Fields)
                root.Add(new System.Xml.Linq.XElement("Field",
                    new System.Xml.Linq.XAttribute("FieldName", f.FieldName ?? ""),
                    new System.Xml.Linq.XAttribute("Area", f.Area.ToString()),
                    new System.Xml.Linq.XAttribute("AreaIndex", f.AreaIndex),
                    new System.Xml.Linq.XAttribute("Caption", f.Caption ?? "")));
            root.Save(xmlFile);
        }

        /// <summary>Replaces the fields by those of a layout file that SaveLayoutToXml wrote.</summary>
        public void RestoreLayoutFromXml(string xmlFile, DevExpress.Utils.OptionsLayoutBase options)
        {
            var root = System.Xml.Linq.XElement.Load(xmlFile);
            Fields.Clear();
            foreach (var e in root.Elements("Field"))
            {
                PivotGridField f = Fields.Add((string)e.Attribute("FieldName"), (PivotArea)System.Enum.Parse(typeof(PivotArea), (string)e.Attribute("Area")));
                f.AreaIndex = (int)e.Attribute("AreaIndex");
                f.Caption = (string)e.Attribute("Caption");
            }
            ShowPivot();
        }
    }
}
