// Stands in for Act.UI.Database.DefineFieldsDialogMode (outside code that can't be had): what the Define Fields
// dialog opens for.
namespace Act.UI.Database
{
    public enum DefineFieldsDialogMode
    {
        Custom,
        Edit,
        /// <summary>The fields of the record type listed, to look at or add to.</summary>
        View
    }
}
