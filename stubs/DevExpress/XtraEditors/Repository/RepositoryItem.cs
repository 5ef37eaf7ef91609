// Stands in for DevExpress.XtraEditors.Repository.RepositoryItem (outside code that can't be had): the settings of an editor that bar items share
namespace DevExpress.XtraEditors.Repository
{
    public class RepositoryItem : System.ComponentModel.ISupportInitialize
    {
        public string Name { get; set; }
        public bool AutoHeight { get; set; } = true;
        public bool UseParentBackground { get; set; }

        /// <summary>The designer brackets its settings with these (nothing to defer here).</summary>
        public void BeginInit() { }
        public void EndInit() { }
    }
}
