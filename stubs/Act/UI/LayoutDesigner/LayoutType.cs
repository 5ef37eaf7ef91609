// Stands in for Act.UI.LayoutDesigner.LayoutType (outside code that can't be had): the kinds of detail-view layout.
namespace Act.UI.LayoutDesigner
{
    public enum LayoutType
    {
        ContactLayout,
        CompanyLayout,
        GroupLayout,
        OpportunityLayout,
        OpportunityDetail
    }
}
