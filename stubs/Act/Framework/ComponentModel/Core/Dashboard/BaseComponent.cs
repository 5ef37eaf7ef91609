// Stands in for Act.Framework.ComponentModel.Core.Dashboard.BaseComponent (outside code that can't be had):
// the base control of a dashboard component, with header and footer text, a filter button and the
// host's framework component it shows.
namespace Act.Framework.ComponentModel.Core.Dashboard
{
    public class BaseComponent : System.Windows.Forms.UserControl
    {
        private ActFrameworkDashboardComponent frameworkDashboardComponent;

        public string Header { get; set; }
        public string Footer { get; set; }
        public bool ShowFooter { get; set; }
        public bool ShowFilterButton { get; set; }
        public bool ShowHeader { get; set; } = true;

        /// <summary>The filter text shown in the component's filter bar.</summary>
        public string FilterText { get; set; } = "";
        public FilterBarPlacement FilterBarLocation { get; set; }

        /// <summary>The dashboard's framework side of this component (as FrameworkDashboardComponent).</summary>
        public ActFrameworkDashboardComponent FrameworkComponent { get { return FrameworkDashboardComponent; } }

        public event System.EventHandler<FilterEventArgs> FilterClick;

        public ActFrameworkDashboardComponent FrameworkDashboardComponent
        {
            get { return frameworkDashboardComponent; }
            set
            {
                OnFrameworkDashboardComponentChanging(frameworkDashboardComponent, value);
                frameworkDashboardComponent = value;
                OnFrameworkDashboardComponentChanged(value);
            }
        }

        protected virtual void OnFrameworkDashboardComponentChanging(ActFrameworkDashboardComponent oldFrameworkDashboardComponent, ActFrameworkDashboardComponent newFrameworkDashboardComponent) { }
        protected virtual void OnFrameworkDashboardComponentChanged(ActFrameworkDashboardComponent frameworkDashboardComponent) { }
        protected virtual void OnFilterClick(FilterEventArgs e) { FilterClick?.Invoke(this, e); }
    }
}
