// Stands in for the design host behind DevExpress.XtraReports.UserDesigner.XRDesignPanel (outside code that can't be had): a container of the report and its parts, offering the designer services (host, component changes, selection)
namespace DevExpress.XtraReports.UserDesigner
{
    using System;
    using System.Collections;
    using System.ComponentModel;
    using System.ComponentModel.Design;

    internal class ReportDesignerHost : Container, IDesignerHost, IComponentChangeService, ISelectionService
    {
        private readonly ServiceContainer services;
        private readonly ArrayList selection = new ArrayList();
        private int transactions;

        public ReportDesignerHost(IServiceProvider parent)
        {
            services = new ServiceContainer(parent);
            services.AddService(typeof(IDesignerHost), this);
            services.AddService(typeof(IContainer), this);
            services.AddService(typeof(IComponentChangeService), this);
            services.AddService(typeof(ISelectionService), this);
        }

        protected override object GetService(Type service) { return services.GetService(service) ?? base.GetService(service); }
        object IServiceProvider.GetService(Type service) { return GetService(service); }

        /// <summary>Adds the component (named, sited on this host) and raises ComponentAdding and ComponentAdded.</summary>
        public override void Add(IComponent component, string name)
        {
            ComponentAdding?.Invoke(this, new ComponentEventArgs(component));
            base.Add(component, name);
            ComponentAdded?.Invoke(this, new ComponentEventArgs(component));
        }

        public override void Remove(IComponent component)
        {
            ComponentRemoving?.Invoke(this, new ComponentEventArgs(component));
            base.Remove(component);
            selection.Remove(component);
            ComponentRemoved?.Invoke(this, new ComponentEventArgs(component));
        }

        // IDesignerHost
        public bool Loading { get; internal set; }
        public bool InTransaction { get { return transactions > 0; } }
        public IContainer Container { get { return this; } }
        public IComponent RootComponent { get; internal set; }
        public string RootComponentClassName { get { return RootComponent == null ? null : RootComponent.GetType().FullName; } }
        public string TransactionDescription { get; private set; }
        public event EventHandler Activated;
        public event EventHandler Deactivated;
        public event EventHandler LoadComplete;
        public event DesignerTransactionCloseEventHandler TransactionClosed;
        public event DesignerTransactionCloseEventHandler TransactionClosing;
        public event EventHandler TransactionOpened;
        public event EventHandler TransactionOpening;
        public void Activate() { Activated?.Invoke(this, EventArgs.Empty); }
        internal void OnLoadComplete() { LoadComplete?.Invoke(this, EventArgs.Empty); }
        public IComponent CreateComponent(Type componentClass) { return CreateComponent(componentClass, null); }
        public IComponent CreateComponent(Type componentClass, string name)
        {
            var component = (IComponent)Activator.CreateInstance(componentClass);
            Add(component, name);
            return component;
        }
        public DesignerTransaction CreateTransaction() { return CreateTransaction(null); }
        public DesignerTransaction CreateTransaction(string description)
        {
            TransactionOpening?.Invoke(this, EventArgs.Empty);
            transactions++;
            TransactionDescription = description;
            TransactionOpened?.Invoke(this, EventArgs.Empty);
            return new Transaction(this, description);
        }
        public void DestroyComponent(IComponent component) { Remove(component); component.Dispose(); }
        /// <summary>The host keeps no designers of its own.</summary>
        public IDesigner GetDesigner(IComponent component) { return null; }
        public Type GetType(string typeName) { return Type.GetType(typeName); }

        private void CloseTransaction(bool commit)
        {
            TransactionClosing?.Invoke(this, new DesignerTransactionCloseEventArgs(commit, transactions == 1));
            transactions--;
            TransactionClosed?.Invoke(this, new DesignerTransactionCloseEventArgs(commit, transactions == 0));
        }

        private class Transaction : DesignerTransaction
        {
            private readonly ReportDesignerHost host;
            public Transaction(ReportDesignerHost host, string description) : base(description) { this.host = host; }
            protected override void OnCommit() { host.CloseTransaction(true); }
            protected override void OnCancel() { host.CloseTransaction(false); }
        }

        // IServiceContainer
        public void AddService(Type serviceType, object serviceInstance) { services.AddService(serviceType, serviceInstance); }
        public void AddService(Type serviceType, object serviceInstance, bool promote) { services.AddService(serviceType, serviceInstance, promote); }
        public void AddService(Type serviceType, ServiceCreatorCallback callback) { services.AddService(serviceType, callback); }
        public void AddService(Type serviceType, ServiceCreatorCallback callback, bool promote) { services.AddService(serviceType, callback, promote); }
        public void RemoveService(Type serviceType) { services.RemoveService(serviceType); }
        public void RemoveService(Type serviceType, bool promote) { services.RemoveService(serviceType, promote); }

        // IComponentChangeService
        public event ComponentEventHandler ComponentAdded;
        public event ComponentEventHandler ComponentAdding;
        public event ComponentChangedEventHandler ComponentChanged;
        public event ComponentChangingEventHandler ComponentChanging;
        public event ComponentEventHandler ComponentRemoved;
        public event ComponentEventHandler ComponentRemoving;
        public event ComponentRenameEventHandler ComponentRename;
        public void OnComponentChanged(object component, MemberDescriptor member, object oldValue, object newValue) { ComponentChanged?.Invoke(this, new ComponentChangedEventArgs(component, member, oldValue, newValue)); }
        public void OnComponentChanging(object component, MemberDescriptor member) { ComponentChanging?.Invoke(this, new ComponentChangingEventArgs(component, member)); }
        internal void OnComponentRename(object component, string oldName, string newName) { ComponentRename?.Invoke(this, new ComponentRenameEventArgs(component, oldName, newName)); }

        // ISelectionService
        public event EventHandler SelectionChanged;
        public event EventHandler SelectionChanging;
        public object PrimarySelection { get { return selection.Count > 0 ? selection[0] : null; } }
        public int SelectionCount { get { return selection.Count; } }
        public bool GetComponentSelected(object component) { return selection.Contains(component); }
        public ICollection GetSelectedComponents() { return selection.ToArray(); }
        public void SetSelectedComponents(ICollection components) { SetSelectedComponents(components, SelectionTypes.Replace); }
        public void SetSelectedComponents(ICollection components, SelectionTypes selectionType)
        {
            SelectionChanging?.Invoke(this, EventArgs.Empty);
            if ((selectionType & SelectionTypes.Add) == 0) selection.Clear();
            if (components != null) foreach (object c in components) if (!selection.Contains(c)) selection.Add(c);
            SelectionChanged?.Invoke(this, EventArgs.Empty);
        }
    }
}
