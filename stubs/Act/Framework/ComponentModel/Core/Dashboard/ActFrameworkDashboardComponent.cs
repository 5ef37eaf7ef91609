// Stands in for Act.Framework.ComponentModel.Core.Dashboard.ActFrameworkDashboardComponent (outside code that can't be had):
// the host's data side of a dashboard component; it tells the component when it is connected and when to display.
namespace Act.Framework.ComponentModel.Core.Dashboard
{
    public class ActFrameworkDashboardComponent
    {
        public event System.EventHandler Connected;
        public event System.EventHandler Display;

        protected virtual void OnConnected() { Connected?.Invoke(this, System.EventArgs.Empty); }
        protected virtual void OnDisplay() { Display?.Invoke(this, System.EventArgs.Empty); }
    }
}
