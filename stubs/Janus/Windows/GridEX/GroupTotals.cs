// Stands in for Janus.Windows.GridEX.GroupTotals: when a grid shows the totals of its groups.
namespace Janus.Windows.GridEX
{
    public enum GroupTotals
    {
        Default,
        Never,
        Always,
        ExpandedGroup,
        /// <summary>Totals shown for expanded groups (the code's name for ExpandedGroup).</summary>
        EnabledGroupExpanded = ExpandedGroup,
        /// <summary>The names another version's code uses.</summary>
        VisibleAlways = Always,
        Hide = Never,
        VisibleExpanded = ExpandedGroup,
        Automatic = 4,
        /// <summary>Totals shown in card view.</summary>
        Cards = 5
    }
}
