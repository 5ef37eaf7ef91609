// Stands in for ObroVik.WD.ADXWordVisualStyle (Add-in Express for Office, outside code that can't be had): the look of Word task panes.
namespace ObroVik.WD
{
    public enum ADXWordVisualStyle
    {
        Standard = 0,
        RIBBON = 1
    }
}
