// Stands in for AddinExpress.WD.ADXWordTaskPane (Add-in Express for Office, outside code that can't be had): a task pane (a user control) that Word shows beside its documents.
namespace AddinExpress.WD
{
    public class ADXWordTaskPane : System.Windows.Forms.UserControl
    {
        /// <summary>The add-in module that shows the pane.</summary>
        public AddinExpress.MSO.ADXAddinModule AddinModule { get; set; }
    }
}
