// Stands in for AddinExpress.WD.ADXWordVisualStyle (Add-in Express for Office, outside code that can't be had): the look of Word task panes.
namespace AddinExpress.WD
{
    public enum ADXWordVisualStyle
    {
        Standard = 0,
        RIBBON = 1
    }
}
