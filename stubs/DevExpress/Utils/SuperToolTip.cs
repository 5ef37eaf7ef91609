// Stands in for DevExpress.Utils.SuperToolTip (outside code that can't be had): a tool tip of a title and text items; it keeps what the code sets
namespace DevExpress.Utils
{
    public class SuperToolTip
    {
        public bool FixedTooltipWidth { get; set; }
        public int MaxWidth { get; set; }

        /// <summary>The title and text items, in order.</summary>
        public System.Collections.Generic.List<ToolTipItem> Items { get; } = new System.Collections.Generic.List<ToolTipItem>();

        /// <summary>The items' texts, a line each.</summary>
        public override string ToString()
        {
            var texts = new System.Collections.Generic.List<string>();
            foreach (ToolTipItem item in Items) texts.Add(item.Text);
            return string.Join(System.Environment.NewLine, texts);
        }
    }
}
