// Stands in for DevExpress.XtraEditors.Repository.RepositoryItemColorPickEdit (outside code that can't be had):
// a ColorPickEdit's settings (the colour "Automatic" stands for, buttons, sizing), kept as set.
namespace DevExpress.XtraEditors.Repository
{
    public class RepositoryItemColorPickEdit : RepositoryItemTextEdit
    {
        private readonly DevExpress.XtraEditors.Controls.EditorButtonCollection buttons = new DevExpress.XtraEditors.Controls.EditorButtonCollection();

        public DevExpress.XtraEditors.Controls.EditorButtonCollection Buttons { get { return buttons; } }

        /// <summary>The colour picked by "Automatic".</summary>
        public System.Drawing.Color AutomaticColor { get; set; } = System.Drawing.Color.Black;
        public System.Drawing.Color AutomaticBorderColor { get; set; }
        public DevExpress.XtraEditors.Controls.BorderStyles ButtonsStyle { get; set; }
        public bool ShowSystemColors { get; set; } = true;
        public bool ShowWebColors { get; set; } = true;

        /// <summary>True: the editor's height follows its font.</summary>
        public bool AutoHeight { get; set; } = true;
    }
}
