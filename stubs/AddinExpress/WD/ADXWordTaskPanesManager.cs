// Stands in for AddinExpress.WD.ADXWordTaskPanesManager (Add-in Express for Office, outside code that can't be had): the task panes of an add-in module for Word.
namespace AddinExpress.WD
{
    public class ADXWordTaskPanesManager : System.ComponentModel.Component
    {
        public ADXWordTaskPanesManager()
        {
            Items = new ADXWordTaskPanesCollection(this);
        }

        public ADXWordTaskPanesManager(System.ComponentModel.IContainer container) : this()
        {
            if (container != null) container.Add(this);
        }

        public ADXWordTaskPanesCollection Items { get; }

        public ADXWordVisualStyle VisualStyle { get; set; }

        /// <summary>The module whose panes these are.</summary>
        public AddinExpress.MSO.ADXAddinModule Owner { get; private set; }

        public void SetOwner(AddinExpress.MSO.ADXAddinModule owner)
        {
            Owner = owner;
        }
    }
}
