// The control fields of frmScriptEdit, whose InitializeComponent (frmScriptEdit.Designer.cs, 003) creates them:
// no folder declares them. One field per control that InitializeComponent creates, of the type it creates.
namespace Gallanex.AI.UI.forms
{
    public partial class frmScriptEdit
    {
        private DevExpress.XtraBars.BarButtonItem bbAdd;
        private DevExpress.XtraBars.BarButtonItem bbSave;
        private DevExpress.XtraEditors.DropDownButton btnAskCoach;
        private DevExpress.XtraEditors.DropDownButton btnCancel;
        private DevExpress.XtraEditors.SimpleButton btnCoach;
        private DevExpress.XtraEditors.DropDownButton btnCodeToggle;
        private DevExpress.XtraEditors.DropDownButton btnDictaionOpen;
        private DevExpress.XtraEditors.SimpleButton btnDictate;
        private DevExpress.XtraEditors.DropDownButton btnImageAdd;
        private DevExpress.XtraEditors.DropDownButton btnImageRemove;
        private DevExpress.XtraEditors.DropDownButton btnOK;
        private DevExpress.XtraEditors.SimpleButton btnSend;
        private DevExpress.XtraEditors.DropDownButton btnTestScript;
        private DevExpress.XtraEditors.DropDownButton btnTimer;
        private DevExpress.XtraEditors.DropDownButton btnUpdate;
        private System.Windows.Forms.ComboBox cboContactFields;
        private System.Windows.Forms.ComboBox cboContactFieldsLogical;
        private DevExpress.XtraEditors.CheckEdit chkActive;
        private DevExpress.XtraEditors.CheckEdit chkActiveFieldChanged;
        private DevExpress.XtraEditors.CheckEdit chkActiveFormClose;
        private DevExpress.XtraEditors.CheckEdit chkActiveFormOpen;
        private DevExpress.XtraEditors.CheckEdit chkNavigate;
        private DevExpress.XtraEditors.CheckEdit chkRunSchedule;
        private DevExpress.XtraEditors.CheckEdit chkRunShutdown;
        private DevExpress.XtraEditors.CheckEdit chkRunStartup;
        private System.Windows.Forms.Label Label1;
        private System.Windows.Forms.Label label2;
        private System.Windows.Forms.Label label3;
        private System.Windows.Forms.Label Label4;
        private System.Windows.Forms.Label label8;
        private System.Windows.Forms.Label label9;
        private System.Windows.Forms.Label lblOrderApplied;
        private DevExpress.XtraEditors.ListBoxControl lstFieldsGet;
        private DevExpress.XtraEditors.ListBoxControl lstFieldsSet;
        private DevExpress.XtraEditors.ImageListBoxControl lstType;
        private System.Windows.Forms.Panel panel3;
        private System.Windows.Forms.Panel panel4;
        private System.Windows.Forms.Panel panel7;
        private System.Windows.Forms.Panel pnlActive;
        private System.Windows.Forms.Panel pnlAll;
        private System.Windows.Forms.Panel pnlButtons;
        private System.Windows.Forms.Panel pnlPrompt;
        private System.Windows.Forms.Panel pnlRight;
        private System.Windows.Forms.Panel pnlRightBottom;
        private System.Windows.Forms.Panel pnlRightTop;
        private System.Windows.Forms.Panel pnlScript;
        private System.Windows.Forms.Panel pnlTop;
        private System.Windows.Forms.Panel pnlTopProperties;
        private DevExpress.XtraRichEdit.RichEditControl RichEditScript;
        private DevExpress.XtraEditors.SpinEdit spnOrder;
        private System.Windows.Forms.TreeView TreeView2;
        private Impact.UI.Controls.TextBoxAI txtButtonText;
        private Impact.UI.Controls.TextBoxAI txtPrompt;
    }
}
