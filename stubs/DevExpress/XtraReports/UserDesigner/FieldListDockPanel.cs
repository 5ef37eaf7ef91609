// Stands in for DevExpress.XtraReports.UserDesigner.FieldListDockPanel (outside code that can't be had): the designer's field list panel.
namespace DevExpress.XtraReports.UserDesigner
{
    public class FieldListDockPanel : DesignDockPanel
    {
        public bool ShowNodeToolTips { get; set; }
        public bool ShowParametersNode { get; set; } = true;

        /// <summary>The data source whose fields the list shows, as last given.</summary>
        public System.ComponentModel.Design.IDesignerHost DesignerHost { get; private set; }

        /// <summary>Takes the fields of the report the designer host holds.</summary>
        public void UpdateDataSource(System.ComponentModel.Design.IDesignerHost host) { DesignerHost = host; }

        /// <summary>Expands every node of the list (a flat list here).</summary>
        public void ExpandAll() { }
    }
}
