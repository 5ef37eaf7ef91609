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

        private object filterCondition;

        /// <summary>The condition the editor shows (a GridEXFilterCondition for a grid; null for none); setting it
        /// raises FilterConditionChanged.</summary>
        public object FilterCondition
        {
            get { return filterCondition; }
            set { filterCondition = value; if (FilterConditionChanged != null) FilterConditionChanged(this, System.EventArgs.Empty); }
        }

        private readonly System.Collections.Generic.Dictionary<BuiltInText, string> builtInTextList = new System.Collections.Generic.Dictionary<BuiltInText, string>();

        /// <summary>The texts the editor shows for its operators, by operator (set ones replace the built-in wording).</summary>
        public System.Collections.Generic.Dictionary<BuiltInText, string> BuiltInTextList { get { return builtInTextList; } }

        // Settings kept as set.
        public bool AllowFilterByFieldValue { get; set; }
        public bool AllowNegateRootCondition { get; set; }
        public bool AutoApply { get; set; }
        public bool AutomaticHeightResize { get; set; }
        public AvailableConditionOperators AvailableConditionOperators { get; set; }
        public Janus.Data.ConditionOperator DefaultConditionOperator { get; set; }
        public Janus.Windows.UI.Dock.PanelInnerAreaStyle InnerAreaStyle { get; set; }
        public System.Drawing.Size MinSize { get { return base.MinimumSize; } set { base.MinimumSize = value; } }
        public Janus.Windows.UI.Dock.ScrollMode ScrollMode { get; set; }
        public int ScrollStep { get; set; }
        public Janus.Windows.Common.VisualStyle VisualStyle { get; set; }

        /// <summary>The grid whose rows the filter applies to.</summary>
        public Control SourceControl { get; set; }

        /// <summary>Reads the source's fields again.</summary>
        public void Reload()
        {
            Invalidate();
        }

        public Janus.Windows.UI.OfficeColorScheme OfficeColorScheme { get; set; }
    }
}
