using System;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.ComponentModel.Design.Serialization;
using System.Windows.Forms;
using Act.Framework;
using Act.Framework.CustomEntities;
using Gallanex.UI.Designer.Loader;

namespace Gallanex.UI.Designer.Host
{
    /// <summary>
    /// Makes the design surfaces of the shell; the services added here are shared by all of them.
    /// Keeps the property grid and the quick properties on the active surface's selection.
    /// </summary>
    public class HostSurfaceManager : DesignSurfaceManager
    {
        public HostSurfaceManager() : base()
        {
            ActiveDesignSurfaceChanged += OnActiveDesignSurfaceChanged;
        }

        protected override DesignSurface CreateDesignSurfaceCore(IServiceProvider parentProvider)
        {
            return new HostSurface(parentProvider);
        }

        public void AddService(Type type, object serviceInstance)
        {
            ServiceContainer.AddService(type, serviceInstance);
        }

        /// <summary>A new document with a root of <paramref name="rootType"/>, saved to <paramref name="fileName"/> (if given).</summary>
        public HostControl GetNewHost(Type rootType, LoaderType loaderType, string fileName, DesignerLoader loader,
            ActFramework framework, string entityName, CustomEntityDescriptor entityDescriptor)
        {
            HostSurface surface = (HostSurface)CreateDesignSurface(ServiceContainer);
            if (loader == null)
            {
                switch (loaderType)
                {
                    case LoaderType.BasicDesignerLoader:
                        loader = fileName == null ? new BasicHostLoader(rootType) : new BasicHostLoader(fileName, rootType);
                        break;
                    case LoaderType.CodeDomDesignerLoader:
                        loader = new CodeDomHostLoader(rootType);
                        break;
                }
            }
            if (loader != null)
                surface.BeginLoad(loader, true);
            else
                surface.BeginLoad(rootType);
            return Activate(surface, entityName);
        }

        /// <summary>A document loaded from the form layout file <paramref name="fileName"/>.</summary>
        public HostControl GetNewHost(string fileName, ActFramework framework, string entityName, CustomEntityDescriptor entityDescriptor)
        {
            if (fileName == null)
                throw new ArgumentNullException("fileName");
            HostSurface surface = (HostSurface)CreateDesignSurface(ServiceContainer);
            surface.BeginLoad(new BasicHostLoader(fileName), true);
            return Activate(surface, entityName);
        }

        private HostControl Activate(HostSurface surface, string entityName)
        {
            if (surface.LoadErrors != null && surface.LoadErrors.Count > 0)
            {
                foreach (object err in surface.LoadErrors)
                {
                    Exception ex = err as Exception;
                    throw ex ?? new InvalidOperationException(Convert.ToString(err));
                }
            }
            HostControl hostControl = new HostControl(surface);
            IDesignerHost host = hostControl.DesignerHost;
            ((IComponentChangeService)surface.GetService(typeof(IComponentChangeService))).ComponentAdded +=
                (sender, e) => TakeToolboxField(host, e.Component, entityName);
            ActiveDesignSurface = surface;
            return hostControl;
        }

        /// <summary>
        /// A control made from a tool of the designer's toolboxes takes what MyToolbox put on the root
        /// form's Tag when the tool was pressed: as its ACTField (a custom-table attachment: as its
        /// ACTCustomTable), with the document's entity as its EntityName where it has none. The Tag is
        /// cleared, so that only the control made from that tool takes it.
        /// </summary>
        private static void TakeToolboxField(IDesignerHost host, IComponent component, string entityName)
        {
            Form root = host.RootComponent as Form;
            if (root == null || !(root.Tag is string)) return;
            string field = (string)root.Tag;
            root.Tag = null;
            PropertyDescriptorCollection properties = TypeDescriptor.GetProperties(component);
            PropertyDescriptor target = properties["ACTField"] ?? properties["ACTCustomTable"];
            if (target == null || target.IsReadOnly) return;
            target.SetValue(component, field);
            PropertyDescriptor entity = properties["EntityName"];
            if (entity != null && !entity.IsReadOnly && string.IsNullOrEmpty(entity.GetValue(component) as string))
                entity.SetValue(component, entityName);
        }

        private void OnActiveDesignSurfaceChanged(object sender, ActiveDesignSurfaceChangedEventArgs e)
        {
            if (e.NewSurface == null) return;
            ISelectionService sel = (ISelectionService)e.NewSurface.GetService(typeof(ISelectionService));
            if (sel == null) return;
            sel.SelectionChanged -= OnSelectionChanged;
            sel.SelectionChanged += OnSelectionChanged;
            OnSelectionChanged(sel, EventArgs.Empty);
        }

        private void OnSelectionChanged(object sender, EventArgs e)
        {
            ISelectionService sel = (ISelectionService)sender;
            PropertyGrid grid = (PropertyGrid)GetService(typeof(PropertyGrid));
            if (grid == null) return;
            System.Collections.ICollection items = sel.GetSelectedComponents();
            object[] arr = new object[items.Count];
            items.CopyTo(arr, 0);
            grid.SelectedObjects = arr;
            QuickProperties quick = (QuickProperties)GetService(typeof(QuickProperties));
            if (quick != null) quick.comps = arr;
        }
    }
}
