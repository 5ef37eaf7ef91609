// Stands in for DevExpress.XtraEditors.Repository.RepositoryItemDateEdit (outside code that can't be had): a
// DateEdit's settings (buttons, calendar look, time part), kept as set.
namespace DevExpress.XtraEditors.Repository
{
    public class RepositoryItemDateEdit : RepositoryItemTextEdit, System.ComponentModel.ISupportInitialize
    {
        private readonly DevExpress.XtraEditors.Controls.EditorButtonCollection buttons = new DevExpress.XtraEditors.Controls.EditorButtonCollection();
        private readonly RepositoryItemTimeEdit calendarTimeProperties = new RepositoryItemTimeEdit();

        public DevExpress.XtraEditors.Controls.EditorButtonCollection Buttons { get { return buttons; } }

        public DevExpress.XtraEditors.Controls.BorderStyles ButtonsStyle { get; set; }

        /// <summary>The settings of the time editor under the drop-down calendar.</summary>
        public RepositoryItemTimeEdit CalendarTimeProperties { get { return calendarTimeProperties; } }

        public CalendarView CalendarView { get; set; }

        public DevExpress.Utils.DefaultBoolean VistaDisplayMode { get; set; } = DevExpress.Utils.DefaultBoolean.Default;

        public DevExpress.Utils.DefaultBoolean UseAdvancedMode { get; set; } = DevExpress.Utils.DefaultBoolean.Default;

        public void BeginInit() { }

        public void EndInit() { }
    }
}
