// Stands in for AddinExpress.MSO.ADXAddinModule (Add-in Express for Office, outside code that can't be had): the base of an Office add-in's module: the host creates it, gives it the host application and shows
// the ribbon and command bar controls it holds; an exception from a handler the host runs goes to OnError.
namespace AddinExpress.MSO
{
    public class ADXAddinModule : System.ComponentModel.Component
    {
        private static readonly System.Collections.Generic.List<System.Type> registered = new System.Collections.Generic.List<System.Type>();
        private System.ComponentModel.IContainer container;

        public ADXAddinModule()
        {
            CurrentInstance = this;
        }

        /// <summary>The module created last (the running add-in).</summary>
        public static ADXAddinModule CurrentInstance { get; private set; }

        /// <summary>The add-in module classes registered with the Office programs (COM registration).</summary>
        public static System.Collections.Generic.IList<System.Type> RegisteredModules { get { return registered.AsReadOnly(); } }

        public static void ADXRegister(System.Type t)
        {
            if (!registered.Contains(t)) registered.Add(t);
        }

        public static void ADXUnregister(System.Type t)
        {
            registered.Remove(t);
        }

        /// <summary>The Office application that loaded the add-in (set by the host).</summary>
        public object HostApplication { get; set; }

        public string AddinName { get; set; }

        public ADXOfficeHostApp SupportedApps { get; set; }

        public event ADXError_EventHandler OnError;

        /// <summary>The container of the module's controls; the designer's code overrides it.</summary>
        public virtual System.ComponentModel.IContainer GetContainer()
        {
            if (container == null) container = new System.ComponentModel.Container();
            return container;
        }

        /// <summary>Removes the module's controls from the host (on unload).</summary>
        public virtual void UninstallControls()
        {
        }

        /// <summary>
        /// Runs a handler as the host does: an exception it lets out goes to OnError; not handled
        /// there (or with no OnError handler), it is passed on.
        /// </summary>
        public void RunHandler(System.Action handler)
        {
            try
            {
                handler();
            }
            catch (System.Exception ex)
            {
                var e = new ADXErrorEventArgs(ex);
                OnError?.Invoke(e);
                if (!e.Handled) throw;
            }
        }
    }
}
