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
        FilterRowInputPrompt,
        /// <summary>The names of the information views' texts (group box prompt, empty value, filter operators).</summary>
        NoneAdd,
        EmptyValue,
        FilterContains,
        FilterContainsData,
        FilterDoesNotContain,
        FilterDoesNotContainData,
        FilterEndsWith,
        FilterEqualTo,
        FilterGreaterThan,
        FilterGreaterThanOrEqualTo,
        FilterLessThan,
        FilterLessThanOrEqualTo,
        FilterNotEqualTo,
        FilterStartsWith
    }
}
