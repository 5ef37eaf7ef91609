/*
 * Finds an ACT history field descriptor from a loosely written field name.
 * GetHistoryFieldDescriptorByANY cleans up the name, maps a few underscore names to descriptor
 * names, then tries the single-property lookups in turn and returns the first hit. Each lookup
 * enumerates hostFramework.Histories.GetFieldDescriptors() from the start and compares one
 * property without regard to case.
 */
using System;

using Act.Framework;
using Act.Framework.Histories;
using Act.UI;

namespace Gallanex.AI.Common
{
    public static class HelpersHistory
    {
        /// <summary>
        /// Returns null for a null framework or a blank name, and also when no step finds a match.
        /// </summary>
        public static HistoryFieldDescriptor GetHistoryFieldDescriptorByANY(string fieldName, ActFramework hostFramework)
        {
            if (hostFramework == null)
                return null;

            if (string.IsNullOrWhiteSpace(fieldName))
                return null;

            fieldName = fieldName.Trim();

            // Strips a leading "HISTORY " qualifier. The first space is at index 7, so everything
            // from index 8 on is kept; for example, "History Regarding" becomes "Regarding".
            if (fieldName.StartsWith("HISTORY ", StringComparison.OrdinalIgnoreCase))
            {
                fieldName = fieldName.Substring(fieldName.IndexOf(" ", StringComparison.Ordinal) + 1);
            }

            // This runs after the first strip, so "HISTORY TBL_HISTORY.EDIT_DATE" reduces to
            // "EDIT_DATE" and then hits the switch.
            if (fieldName.StartsWith("TBL_HISTORY.", StringComparison.OrdinalIgnoreCase))
            {
                fieldName = fieldName.Substring("TBL_HISTORY.".Length);
            }

            HistoryFieldDescriptor historyFieldDescriptor = null;

            // These aliases map to descriptor Names. If the named descriptor is absent, the result
            // stays null and the general lookups below run with the original underscore name.
            switch (fieldName.ToUpperInvariant())
            {
                case "CREATE_DATE":
                    historyFieldDescriptor = GetHistoryFieldDescriptorByName(hostFramework, "CREATEDATE");
                    break;
                case "EDIT_DATE":
                    historyFieldDescriptor = GetHistoryFieldDescriptorByName(hostFramework, "EDITDATE");
                    break;
                case "START_DATE_TIME":
                    historyFieldDescriptor = GetHistoryFieldDescriptorByName(hostFramework, "STARTDATE");
                    break;
                case "END_DATE_TIME":
                    historyFieldDescriptor = GetHistoryFieldDescriptorByName(hostFramework, "ENDDATE");
                    break;
                case "RECORD_MANAGER":
                    historyFieldDescriptor = GetHistoryFieldDescriptorByName(hostFramework, "ManageUserName");
                    break;
                case "HISTORY_TYPE":
                    historyFieldDescriptor = GetHistoryFieldDescriptorByName(hostFramework, "HISTORYTYPE");
                    break;
            }

            if (historyFieldDescriptor != null)
            {
                return historyFieldDescriptor;
            }

            // Order matters: DisplayName is tried before Name, so if one field's display name
            // equals another field's Name, the display-name match is returned.
            historyFieldDescriptor = GetHistoryFieldDescriptorByDisplayName(hostFramework, fieldName);
            if (historyFieldDescriptor != null)
            {
                return historyFieldDescriptor;
            }

            historyFieldDescriptor = GetHistoryFieldDescriptorByName(hostFramework, fieldName);
            if (historyFieldDescriptor != null)
            {
                return historyFieldDescriptor;
            }

            historyFieldDescriptor = GetHistoryFieldDescriptorByColumnName(hostFramework, fieldName);
            if (historyFieldDescriptor != null)
            {
                return historyFieldDescriptor;
            }

            historyFieldDescriptor = GetHistoryFieldDescriptorByDataMember(hostFramework, fieldName);
            if (historyFieldDescriptor != null)
            {
                return historyFieldDescriptor;
            }

            // Last resort for qualified names: the text after the first dot is tried again by
            // column name, then name, then display name; for example, "CONTACT.Regarding" is
            // retried as "Regarding". A trailing dot leaves no text after it, so this step is
            // skipped.
            int dotIndex = fieldName.IndexOf(".", StringComparison.Ordinal);
            if (dotIndex >= 0 && dotIndex < fieldName.Length - 1)
            {
                string suffixToken = fieldName.Substring(dotIndex + 1);

                historyFieldDescriptor = GetHistoryFieldDescriptorByColumnName(hostFramework, suffixToken);
                if (historyFieldDescriptor != null)
                {
                    return historyFieldDescriptor;
                }

                historyFieldDescriptor = GetHistoryFieldDescriptorByName(hostFramework, suffixToken);
                if (historyFieldDescriptor != null)
                {
                    return historyFieldDescriptor;
                }

                historyFieldDescriptor = GetHistoryFieldDescriptorByDisplayName(hostFramework, suffixToken);
            }

            // Holds the display-name result of the retry on the text after the dot, or null if no
            // step matched.
            return historyFieldDescriptor;
        }

