// Stands in for DevExpress.XtraPivotGrid.PivotGridControl (outside code that can't be had): the type that the project's declarations name.
namespace DevExpress.XtraPivotGrid
{
    public class PivotGridControl : System.Windows.Forms.Control, System.ComponentModel.ISupportInitialize
    {
        public PivotGridControl() { Fields = new PivotGridFieldCollection(); }

        /// <summary>The data the pivot summarises (a DataSet, DataTable or list); kept as set.</summary>
        public object DataSource { get; set; }

        /// <summary>Raised to let the code draw a row or column header cell itself.</summary>
        public event System.EventHandler<PivotCustomDrawFieldValueEventArgs> CustomDrawFieldValue;

        /// <summary>Raised when a field is moved to another area.</summary>
        public event System.EventHandler<PivotFieldEventArgs> FieldAreaChanged;

        /// <summary>Moves a field to an area, raising FieldAreaChanged when the area changes.</summary>
        public void SetFieldArea(PivotGridField field, PivotArea area)
        {
            if (field == null || field.Area == area) return;
            field.Area = area;
            FieldAreaChanged?.Invoke(this, new PivotFieldEventArgs(field));
        }

        protected virtual void OnCustomDrawFieldValue(PivotCustomDrawFieldValueEventArgs e) { CustomDrawFieldValue?.Invoke(this, e); }
        /// <summary>The fields, each in its area (row, column, data, filter).</summary>
        public PivotGridFieldCollection Fields { get; private set; }
        public PivotGridAppearances Appearance { get; } = new PivotGridAppearances();
        public DevExpress.LookAndFeel.UserLookAndFeel LookAndFeel { get; } = new DevExpress.LookAndFeel.UserLookAndFeel();
        public PivotGridOptionsView OptionsView { get; } = new PivotGridOptionsView();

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
        }
    }
}
