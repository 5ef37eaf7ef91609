// Stands in for DevExpress.XtraEditors.ListBoxControl (outside code that can't be had): the type that the project's declarations name.
namespace DevExpress.XtraEditors
{
    public class ListBoxControl : System.Windows.Forms.ListBox, System.ComponentModel.ISupportInitialize
    {
        public void BeginInit() { }
        public void EndInit() { }
        /// <summary>The colours and font the list is drawn with; a fore colour set here is the list's.</summary>
        public DevExpress.Utils.AppearanceObject Appearance { get; } = new DevExpress.Utils.AppearanceObject();

        /// <summary>True: typing selects the first item that begins with the typed text.</summary>
        public bool IncrementalSearch { get; set; }

        /// <summary>Ascending or Descending sorts the items (by their text); None keeps them as added.</summary>
        public System.Windows.Forms.SortOrder SortOrder
        {
            get { return Sorted ? System.Windows.Forms.SortOrder.Ascending : System.Windows.Forms.SortOrder.None; }
            set { Sorted = value != System.Windows.Forms.SortOrder.None; }
        }
    }
}
