// Stands in for Act.Framework.Features.FeatureManager: which features the user logged on may use.
// Defining fields and exporting list views to Excel are for administrators and managers.
using System;

namespace Act.Framework.Features
{
    public class FeatureManager
    {
        public const string Database_DefineFields = "Database_DefineFields";
        public const string DataExchange_ExportToExcel_ListViewsOnly = "DataExchange_ExportToExcel_ListViewsOnly";
        public const string Opportunities_DeleteMyOpportunities = "Opportunities_DeleteMyOpportunities";
        public const string Opportunities_DeleteOthersOpportunities = "Opportunities_DeleteOthersOpportunities";

        private readonly ActFramework framework;

        internal FeatureManager(ActFramework framework) { this.framework = framework; }

        public bool IsAllowed(string feature)
        {
            if (framework.CurrentUser == null) return false;
            string role = framework.CurrentUser.Role.Name;
            bool admin = string.Equals(role, "Administrator", StringComparison.OrdinalIgnoreCase)
                      || string.Equals(role, "Manager", StringComparison.OrdinalIgnoreCase);
            switch (feature)
            {
                case Database_DefineFields:
                case DataExchange_ExportToExcel_ListViewsOnly:
                    return admin;
                default:
                    return true;
            }
        }
    }
}
