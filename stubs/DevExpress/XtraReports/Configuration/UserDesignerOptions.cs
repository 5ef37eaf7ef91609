// Stands in for DevExpress.XtraReports.Configuration.UserDesignerOptions (outside code that can't be had): the
// report designer's options, kept as set.
namespace DevExpress.XtraReports.Configuration
{
    public class UserDesignerOptions
    {
        /// <summary>How the designer binds controls to data.</summary>
        public DevExpress.XtraReports.UI.DataBindingMode DataBindingMode { get; set; }

        /// <summary>Whether the designer offers to turn data bindings into expressions.</summary>
        public PromptBoolean ConvertBindingsToExpressions { get; set; }
    }
}
