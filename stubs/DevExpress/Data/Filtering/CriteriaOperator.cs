// Stands in for DevExpress.Data.Filtering.CriteriaOperator (outside code that can't be had): a node of a
// filter criteria; Parse reads the criteria language ([Field] = 'x' And Contains([Name], 'a'), In, Between,
// Is Null, Not, functions) into these nodes.
namespace DevExpress.Data.Filtering
{
    public abstract class CriteriaOperator
    {
        /// <summary>The criteria the text holds (null for empty text); a syntax error throws.</summary>
        public static CriteriaOperator Parse(string criteria, params object[] parameters)
        {
            return string.IsNullOrWhiteSpace(criteria) ? null : new CriteriaParser(criteria, parameters).ParseAll();
        }
    }
}
