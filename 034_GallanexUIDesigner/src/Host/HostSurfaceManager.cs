using System;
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
    /// Keeps the property grid on the active surface's selection.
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
            return Activate(surface);
        }

        /// <summary>A document loaded from the form layout file <paramref name="fileName"/>.</summary>
        public HostControl GetNewHost(string fileName, ActFramework framework, string entityName, CustomEntityDescriptor entityDescriptor)
        {
            if (fileName == null)
                throw new ArgumentNullException("fileName");
            HostSurface surface = (HostSurface)CreateDesignSurface(ServiceContainer);
            surface.BeginLoad(new BasicHostLoader(fileName), true);
            return Activate(surface);
        }

        private HostControl Activate(HostSurface surface)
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
            ActiveDesignSurface = surface;
            return hostControl;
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
        }
    }
}
