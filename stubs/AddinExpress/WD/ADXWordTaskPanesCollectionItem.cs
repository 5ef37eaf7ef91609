// Stands in for AddinExpress.WD.ADXWordTaskPanesCollectionItem (Add-in Express for Office, outside code that can't be had): one task pane kind of a module: the pane class it creates and how it is shown.
namespace AddinExpress.WD
{
    public class ADXWordTaskPanesCollectionItem : System.ComponentModel.Component
    {
        public ADXWordTaskPanesCollectionItem() { }

        public ADXWordTaskPanesCollectionItem(System.ComponentModel.IContainer container)
        {
            if (container != null) container.Add(this);
        }

        // Settings kept as set.
        public ADXWordAllowedDropPositions AllowedDropPositions { get; set; }
        public bool AlwaysShowHeader { get; set; }
        public bool CloseButton { get; set; }
        public bool Enabled { get; set; } = true;
        public ADXWordTaskPanePosition Position { get; set; }
        /// <summary>The full name of the pane's class (an ADXWordTaskPane in the add-in's assembly).</summary>
        public string TaskPaneClassName { get; set; }
        public bool UseOfficeThemeForBackground { get; set; }

        /// <summary>The manager that holds this item (set when added).</summary>
        public ADXWordTaskPanesManager Manager { get; internal set; }

        /// <summary>The pane shown, once ShowTaskPane created it.</summary>
        public ADXWordTaskPane TaskPaneInstance { get; private set; }

        /// <summary>Raised when a pane is created, for the host to place it.</summary>
        public static event System.EventHandler TaskPaneShown;

        /// <summary>
        /// Creates the pane (of TaskPaneClassName, from the module's assembly) when it is enabled and
        /// not shown yet, and shows it; a disabled item's pane is hidden.
        /// </summary>
        public void ShowTaskPane()
        {
            if (!Enabled)
            {
                if (TaskPaneInstance != null) TaskPaneInstance.Visible = false;
                return;
            }
            if (TaskPaneInstance == null || TaskPaneInstance.IsDisposed)
            {
                var owner = Manager != null ? Manager.Owner : null;
                var assembly = owner != null ? owner.GetType().Assembly : System.Reflection.Assembly.GetCallingAssembly();
                var type = assembly.GetType(TaskPaneClassName, true);
                TaskPaneInstance = (ADXWordTaskPane)System.Activator.CreateInstance(type);
                TaskPaneInstance.AddinModule = owner;
                TaskPaneShown?.Invoke(this, System.EventArgs.Empty);
            }
            TaskPaneInstance.Visible = true;
        }
    }
}
