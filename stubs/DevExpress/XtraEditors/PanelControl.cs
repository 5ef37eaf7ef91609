// Stand-in for DevExpress.XtraEditors.PanelControl: a plain WinForms panel.
namespace DevExpress.XtraEditors
{
    public class PanelControl : System.Windows.Forms.Panel, System.ComponentModel.ISupportInitialize
    {
        // Designer code brackets its settings with BeginInit/EndInit: layout waits until the end.
        public void BeginInit() { SuspendLayout(); }
        public void EndInit() { ResumeLayout(); }
    }
}
