// Stands in for Janus.Windows.FilterEditor.FetchFieldValuesEventArgs (outside code that can't be had): the event data that the project's declarations name.
namespace Janus.Windows.FilterEditor
{
    public class FetchFieldValuesEventArgs : System.EventArgs
    {

        public FetchFieldValuesEventArgs() { }

        public FetchFieldValuesEventArgs(FilterCondition filterCondition) { FilterCondition = filterCondition; }

        /// <summary>The condition whose field wants its values.</summary>
        public FilterCondition FilterCondition { get; set; }

        /// <summary>Whether the handler gave a list of values.</summary>
        public TriState HasValueList { get; set; }

        public Janus.Windows.GridEX.GridEXValueListItemCollection ValueList { get; set; }
    }
}
