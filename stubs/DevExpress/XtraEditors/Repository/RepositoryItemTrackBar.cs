// Stands in for DevExpress.XtraEditors.Repository.RepositoryItemTrackBar: the settings of a slider; range and
// ticks act on the slider they belong to.
namespace DevExpress.XtraEditors.Repository
{
    public class RepositoryItemTrackBar : RepositoryItem, System.ComponentModel.ISupportInitialize
    {
        private readonly System.Windows.Forms.TrackBar owner;

        public RepositoryItemTrackBar() : this(null) { }

        internal RepositoryItemTrackBar(System.Windows.Forms.TrackBar owner)
        {
            this.owner = owner ?? new System.Windows.Forms.TrackBar();
        }

        public DevExpress.XtraEditors.Controls.BorderStyles BorderStyle { get; set; }
        public DevExpress.LookAndFeel.UserLookAndFeel LookAndFeel { get; } = new DevExpress.LookAndFeel.UserLookAndFeel();
        /// <summary>Whether the position shows in a tool tip while the slider moves.</summary>
        public bool ShowValueToolTip { get; set; }

        public int Minimum
        {
            get { return owner.Minimum; }
            set { owner.Minimum = value; }
        }

        public int Maximum
        {
            get { return owner.Maximum; }
            set { owner.Maximum = value; }
        }

        public System.Windows.Forms.TickStyle TickStyle
        {
            get { return owner.TickStyle; }
            set { owner.TickStyle = value; }
        }

        public void BeginInit() { }
        public void EndInit() { }
    }
}
