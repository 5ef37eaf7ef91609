// Stands in for Act.Framework.Activities.IActivity (outside code that can't be had): the interface that the project's declarations name.
namespace Act.Framework.Activities
{
    public interface IActivity
    {
        /// <summary>The companies, groups and opportunities the activity is linked to.</summary>
        Act.Framework.Companies.CompanyList GetCompanies();
        Act.Framework.Groups.GroupList GetGroups();
        Act.Framework.Opportunities.OpportunityList GetOpportunities();

        /// <summary>The activity's ID.</summary>
        System.Guid ActivityId { get; }

        /// <summary>The activity's type.</summary>
        ActivityType Type { get; }

        /// <summary>How often the activity recurs (None: it does not).</summary>
        ActivityRecurPeriod RecurPeriod { get; }
    }
}