        /// <summary>
        /// Returns the first descriptor whose DisplayName equals displayName, ignoring case. Null
        /// or blank input returns null without enumerating.
        /// </summary>
        public static HistoryFieldDescriptor GetHistoryFieldDescriptorByDisplayName(ActFramework hostFramework, string displayName)
        {
            if (hostFramework == null || string.IsNullOrWhiteSpace(displayName))
            {
                return null;
            }

            foreach (HistoryFieldDescriptor fieldDescriptor in hostFramework.Histories.GetFieldDescriptors())
            {
                if (fieldDescriptor != null &&
                    string.Equals(displayName, fieldDescriptor.DisplayName, StringComparison.OrdinalIgnoreCase))
                {
                    return fieldDescriptor;
                }
            }

            return null;
        }

        /// <summary>
        /// The same scan as the display-name lookup, but matched on Name. ByANY also calls it with
        /// the fixed names from its switch.
        /// </summary>
        public static HistoryFieldDescriptor GetHistoryFieldDescriptorByName(ActFramework hostFramework, string fieldName)
        {
            if (hostFramework == null || string.IsNullOrWhiteSpace(fieldName))
            {
                return null;
            }

            foreach (HistoryFieldDescriptor fieldDescriptor in hostFramework.Histories.GetFieldDescriptors())
            {
                if (fieldDescriptor != null &&
                    string.Equals(fieldName, fieldDescriptor.Name, StringComparison.OrdinalIgnoreCase))
                {
                    return fieldDescriptor;
                }
            }

            return null;
        }

        /// <summary>
        /// The same scan, matched on ColumnName. ByANY tries it both for the whole name and for the
        /// text after a dot.
        /// </summary>
        public static HistoryFieldDescriptor GetHistoryFieldDescriptorByColumnName(ActFramework hostFramework, string columnName)
        {
            if (hostFramework == null || string.IsNullOrWhiteSpace(columnName))
            {
                return null;
            }

            foreach (HistoryFieldDescriptor fieldDescriptor in hostFramework.Histories.GetFieldDescriptors())
            {
                if (fieldDescriptor != null &&
                    string.Equals(columnName, fieldDescriptor.ColumnName, StringComparison.OrdinalIgnoreCase))
                {
                    return fieldDescriptor;
                }
            }

            return null;
        }

        public static HistoryFieldDescriptor GetHistoryFieldDescriptorByDataMember(ActFramework hostFramework, string dataMember)
        {
            if (hostFramework == null || string.IsNullOrWhiteSpace(dataMember))
            {
                return null;
            }

            foreach (HistoryFieldDescriptor fieldDescriptor in hostFramework.Histories.GetFieldDescriptors())
            {
                if (fieldDescriptor != null &&
                    string.Equals(dataMember, fieldDescriptor.Name, StringComparison.OrdinalIgnoreCase))
                {
                    return fieldDescriptor;
                }
            }

            return null;
        }
    }
}
