// Stands in for Janus.Windows.GridEX.GridEXBuiltInText: the texts the grid shows of its own, which the program may replace.
namespace Janus.Windows.GridEX
{
    public enum GridEXBuiltInText
    {
        FilterRowInfoText,
        GroupByBoxInfo,
        EmptyGridText,
        NewRowInfoText,
        NewFilterConditionPrompt,
        FilterRowMessage,
        FilterRowInputControlNullText,
        AddGroupByBoxText,
        FilterRowEqualsToNumericCondition,
        FilterRowStringConditionContainsText,
        FilterRowStringConditionContainsValueText,
        FilterRowStringConditionDoesNotContainText,
        FilterRowStringConditionDoesNotContainValueText,
        FilterRowStringConditionEndsWithText,
        FilterRowStringConditionIsEqualToText,
        FilterRowStringConditionIsGreaterThanOrEqualToText,
        FilterRowStringConditionIsGreaterThanText,
        FilterRowStringConditionIsLessThanOrEqualToText,
        FilterRowStringConditionIsLessThanText,
        FilterRowStringConditionIsNotEqualToText,
        FilterRowStringConditionStartsWithText,
        FilterRowHelpText,
        InEditModeHint,
        FilterRowValueSelectorEmptyText,
        FilterRowInputPrompt
    }
}
