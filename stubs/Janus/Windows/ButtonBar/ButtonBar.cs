// Stands in for Janus.Windows.ButtonBar.ButtonBar (outside code that can't be had): the type that the project's declarations name.
namespace Janus.Windows.ButtonBar
{
    public class ButtonBar : System.Windows.Forms.Panel, System.ComponentModel.ISupportInitialize
    {
        // The designer code brackets its settings with these (CType(bar, ISupportInitialize).BeginInit()).
        public void BeginInit() { SuspendLayout(); }
        public void EndInit() { ResumeLayout(); }

        internal const int RowHeight = 24;
        private readonly ButtonBarGroupCollection groups;
        private ButtonBarGroup selectedGroup;
        private int firstItem;

        public ButtonBar()
        {
            groups = new ButtonBarGroupCollection(this);
        }

        public ButtonBarGroupCollection Groups
        {
            get { return groups; }
        }

        public AlphaMode AlphaMode { get; set; }

        // Settings of the bar's look, kept as set.
        public new BorderStyle BorderStyle { get; set; }
        public bool HeaderGroupVisible { get; set; } = true;
        public ItemAppearance ItemAppearance { get; set; }
        public System.Drawing.Size LargeImageSize { get; set; } = new System.Drawing.Size(32, 32);
        public System.Drawing.Size SmallImageSize { get; set; } = new System.Drawing.Size(16, 16);
        public Office2007ColorScheme Office2007ColorScheme { get; set; }
        public System.Drawing.Color Office2007CustomColor { get; set; }
        public SelectionArea SelectionArea { get; set; }
        public bool ShadowOnHover { get; set; }
        public VisualStyle VisualStyle { get; set; }

        /// <summary>The key the bar's settings are saved under.</summary>
        public string SettingsKey { get; set; }

        /// <summary>Writes the groups and items to the stream (XML).</summary>
        public void SaveLayoutFile(System.IO.Stream stream)
        {
            ButtonBarLayoutFile.Save(this, stream);
        }

        /// <summary>Replaces the groups and items with those of a layout written by SaveLayoutFile.</summary>
        public void LoadLayoutFile(System.IO.Stream stream)
        {
            ButtonBarLayoutFile.Load(this, stream);
        }

        public ButtonBarGroup SelectedGroup
        {
            get { return selectedGroup; }
            set
            {
                selectedGroup = value;
                firstItem = 0;
                Invalidate();
            }
        }

        /// <summary>Index of the first item of the selected group shown (items above it are scrolled away).</summary>
        public int FirstVisibleItem
        {
            get { return firstItem; }
            set
            {
                firstItem = System.Math.Max(0, System.Math.Min(value, selectedGroup == null ? 0 : System.Math.Max(0, selectedGroup.Items.Count - 1)));
                Invalidate();
            }
        }

        /// <summary>The header row of a group: groups above and including the selected one at the top,
        /// the rest at the bottom.</summary>
        public System.Drawing.Rectangle GetGroupBounds(ButtonBarGroup group)
        {
            int index = groups.IndexOf(group);
            int selected = selectedGroup == null ? groups.Count - 1 : groups.IndexOf(selectedGroup);
            if (index <= selected)
                return new System.Drawing.Rectangle(0, index * RowHeight, ClientSize.Width, RowHeight);
            return new System.Drawing.Rectangle(0, ClientSize.Height - (groups.Count - index) * RowHeight, ClientSize.Width, RowHeight);
        }

        protected override void OnPaint(System.Windows.Forms.PaintEventArgs e)
        {
            base.OnPaint(e);
            foreach (ButtonBarGroup group in groups)
            {
                System.Drawing.Rectangle r = GetGroupBounds(group);
                e.Graphics.FillRectangle(System.Drawing.SystemBrushes.Control, r);
                System.Windows.Forms.TextRenderer.DrawText(e.Graphics, group.Text, Font, r, ForeColor, System.Windows.Forms.TextFormatFlags.VerticalCenter);
                if (group == selectedGroup)
                    for (int i = firstItem; i < group.Items.Count; i++)
                        System.Windows.Forms.TextRenderer.DrawText(e.Graphics, group.Items[i].Text, Font,
                            new System.Drawing.Rectangle(8, r.Bottom + (i - firstItem) * RowHeight, ClientSize.Width - 8, RowHeight), ForeColor, System.Windows.Forms.TextFormatFlags.VerticalCenter);
            }
        }
    }
}
