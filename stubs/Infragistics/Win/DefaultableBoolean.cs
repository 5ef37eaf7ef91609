// Stand-in for Infragistics.Win.DefaultableBoolean: true, false, or the default of the element.
namespace Infragistics.Win
{
    public enum DefaultableBoolean
    {
        Default = 0,
        True = 1,
        False = 2
    }
}
