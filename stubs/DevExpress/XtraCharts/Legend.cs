// Stands in for DevExpress.XtraCharts.Legend (outside code that can't be had): a chart's legend.
namespace DevExpress.XtraCharts
{
    public class Legend
    {
        public bool Visible { get; set; } = true;

        /// <summary>Visible as a three-state switch (Default leaves it as it is).</summary>
        public DevExpress.Utils.DefaultBoolean Visibility
        {
            get { return Visible ? DevExpress.Utils.DefaultBoolean.True : DevExpress.Utils.DefaultBoolean.False; }
            set { if (value != DevExpress.Utils.DefaultBoolean.Default) Visible = value == DevExpress.Utils.DefaultBoolean.True; }
        }
    }
}
