// Stands in for Janus.Windows.FilterEditor.FilterEditor: a control for building a filter; BuiltInTextsData
// holds its customised texts.
using System.Windows.Forms;

namespace Janus.Windows.FilterEditor
{
    public class FilterEditor : UserControl
    {
        public event System.EventHandler FilterConditionChanged;
        public event System.EventHandler<Janus.Windows.FilterEditor.FetchFieldValuesEventArgs> FetchFieldValues;

        private string builtInTextsData = "";

        public string BuiltInTextsData
        {
            get { return builtInTextsData; }
            set { builtInTextsData = value ?? ""; }
        }
    }
}
