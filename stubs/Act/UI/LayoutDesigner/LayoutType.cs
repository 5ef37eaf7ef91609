// Stands in for Act.UI.LayoutDesigner.LayoutType (outside code that can't be had): the kinds of detail-view layout.
namespace Act.UI.LayoutDesigner
{
    public enum LayoutType
    {
        ContactLayout,
        CompanyLayout,
        GroupLayout,
        OpportunityLayout,
        OpportunityDetail,
        /// <summary>A layout that ships with ACT! (not one the users designed).</summary>
        BuiltIn,
        /// <summary>The current detail view's layout file (.lay); read here as the contact layout.</summary>
        Lay,
        /// <summary>The layout of the current record form; read here as the contact layout.</summary>
        Form,
        // The detail views' names for the same layouts.
        ContactDetailView = ContactLayout,
        CompanyDetailView = CompanyLayout,
        GroupDetailView = GroupLayout,
        OpportunityDetailView = OpportunityLayout,
        /// <summary>The main window's layout and its standard view menu; read here as the contact layout.</summary>
        MainForm,
        StandardViewMenu,
        /// <summary>The layout whose actions the AI scripts run; read here as the contact layout.</summary>
        Script,
        /// <summary>The layout of the window the AI designer overlay lies over; read here as the contact layout.</summary>
        Window
    }
}
