// Stands in for DevExpress.XtraEditors.Repository.RepositoryItemTextEdit (outside code that can't be had): the settings of a text editor (in place in a bar item, or a TextEdit's Properties).
namespace DevExpress.XtraEditors.Repository
{
    public class RepositoryItemTextEdit : RepositoryItem
    {
        private readonly System.Windows.Forms.TextBox owner;

        private char passwordChar;

        public RepositoryItemTextEdit() { }

        internal RepositoryItemTextEdit(System.Windows.Forms.TextBox owner) { this.owner = owner; }

        /// <summary>The character shown for each typed one (a password box); written to the editor it belongs to.</summary>
        public char PasswordChar
        {
            get { return owner == null ? passwordChar : owner.PasswordChar; }
            set { passwordChar = value; if (owner != null) owner.PasswordChar = value; }
        }

        private bool readOnly;

        /// <summary>The editor takes no typing; kept, and written to the text box it belongs to.</summary>
        public bool ReadOnly
        {
            get { return readOnly; }
            set { readOnly = value; if (owner != null) owner.ReadOnly = value; }
        }

        private readonly DevExpress.Utils.AppearanceObject appearance = new DevExpress.Utils.AppearanceObject();
        private readonly DevExpress.XtraEditors.Mask.MaskProperties mask = new DevExpress.XtraEditors.Mask.MaskProperties();
        private readonly DevExpress.XtraEditors.Mask.MaskSettings maskSettings = new DevExpress.XtraEditors.Mask.MaskSettings();

        /// <summary>Raised before the editor's context menu shows.</summary>
        public event System.EventHandler<DevExpress.XtraEditors.Controls.BeforeShowMenuEventArgs> BeforeShowMenu;

        /// <summary>The colours, font and text layout the editor draws with.</summary>
        public DevExpress.Utils.AppearanceObject Appearance { get { return appearance; } }

        public DevExpress.XtraEditors.Controls.BorderStyles BorderStyle { get; set; }

        /// <summary>False: the mouse wheel doesn't change the value.</summary>
        public bool AllowMouseWheel { get; set; } = true;

        /// <summary>The input mask (EditMask, MaskType).</summary>
        public DevExpress.XtraEditors.Mask.MaskProperties Mask { get { return mask; } }

        public DevExpress.XtraEditors.Mask.MaskSettings MaskSettings { get { return maskSettings; } }

        public bool UseMaskAsDisplayFormat { get; set; }

        public DevExpress.XtraEditors.Controls.EditValueChangedFiringMode EditValueChangedFiringMode { get; set; }

        /// <summary>Milliseconds a Buffered editor waits before raising EditValueChanged.</summary>
        public int EditValueChangedDelay { get; set; }

        internal void RaiseBeforeShowMenu(object sender, DevExpress.XtraEditors.Controls.BeforeShowMenuEventArgs e)
        {
            if (BeforeShowMenu != null) BeforeShowMenu(sender, e);
        }
    }
}
