// Stands in for Janus.Windows.GridEX.GridEXFormatCondition: a format condition of a table.

namespace Janus.Windows.GridEX
{
    public class GridEXFormatCondition
    {
        public GridEXTable Table { get; set; }

        public GridEXFormatCondition() { }

        public GridEXFormatCondition(GridEXColumn column, ConditionOperator conditionOperator, object value1)
        {
            Column = column;
            ConditionOperator = conditionOperator;
            Value1 = value1;
        }

        public string Key { get; set; }

        /// <summary>The column the condition tests.</summary>
        public GridEXColumn Column { get; set; }

        /// <summary>The column the format applies to; null for the whole row.</summary>
        public GridEXColumn TargetColumn { get; set; }

        public ConditionOperator ConditionOperator { get; set; }
        public object Value1 { get; set; }
        public object Value2 { get; set; }

        /// <summary>A filter condition a row must meet instead of Column/ConditionOperator/Value1 (null for none).</summary>
        public GridEXFilterCondition FilterCondition { get; set; }

        /// <summary>Whether cells this condition formats may merge with their neighbours.</summary>
        public bool AllowMerge { get; set; }
        public bool Enabled { get; set; } = true;

        private readonly GridEXFormatStyle formatStyle = new GridEXFormatStyle();

        /// <summary>The colours and font a matching row (or cell) takes.</summary>
        public GridEXFormatStyle FormatStyle { get { return formatStyle; } }
    }
}
