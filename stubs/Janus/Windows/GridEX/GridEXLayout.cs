// Stands in for Janus.Windows.GridEX.GridEXLayout: a saved grid layout.

namespace Janus.Windows.GridEX
{
    public class GridEXLayout
    {
        public GridEXLayout()
        {
        }

        /// <summary>The layout as the designer saved it, kept as set.</summary>
        public string LayoutString { get; set; }

        private readonly Janus.Windows.Common.Layouts.JanusLayoutReferenceCollection layoutReferences = new Janus.Windows.Common.Layouts.JanusLayoutReferenceCollection();

        /// <summary>The objects (images ...) the layout refers to by path.</summary>
        public Janus.Windows.Common.Layouts.JanusLayoutReferenceCollection LayoutReferences { get { return layoutReferences; } }

        /// <summary>The grid the layout was taken from, if any.</summary>
        public GridEX GridEX { get; set; }

        /// <summary>Takes the grid's present state into the layout (the stand-in's layout keeps what was set on it).</summary>
        public void Update() { }

        /// <summary>Adds to the table the root-table columns the layout text names, in the form GridEX.SaveLayoutFile
        /// writes (key, field, caption, visibility, width, position, format; ActAsSelector for the row checks' column), and
        /// its child tables (ChildTables/Table: key, relation, caption, columns alike); a layout without text adds none.</summary>
        internal void FillColumns(GridEXTable table)
        {
            if (string.IsNullOrEmpty(LayoutString)) return;
            System.Xml.XmlDocument doc = new System.Xml.XmlDocument();
            doc.LoadXml(LayoutString);
            FillTable(table, doc.SelectSingleNode("/GridEXLayoutData/RootTable"));
        }

        private static void FillTable(GridEXTable table, System.Xml.XmlNode node)
        {
            foreach (System.Xml.XmlElement e in node.SelectNodes("Column"))
            {
                GridEXColumn c = new GridEXColumn(e.GetAttribute("Key"));
                if (e.HasAttribute("DataMember")) c.DataMember = e.GetAttribute("DataMember");
                if (e.HasAttribute("Caption")) c.Caption = e.GetAttribute("Caption");
                bool visible;
                if (bool.TryParse(e.GetAttribute("Visible"), out visible)) c.Visible = visible;
                int width;
                if (int.TryParse(e.GetAttribute("Width"), out width)) c.Width = width;
                if (int.TryParse(e.GetAttribute("Position"), out width)) c.Position = width;
                if (e.HasAttribute("FormatString")) c.FormatString = e.GetAttribute("FormatString");
                bool selector;
                if (bool.TryParse(e.GetAttribute("ActAsSelector"), out selector)) c.ActAsSelector = selector;
                table.AddColumn(c);
            }
            foreach (System.Xml.XmlElement e in node.SelectNodes("ChildTables/Table"))
            {
                GridEXTable child = new GridEXTable { Key = e.GetAttribute("Key"), DataMember = e.GetAttribute("DataMember"), Caption = e.GetAttribute("Caption") };
                table.AddChildTable(child);
                FillTable(child, e);
            }
        }
    }
}
