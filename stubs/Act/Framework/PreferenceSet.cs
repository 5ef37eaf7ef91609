// Stands in for a set of ACT! preferences (ActFramework.Preferences.UserPreferences): values by key ("General/
// DefaultWordProcessor", "Scheduling/ClearingActivities" ...), read from the data file's Preference rows of the
// logged-on user (a row without a user holds everyone's value).
using System;
using System.Data;

namespace Act.Framework
{
    public class PreferenceSet
    {
        private readonly ActFramework framework;

        internal PreferenceSet(ActFramework framework) { this.framework = framework; }

        /// <summary>The value of the key for the logged-on user (else the one for everyone), or "" where none is set.</summary>
        public string GetStringValue(string key)
        {
            DataTable t = framework.Store == null ? null : framework.Store.Table("Preference");
            if (t == null || key == null) return string.Empty;
            string user = framework.CurrentUser == null ? null : framework.CurrentUser.Name;
            string common = null;
            foreach (DataRow r in t.Rows)
            {
                if (r.RowState == DataRowState.Deleted || !string.Equals(r["Key"] as string, key, StringComparison.OrdinalIgnoreCase)) continue;
                string owner = t.Columns.Contains("User") ? r["User"] as string : null;
                if (string.IsNullOrEmpty(owner)) common = r["Value"] as string;
                else if (string.Equals(owner, user, StringComparison.OrdinalIgnoreCase)) return r["Value"] as string ?? string.Empty;
            }
            return common ?? string.Empty;
        }
    }
}
