// Stands in for Janus.Windows.TimeLine.TimescaleTiers (outside code that can't be had): the enumeration that the project's declarations name.
namespace Janus.Windows.TimeLine
{
    public enum TimescaleTiers
    {
        AllTiers,
        BottomOnly,
        MiddleBottom,
        None,
        One,
        OneLevel,
        OneTier,
        Single,
        Three,
        ThreeLevels,
        ThreeTiers,
        TopMiddleBottom,
        Triple,
        Two,
        TwoLevels,
        TwoTiers
    }
}
