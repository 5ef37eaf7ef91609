// Stands in for DevExpress.XtraNavBar.NavBarControl (outside code that can't be had): a navigation bar.
// It keeps the settings its form's designer gives it; it holds no groups of its own, so it draws none.
namespace DevExpress.XtraNavBar
{
    public class NavBarControl : System.Windows.Forms.Control, System.ComponentModel.ISupportInitialize
    {
        /// <summary>The group shown open (Nothing: none).</summary>
        public NavBarGroup ActiveGroup { get; set; }

        /// <summary>The hint of the bar's content button, as set.</summary>
        public string ContentButtonHint { get; set; }

        /// <summary>What may be dragged within the bar, as set.</summary>
        public NavBarDragDrop DragDropFlags { get; set; }

        /// <summary>Whether the explorer-bar view shows its groups' expand buttons and captions, as set.</summary>
        public bool ExplorerBarShowGroupButtons { get; set; } = true;
        public bool ExplorerBarShowGroupCaptions { get; set; } = true;

        /// <summary>The space around each group, as set.</summary>
        public System.Windows.Forms.Padding NavBarGroupPadding { get; set; }

        /// <summary>The settings of the navigation-pane view.</summary>
        public NavPaneOptions OptionsNavPane { get; } = new NavPaneOptions();

        /// <summary>Whether the drop-down of hidden groups and the groups' images are shown, as set.</summary>
        public bool ShowDropDown { get; set; } = true;
        public bool ShowGroupImages { get; set; } = true;

        /// <summary>The view (paint style) the bar is drawn in, as set.</summary>
        public ViewInfo.BaseViewInfoRegistrator View { get; set; }

        private int initializing;

        public void BeginInit() { initializing++; SuspendLayout(); }

        public void EndInit()
        {
            if (initializing > 0) initializing--;
            ResumeLayout();
        }
    }
}
