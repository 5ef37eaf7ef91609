// Stands in for DevExpress.XtraEditors.TrackBarControl (outside code that can't be had): a slider (a WinForms
// track bar) whose settings (Properties) set its range and ticks, and whose EditValue is its position.
namespace DevExpress.XtraEditors
{
    public class TrackBarControl : System.Windows.Forms.TrackBar
    {
        private readonly DevExpress.XtraEditors.Repository.RepositoryItemTrackBar properties;

        public TrackBarControl()
        {
            properties = new DevExpress.XtraEditors.Repository.RepositoryItemTrackBar(this);
        }

        /// <summary>The slider's settings.</summary>
        public DevExpress.XtraEditors.Repository.RepositoryItemTrackBar Properties
        {
            get { return properties; }
        }

        /// <summary>The position (Value), set from any number.</summary>
        public object EditValue
        {
            get { return Value; }
            set { Value = System.Math.Max(Minimum, System.Math.Min(Maximum, System.Convert.ToInt32(value))); }
        }
    }
}
