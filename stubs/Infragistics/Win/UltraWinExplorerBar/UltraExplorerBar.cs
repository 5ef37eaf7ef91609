// Stand-in for Infragistics.Win.UltraWinExplorerBar.UltraExplorerBar (the Outlook-style navigation bar):
// a panel that shows a button per visible group; a click selects the group, shows its container and
// raises GroupClick.
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinExplorerBar
{
    public class UltraExplorerBar : Panel
    {
        private readonly Panel buttons = new Panel { Dock = DockStyle.Bottom, Height = 0 };
        private readonly Panel content = new Panel { Dock = DockStyle.Fill };

        public UltraExplorerBar()
        {
            Groups = new UltraExplorerBarGroupsCollection(this);
            Controls.Add(content);
            Controls.Add(buttons);
        }

        public UltraExplorerBarGroupsCollection Groups { get; }

        public UltraExplorerBarGroup SelectedGroup { get; private set; }

        public event GroupClickEventHandler GroupClick;

        /// <summary>Selects a group as a click on its button does, and raises GroupClick.</summary>
        public void PerformGroupClick(UltraExplorerBarGroup group)
        {
            SelectedGroup = group;
            content.Controls.Clear();
            content.Controls.Add(group.Container);
            OnGroupClick(new GroupEventArgs(group));
        }

        protected virtual void OnGroupClick(GroupEventArgs e)
        {
            GroupClick?.Invoke(this, e);
        }

        internal void LayoutGroups()
        {
            buttons.SuspendLayout();
            buttons.Controls.Clear();
            int height = 0;
            for (int i = Groups.Count - 1; i >= 0; i--)
            {
                UltraExplorerBarGroup group = Groups[i];
                if (!group.Visible) continue;
                var button = new Button { Text = group.Text, Dock = DockStyle.Top, Height = 26, Tag = group, Name = group.Key };
                button.Click += (s, e) => PerformGroupClick((UltraExplorerBarGroup)((Button)s).Tag);
                buttons.Controls.Add(button);
                height += button.Height;
            }
            buttons.Height = height;
            buttons.ResumeLayout();
        }
    }
}
