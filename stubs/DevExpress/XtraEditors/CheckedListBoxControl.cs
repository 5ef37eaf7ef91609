// Stands in for DevExpress.XtraEditors.CheckedListBoxControl (outside code that can't be had): the type that the project's declarations name.
// Its DrawItem hands each item's index and state (Checked where the item is ticked) to the handlers, and the item is
// drawn with the background colour they set.
namespace DevExpress.XtraEditors
{
    public class CheckedListBoxControl : System.Windows.Forms.CheckedListBox, System.ComponentModel.ISupportInitialize
    {
        /// <summary>The designer brackets its settings with these (nothing to defer here).</summary>
        public void BeginInit() { }
        public void EndInit() { }

        /// <summary>How the hot item is painted (kept).</summary>
        public HighlightStyle HighlightedItemStyle { get; set; }

        private DevExpress.XtraEditors.Controls.CheckedListBoxItemCollection items;
        private readonly DevExpress.Utils.AppearanceObject appearanceSelected = new DevExpress.Utils.AppearanceObject();

        /// <summary>The items, each a CheckedListBoxItem.</summary>
        public new DevExpress.XtraEditors.Controls.CheckedListBoxItemCollection Items
        {
            get { return items ?? (items = new DevExpress.XtraEditors.Controls.CheckedListBoxItemCollection(this)); }
        }

        internal System.Windows.Forms.CheckedListBox.ObjectCollection BaseItems { get { return base.Items; } }

        internal int IndexOfItem(object item) { return base.Items.IndexOf(item); }

        /// <summary>The number of items.</summary>
        public int ItemCount { get { return base.Items.Count; } }

        /// <summary>Unticks every item.</summary>
        public void UnCheckAll()
        {
            for (int i = 0; i < base.Items.Count; i++) SetItemChecked(i, false);
        }

        /// <summary>The look of the selected item (kept).</summary>
        public DevExpress.Utils.AppearanceObject AppearanceSelected { get { return appearanceSelected; } }

        /// <summary>Check boxes or radio buttons: with Radio, ticking an item unticks the others.</summary>
        public DevExpress.XtraEditors.Controls.CheckStyles CheckStyle { get; set; } = DevExpress.XtraEditors.Controls.CheckStyles.Standard;

        /// <summary>Raised when an item is ticked or unticked, with its new state.</summary>
        public new event DevExpress.XtraEditors.Controls.ItemCheckEventHandler ItemCheck;

        protected override void OnItemCheck(System.Windows.Forms.ItemCheckEventArgs ice)
        {
            base.OnItemCheck(ice);
            ItemCheck?.Invoke(this, new DevExpress.XtraEditors.Controls.ItemCheckEventArgs(ice.Index, ice.NewValue));
            if (CheckStyle != DevExpress.XtraEditors.Controls.CheckStyles.Radio || ice.NewValue != System.Windows.Forms.CheckState.Checked) return;
            for (int i = 0; i < base.Items.Count; i++)
                if (i != ice.Index && GetItemChecked(i)) SetItemChecked(i, false);
        }

        /// <summary>Raised as each item is drawn; a handler may set the appearance it is drawn with.</summary>
        public new event System.EventHandler<ListBoxDrawItemEventArgs> DrawItem;

        protected override void OnDrawItem(System.Windows.Forms.DrawItemEventArgs e)
        {
            if (DrawItem == null || e.Index < 0 || e.Index >= Items.Count) { base.OnDrawItem(e); return; }
            System.Windows.Forms.DrawItemState state = e.State;
            if (GetItemChecked(e.Index)) state = System.Windows.Forms.DrawItemState.Checked;
            ListBoxDrawItemEventArgs args = new ListBoxDrawItemEventArgs(e.Index, state);
            DrawItem(this, args);
            System.Drawing.Color back = args.Appearance.BackColor;
            if (back.IsEmpty) { base.OnDrawItem(e); return; }
            base.OnDrawItem(new System.Windows.Forms.DrawItemEventArgs(e.Graphics, e.Font, e.Bounds, e.Index, e.State, e.ForeColor, back));
        }
    }
}
