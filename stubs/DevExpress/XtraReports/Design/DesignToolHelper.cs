// Stands in for DevExpress.XtraReports.Design.DesignToolHelper (outside code that can't be had): adds and removes components of a report designer host
namespace DevExpress.XtraReports.Design
{
    public static class DesignToolHelper
    {
        /// <summary>Adds the component to the container of the designer host the provider (a design panel or host) offers.</summary>
        public static void AddToContainer(System.IServiceProvider provider, System.ComponentModel.IComponent component)
        {
            var host = (System.ComponentModel.Design.IDesignerHost)provider.GetService(typeof(System.ComponentModel.Design.IDesignerHost));
            host.Container.Add(component);
        }

        public static void RemoveFromContainer(System.ComponentModel.Design.IDesignerHost host, System.ComponentModel.IComponent component)
        {
            host.Container.Remove(component);
        }
    }
}
