// Stands in for DevExpress.XtraCharts.RectangularBorder (outside code that can't be had): the border of a chart.
namespace DevExpress.XtraCharts
{
    public class RectangularBorder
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
