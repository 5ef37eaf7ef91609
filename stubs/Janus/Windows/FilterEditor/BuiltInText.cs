// Stands in for Janus.Windows.FilterEditor.BuiltInText: the operator texts of a filter editor.
namespace Janus.Windows.FilterEditor
{
    public enum BuiltInText
    {
        Contains, ContainsData, DoesNotContain, DoesNotContainData, EndsWith, EqualTo, GreaterThan,
        GreaterThanOrEqualTo, LessThan, LessThanOrEqualTo, NotEqualTo, StartsWith
    }
}
