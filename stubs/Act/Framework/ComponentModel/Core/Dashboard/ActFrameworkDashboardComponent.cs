// Stands in for Act.Framework.ComponentModel.Core.Dashboard.ActFrameworkDashboardComponent (outside code that can't be had):
// the host's data side of a dashboard component; it tells the component when it is connected and when to display.
namespace Act.Framework.ComponentModel.Core.Dashboard
{
    public class ActFrameworkDashboardComponent
    {
        // Raised without arguments: the dashboard components hand parameterless methods to them.
        public event System.Action Connected;
        public event System.Action Display;

        /// <summary>The framework the dashboard is connected to (null until it is).</summary>
        public Act.Framework.ActFramework Framework { get; set; }

        /// <summary>The dashboard connected to the framework: Connected, then Display.</summary>
        internal void Connect(Act.Framework.ActFramework framework)
        {
            Framework = framework;
            OnConnected();
            OnDisplay();
        }

        protected virtual void OnConnected() { Connected?.Invoke(); }
        protected virtual void OnDisplay() { Display?.Invoke(); }
    }
}
