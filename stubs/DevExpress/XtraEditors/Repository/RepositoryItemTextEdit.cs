// Stands in for DevExpress.XtraEditors.Repository.RepositoryItemTextEdit (outside code that can't be had): the settings of a text editor (in place in a bar item, or a TextEdit's Properties).
namespace DevExpress.XtraEditors.Repository
{
    public class RepositoryItemTextEdit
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
    }
}
