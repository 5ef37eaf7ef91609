// Stands in for Janus.Windows.GridEX.Export.GridEXExporter (outside code that can't be had): the type that the project's declarations name.
namespace Janus.Windows.GridEX.Export
{
    public class GridEXExporter : System.ComponentModel.Component
    {
        public GridEX GridEX { get; set; }
        public ExportMode ExportMode { get; set; }
        public bool IncludeChildTables { get; set; }
        public bool IncludeCollapsedRows { get; set; } = true;
        public bool IncludeExcelProcessingInstruction { get; set; } = true;
        public bool IncludeFormatStyle { get; set; } = true;
        public bool IncludeHeaders { get; set; } = true;

        /// <summary>Writes the grid's visible columns and its rows (all, or the selected ones) as an Excel XML
        /// spreadsheet: a header row of the captions where IncludeHeaders, then one row per grid row.</summary>
        public void Export(System.IO.Stream stream)
        {
            if (GridEX == null) throw new System.InvalidOperationException("GridEXExporter: no GridEX set.");
            const string ss = "urn:schemas-microsoft-com:office:spreadsheet";
            System.Xml.XmlWriterSettings settings = new System.Xml.XmlWriterSettings { Indent = true, CloseOutput = false };
            using (System.Xml.XmlWriter w = System.Xml.XmlWriter.Create(stream, settings))
            {
                w.WriteStartDocument();
                if (IncludeExcelProcessingInstruction) w.WriteProcessingInstruction("mso-application", "progid=\"Excel.Sheet\"");
                w.WriteStartElement("Workbook", ss);
                w.WriteAttributeString("xmlns", "ss", null, ss);
                w.WriteStartElement("Worksheet", ss);
                w.WriteAttributeString("Name", ss, string.IsNullOrEmpty(GridEX.Name) ? "Sheet1" : GridEX.Name);
                w.WriteStartElement("Table", ss);
                System.Collections.Generic.List<GridEXColumn> columns = new System.Collections.Generic.List<GridEXColumn>();
                if (GridEX.RootTable != null)
                    foreach (GridEXColumn c in GridEX.RootTable.Columns) if (c.Visible) columns.Add(c);
                if (IncludeHeaders)
                {
                    w.WriteStartElement("Row", ss);
                    foreach (GridEXColumn c in columns) Cell(w, ss, c.Caption ?? c.Key);
                    w.WriteEndElement();
                }
                foreach (GridEXRow row in GridEX.GetRows())
                {
                    if (ExportMode == ExportMode.SelectedRows && !row.Selected) continue;
                    GridEXCellCollection cells = row.Cells;
                    w.WriteStartElement("Row", ss);
                    foreach (GridEXColumn c in columns)
                    {
                        GridEXCell cell = cells.Find(x => x.Column == c);
                        Cell(w, ss, cell == null ? null : cell.Value);
                    }
                    w.WriteEndElement();
                }
                w.WriteEndElement();
                w.WriteEndElement();
                w.WriteEndElement();
                w.WriteEndDocument();
            }
        }

        private static void Cell(System.Xml.XmlWriter w, string ss, object value)
        {
            bool number = value is int || value is long || value is short || value is decimal || value is double || value is float;
            w.WriteStartElement("Cell", ss);
            w.WriteStartElement("Data", ss);
            w.WriteAttributeString("Type", ss, number ? "Number" : value is System.DateTime ? "DateTime" : "String");
            w.WriteString(value == null || value == System.DBNull.Value ? "" : value is System.DateTime ? ((System.DateTime)value).ToString("s")
                : System.Convert.ToString(value, System.Globalization.CultureInfo.InvariantCulture));
            w.WriteEndElement();
            w.WriteEndElement();
        }
    }
}
