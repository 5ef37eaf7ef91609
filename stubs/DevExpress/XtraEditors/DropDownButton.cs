// Stands in for DevExpress.XtraEditors.DropDownButton (outside code that can't be had): a SimpleButton with a drop-down arrow (its image, look and feel and appearance are the SimpleButton's).
namespace DevExpress.XtraEditors
{
    public class DropDownButton : SimpleButton
    {
        /// <summary>Whether a click on the button itself opens its drop-down, as set.</summary>
        public bool ActAsDropDown { get; set; }

        private DevExpress.XtraEditors.Controls.PaintStyles paintStyle;

        /// <summary>How the button is drawn: Light shows it flat (no border until the mouse is over it).</summary>
        public new DevExpress.XtraEditors.Controls.PaintStyles PaintStyle
        {
            get { return paintStyle; }
            set
            {
                paintStyle = value;
                FlatStyle = value == DevExpress.XtraEditors.Controls.PaintStyles.Light ? System.Windows.Forms.FlatStyle.Flat : System.Windows.Forms.FlatStyle.Standard;
                FlatAppearance.BorderSize = value == DevExpress.XtraEditors.Controls.PaintStyles.Light ? 0 : 1;
            }
        }

        /// <summary>The menu the button drops down (a PopupMenu), shown below it on a click.</summary>
        public object DropDownControl { get; set; }

        protected override void OnClick(System.EventArgs e)
        {
            var menu = DropDownControl as DevExpress.XtraBars.PopupMenu;
            if (menu != null) menu.ToContextMenuStrip().Show(this, new System.Drawing.Point(0, Height));
            base.OnClick(e);
        }

        /// <summary>Whether the arrow part of the button shows, as set.</summary>
        public bool ShowArrowButton { get; set; } = true;

        /// <summary>Where the image sits (the image options' Location).</summary>
        public ImageLocation ImageLocation
        {
            get { return ImageOptions.Location; }
            set { ImageOptions.Location = value; }
        }
    }
}
