// Stands in for Act.Shared.ComponentModel.CustomDashboardComponentAttribute (outside code that can't be had): marks a control as a dashboard component for the host.
namespace Act.Shared.ComponentModel
{
    public class CustomDashboardComponentAttribute : System.Attribute
    {
        public CustomDashboardComponentAttribute(bool isCustomDashboardComponent) { IsCustomDashboardComponent = isCustomDashboardComponent; }
        public bool IsCustomDashboardComponent { get; }
    }
}
