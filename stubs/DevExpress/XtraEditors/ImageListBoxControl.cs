// Stand-in for DevExpress.XtraEditors.ImageListBoxControl: a plain WinForms list box whose entries are
// usually ImageListBoxItems (a value and an image index).
namespace DevExpress.XtraEditors
{
    public class ImageListBoxControl : System.Windows.Forms.ListBox, System.ComponentModel.ISupportInitialize
    {
        /// <summary>The designer's initialization: the list is not redrawn until EndInit.</summary>
        public void BeginInit() { BeginUpdate(); }

        public void EndInit() { EndUpdate(); }

        private Controls.ImageListBoxItemCollection items;

        /// <summary>The list's items (Add(value, imageIndex) adds an ImageListBoxItem).</summary>
        public new Controls.ImageListBoxItemCollection Items { get { return items ?? (items = new Controls.ImageListBoxItemCollection(this)); } }

        private DevExpress.XtraEditors.Controls.BorderStyles borderStyle;

        /// <summary>The border, as DevExpress names it: none, or the list box's single line.</summary>
        public new DevExpress.XtraEditors.Controls.BorderStyles BorderStyle
        {
            get { return borderStyle; }
            set
            {
                borderStyle = value;
                base.BorderStyle = value == DevExpress.XtraEditors.Controls.BorderStyles.NoBorder ? System.Windows.Forms.BorderStyle.None : System.Windows.Forms.BorderStyle.FixedSingle;
            }
        }

        /// <summary>The images the items' ImageIndex points into.</summary>
        public System.Windows.Forms.ImageList ImageList { get; set; }

        /// <summary>How a hot-tracked item is selected, as set.</summary>
        public HotTrackSelectMode HotTrackSelectMode { get; set; }

        /// <summary>Whether typing selects the first item starting with the typed text, as set.</summary>
        public bool IncrementalSearch { get; set; }

        private System.Windows.Forms.SortOrder sortOrder = System.Windows.Forms.SortOrder.None;

        /// <summary>Ascending keeps the items sorted by their text; DevExpress' Descending is kept as set.</summary>
        public System.Windows.Forms.SortOrder SortOrder
        {
            get { return sortOrder; }
            set
            {
                sortOrder = value;
                Sorted = value == System.Windows.Forms.SortOrder.Ascending;
            }
        }

        /// <summary>The selected item; set to an item, or to the value of one, it selects that item.</summary>
        public new object SelectedItem
        {
            get { return base.SelectedItem; }
            set
            {
                for (int i = 0; i < Items.Count; i++)
                {
                    DevExpress.XtraEditors.Controls.ImageListBoxItem item = Items[i] as DevExpress.XtraEditors.Controls.ImageListBoxItem;
                    if (object.Equals(Items[i], value) || (item != null && object.Equals(item.Value, value)))
                    {
                        SelectedIndex = i;
                        return;
                    }
                }
                SelectedIndex = -1;
            }
        }
    }
}
