// Stands in for Janus.Windows.UI.CommandBars.UICommandCollection: the commands of a UICommandManager,
// found by index or by Key.
using System.Collections.ObjectModel;

namespace Janus.Windows.UI.CommandBars
{
    public class UICommandCollection : Collection<UICommand>
    {
        /// <summary>The command with the key, or null.</summary>
        public UICommand this[string key]
        {
            get
            {
                foreach (UICommand command in this)
                    if (command.Key == key)
                        return command;
                return null;
            }
        }

        public bool Contains(string key)
        {
            return this[key] != null;
        }

        public void AddRange(UICommand[] commands)
        {
            foreach (UICommand command in commands)
                Add(command);
        }

        /// <summary>The manager whose commands these are (it raises their events); null for a bar's or menu's list.</summary>
        internal UICommandManager Manager { get; set; }

        /// <summary>Raised after a command is added or removed (a bar or menu then shows the new list).</summary>
        internal event System.EventHandler Changed;

        protected override void InsertItem(int index, UICommand item)
        {
            base.InsertItem(index, item);
            if (Manager != null && item != null)
                item.Manager = Manager;
            if (Changed != null) Changed(this, System.EventArgs.Empty);
        }

        protected override void RemoveItem(int index)
        {
            base.RemoveItem(index);
            if (Changed != null) Changed(this, System.EventArgs.Empty);
        }

        protected override void ClearItems()
        {
            base.ClearItems();
            if (Changed != null) Changed(this, System.EventArgs.Empty);
        }
    }
}
