// Stands in for DevExpress.XtraBars.CheckBoxVisibility (outside code that can't be had): whether and where a
// check item shows its check box.
namespace DevExpress.XtraBars
{
    public enum CheckBoxVisibility
    {
        None,
        BeforeText
    }
}
