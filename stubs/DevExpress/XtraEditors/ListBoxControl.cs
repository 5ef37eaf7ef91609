// Stands in for DevExpress.XtraEditors.ListBoxControl (outside code that can't be had): the type that the project's declarations name.
namespace DevExpress.XtraEditors
{
    public class ListBoxControl : System.Windows.Forms.ListBox, System.ComponentModel.ISupportInitialize
    {
        public void BeginInit() { }
        public void EndInit() { }

        /// <summary>The editor's border, drawn as the nearest WinForms border.</summary>
        public new DevExpress.XtraEditors.Controls.BorderStyles BorderStyle
        {
            get { return base.BorderStyle == System.Windows.Forms.BorderStyle.None ? DevExpress.XtraEditors.Controls.BorderStyles.NoBorder : base.BorderStyle == System.Windows.Forms.BorderStyle.FixedSingle ? DevExpress.XtraEditors.Controls.BorderStyles.Simple : DevExpress.XtraEditors.Controls.BorderStyles.Default; }
            set { base.BorderStyle = value == DevExpress.XtraEditors.Controls.BorderStyles.NoBorder ? System.Windows.Forms.BorderStyle.None : value == DevExpress.XtraEditors.Controls.BorderStyles.Default ? System.Windows.Forms.BorderStyle.Fixed3D : System.Windows.Forms.BorderStyle.FixedSingle; }
        }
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
