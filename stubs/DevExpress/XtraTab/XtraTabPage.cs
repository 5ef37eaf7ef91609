// Stand-in for DevExpress.XtraTab.XtraTabPage: a plain WinForms tab page, with DevExpress' image and appearance settings.
namespace DevExpress.XtraTab
{
    public class XtraTabPage : System.Windows.Forms.TabPage
    {
        private readonly XtraTabPageImageOptions imageOptions = new XtraTabPageImageOptions();
        private readonly PageAppearance appearance = new PageAppearance();

        public XtraTabPageImageOptions ImageOptions { get { return imageOptions; } }

        public PageAppearance Appearance { get { return appearance; } }

        private bool pageVisible = true;
        private System.Windows.Forms.TabControl hiddenFrom;
        private int hiddenIndex;

        /// <summary>False takes the page (header and all) out of its tab control; True puts it back where it was.</summary>
        public bool PageVisible
        {
            get { return pageVisible; }
            set
            {
                if (value == pageVisible) return;
                pageVisible = value;
                if (!value)
                {
                    var owner = Parent as System.Windows.Forms.TabControl;
                    if (owner == null) return;
                    hiddenFrom = owner;
                    hiddenIndex = owner.TabPages.IndexOf(this);
                    owner.TabPages.Remove(this);
                }
                else if (hiddenFrom != null)
                {
                    hiddenFrom.TabPages.Insert(System.Math.Min(hiddenIndex, hiddenFrom.TabPages.Count), this);
                    hiddenFrom = null;
                }
            }
        }

        protected override void OnPaintBackground(System.Windows.Forms.PaintEventArgs e)
        {
            if (!appearance.PageClient.BackColor.IsEmpty && appearance.PageClient.BackColor != BackColor) BackColor = appearance.PageClient.BackColor;
            base.OnPaintBackground(e);
        }
    }
}
