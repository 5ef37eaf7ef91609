// Stands in for Act.UI.Database.DefineFieldsDialogMode (outside code that can't be had): what the Define Fields
// dialog opens for.
namespace Act.UI.Database
{
    public enum DefineFieldsDialogMode
    {
        Custom,
        Edit
    }
}
