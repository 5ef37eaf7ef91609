// Stands in for Microsoft.Office.Interop.Outlook.Selection (Outlook's automation object): the items selected in an explorer (Item is 1-based).
namespace Microsoft.Office.Interop.Outlook
{
    public class Selection
    {
        private readonly System.Collections.Generic.List<object> items = new System.Collections.Generic.List<object>();

        public int Count { get { return items.Count; } }

        public object Item(object index)
        {
            return items[System.Convert.ToInt32(index) - 1];
        }

        /// <summary>Selects an item (as the user does by clicking it in the list).</summary>
        public void Add(object item) { items.Add(item); }

        public void Clear() { items.Clear(); }
    }
}
