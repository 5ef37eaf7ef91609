// Stands in for DevExpress.XtraCharts.SeriesLabelBase (outside code that can't be had): the labels of a series' points.
namespace DevExpress.XtraCharts
{
    public class SeriesLabelBase
    {
        public bool LineVisible { get; set; }

        /// <summary>LineVisible as a three-state switch (Default leaves it as it is).</summary>
        public DevExpress.Utils.DefaultBoolean LineVisibility
        {
            get { return LineVisible ? DevExpress.Utils.DefaultBoolean.True : DevExpress.Utils.DefaultBoolean.False; }
            set { if (value != DevExpress.Utils.DefaultBoolean.Default) LineVisible = value == DevExpress.Utils.DefaultBoolean.True; }
        }
        public bool Visible { get; set; } = true;
        public TextOrientation TextOrientation { get; set; }
    }
}
