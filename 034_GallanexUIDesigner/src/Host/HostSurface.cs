using System;
using System.Collections;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.ComponentModel.Design.Serialization;

namespace Gallanex.UI.Designer.Host
{
    /// <summary>A design surface that keeps its loader and lets the shell read/set the selection.</summary>
    public class HostSurface : DesignSurface
    {
        private DesignerLoader _loader;

        public HostSurface() : base() { AddBaseServices(); }

        public HostSurface(IServiceProvider parentProvider) : base(parentProvider) { AddBaseServices(); }

        private void AddBaseServices()
        {
            if (ServiceContainer.GetService(typeof(INameCreationService)) == null)
                ServiceContainer.AddService(typeof(INameCreationService), new NameCreationService());
            ServiceContainer.AddService(typeof(IMenuCommandService), new MenuCommandService(this));
        }

        /// <summary>The loader that loaded this surface (null when it was built from a type).</summary>
        public DesignerLoader Loader
        {
            get { return _loader; }
            set { _loader = value; }
        }

        /// <summary>Loads through the given loader and remembers it.</summary>
        public void BeginLoad(DesignerLoader loader, bool keep)
        {
            _loader = loader;
            base.BeginLoad(loader);
        }

        public object[] GetSelectedControls()
        {
            ISelectionService sel = (ISelectionService)GetService(typeof(ISelectionService));
            if (sel == null) return new object[0];
            ICollection items = sel.GetSelectedComponents();
            object[] arr = new object[items.Count];
            items.CopyTo(arr, 0);
            return arr;
        }

        public void SetSelectedComponents(object component)
        {
            ISelectionService sel = (ISelectionService)GetService(typeof(ISelectionService));
            if (sel != null)
                sel.SetSelectedComponents(new object[] { component }, SelectionTypes.Replace);
        }
    }
}
