// Stands in for DevExpress.XtraRichEdit.RichEditView (outside code that can't be had): one view of a rich-edit control: its settings, kept as set.
namespace DevExpress.XtraRichEdit
{
    public class RichEditView
    {
        public bool AllowDisplayLineNumbers { get; set; }
        public DevExpress.Portable.PortablePadding Padding { get; set; }
        public bool AdjustColorsToSkins { get; set; }
        public float ZoomFactor { get; set; } = 1f;
        public bool WordWrap { get; set; }

        /// <summary>The page colour of the view (the control paints its text area in it while the view is active).</summary>
        public System.Drawing.Color BackColor
        {
            get { return backColor; }
            set { backColor = value; if (Owner != null && Owner.ActiveView == this && value != System.Drawing.Color.Transparent) Owner.BackColor = value; }
        }
        private System.Drawing.Color backColor = System.Drawing.SystemColors.Window;

        internal RichEditControl Owner;
    }
}
