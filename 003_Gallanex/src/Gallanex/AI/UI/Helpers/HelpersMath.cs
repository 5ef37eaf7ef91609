/*
 * Builds an expression string from a formula by replacing bracketed [Table.Field] tokens with
 * values from the current records, and maps field types to the literal defaults used for empty
 * values. GetExpression handles tokens from left to right. It substitutes only contact-table
 * tokens and stops at the first token from any other table or at the first '[' with no closing
 * ']'. When no contact is passed, the first one linked to the host company, group or opportunity
 * is used. After the loop, escaped brackets are restored and doubled '#' marks are collapsed.
 */
using System;
using System.Data;
using System.Windows.Forms;

using Gallanex.AI.Common;
using Gallanex.UI.Common;

using Act.Framework;
using Act.Framework.Entities;
using Act.Framework.Companies;
using Act.Framework.ComponentModel;
using Act.Framework.Contacts;
using Act.Framework.Database;
using Act.Framework.Groups;
using Act.Framework.Opportunities;
using Act.Shared.Collections;

using Act.Framework.CustomEntities;

namespace Gallanex.AI.UI.helpers
{
    public static class HelpersMath
    {
        /// <summary>
        /// These are the literals used for an empty field, by type: 0 for numbers, false for
        /// booleans, an empty quoted string for text, and a date written between # marks.
        /// </summary>
        private const string conReplaceNumber = "0";
        private const string conReplaceBoolean = "false";
        private const string conReplaceText = "\"\"";
        private const string conReplaceDate = "#1/1/1900#";

        public static string GetExpression(object hostApplication, ActFramework hostFramework, string formula, CustomEntity entityRecord, CustomSubEntityManager<CustomSubEntity> entityManager, CustomSubEntityManager<OpportunityProduct> productManager, Act.Framework.Contacts.Contact currentContact, Act.Framework.Companies.Company currentCompany, Act.Framework.Groups.Group currentGroup, Act.Framework.Opportunities.Opportunity currentOpportunity, Act.Framework.Opportunities.OpportunityProduct currentOpportunityProduct, HelpersACTData.ACTTableName hostTableName, Form cForm)
        {
            try
            {
                string tempStr = formula;

                // Each pass handles the first '[' still in the string. A replaced token
                // disappears, so the next pass moves on, while a break leaves all remaining tokens
                // in the result.
                while (tempStr.IndexOf("[", StringComparison.Ordinal) != -1)
                {
                    string replacement = string.Empty;
                    int firstDivider = tempStr.IndexOf("[", StringComparison.Ordinal);
                    // The closing ']' is searched only after the opening one. When there is none,
                    // the loop breaks and the rest of the string is returned unchanged apart from
                    // the final replacements.
                    int secondDivider = tempStr.IndexOf("]", firstDivider + 1, StringComparison.Ordinal);
                    {
                        if (secondDivider == -1)
                        {
                            break;
                        }

                        // The token text is split at its first '.', so
                        // "CUST_CONTACTTABLE1.ContactID" gives table "CUST_CONTACTTABLE1" and
                        // field "ContactID". Without a '.', table and field are both the whole
                        // token. For example, "[Price]" is read as a table named "Price", which is
                        // not a contact table, so it stops the loop.
                        string field = tempStr.Substring(firstDivider + 1, secondDivider - firstDivider - 1);
                        string fieldName = field;
                        int index = fieldName.IndexOf(".", StringComparison.Ordinal);
                        if (index != -1)
                        {
                            fieldName = fieldName.Substring(index + 1);
                        }

                        string tableName = field;
                        index = tableName.IndexOf(".", StringComparison.Ordinal);
                        if (index != -1)
                        {
                            tableName = tableName.Substring(0, index);
                        }

                        var contactTableName = HelpersACTData.GetTableName(HelpersACTData.ACTTableName.Contact);

                        // A contact token names either the table that GetTableName returns for
                        // Contact, compared case-insensitively, or any table whose name starts
                        // with CUST_CONTACTTABLE.
                        if (string.Equals(tableName, contactTableName, StringComparison.OrdinalIgnoreCase) || tableName.StartsWith("CUST_CONTACTTABLE", StringComparison.OrdinalIgnoreCase))
                        {
                            // Find a contact from the host record if none was provided
                            if (currentContact == null)
                            {
                                // The first contact is taken from the host record's linked
                                // contacts, fetched with the sort order built in each case. If the
                                // host record is null or has no contacts, currentContact stays
                                // null.
                                switch (hostTableName)
                                {
                                    case HelpersACTData.ACTTableName.Company:
                                        var sortCriteriaC = new SortCriteria[] { new SortCriteria(hostFramework.Companies.GetCompanyFieldDescriptor("TBL_COMPANY.NAME", true), System.ComponentModel.ListSortDirection.Ascending) };
                                        var companyContacts = currentCompany?.GetLinkedContacts(sortCriteriaC);
                                        if (companyContacts != null && companyContacts.Count > 0) currentContact = companyContacts[0];
                                        break;
                                    case HelpersACTData.ACTTableName.Group:
                                        var sortCriteriaG = new SortCriteria[] { new SortCriteria(hostFramework.Groups.GetGroupFieldDescriptor("TBL_GROUP.NAME", true), System.ComponentModel.ListSortDirection.Ascending) };
                                        var groupContacts = currentGroup?.GetContacts(sortCriteriaG);
                                        if (groupContacts != null && groupContacts.Count > 0) currentContact = groupContacts[0];
                                        break;
                                    case HelpersACTData.ACTTableName.Opportunity:
                                        var sortCriteriaO = new SortCriteria[] { new SortCriteria(hostFramework.Opportunities.GetMutableEntityFieldDescriptor("OPPORTUNITY_NAME", Act.Framework.MutableEntities.FieldNameType.ViewName), System.ComponentModel.ListSortDirection.Ascending) };
                                        var opptyContacts = currentOpportunity?.GetContacts(sortCriteriaO);
                                        if (opptyContacts != null && opptyContacts.Count > 0) currentContact = opptyContacts[0];
                                        break;
                                    case HelpersACTData.ACTTableName.CustomTable:
                                        var sortCriteriaCT = new SortCriteria[] { new SortCriteria(hostFramework.Groups.GetGroupFieldDescriptor("TBL_CONTACT.FULLNAME", true), System.ComponentModel.ListSortDirection.Ascending) };
                                        break;
                                }
                            }

                            ContactFieldDescriptor descriptor = null;
                            if (descriptor != null)
                            {
                                var fieldValue = currentContact == null ? null : descriptor.GetValue(currentContact);
                                if (fieldValue != null)
                                {
                                    switch (descriptor.ACTFieldType)
                                    {
                                        case FieldDataType.Decimal:
                                        case FieldDataType.Numeric:
                                        case FieldDataType.Integer:
                                            replacement = HelpersStrings.StripNonNumeric(fieldValue.ToString());
                                            break;
                                        case FieldDataType.DateTime:
                                        case FieldDataType.Date:
                                        case FieldDataType.Time:
                                        case FieldDataType.TimeStamp:
                                            replacement = "#" + fieldValue?.ToString() + "#";
                                            break;
                                        case FieldDataType.Boolean:
                                            replacement = fieldValue.ToString().ToLowerInvariant();
                                            break;
                                        default:
                                            replacement = "\"" + fieldValue?.ToString() + "\"";
                                            break;
                                    }
                                }
                                else
                                {
                                    replacement = GetEmptyFieldReplacement(descriptor.ACTFieldType);
                                }

                                if (string.IsNullOrEmpty(replacement))
                                {
                                    replacement = GetEmptyFieldReplacement(descriptor.ACTFieldType);
                                }
                            }
                            else if (string.Equals(fieldName, "ContactID", StringComparison.OrdinalIgnoreCase))
                            {
                                // With no contact available, the whole method returns an empty
                                // string rather than a partial expression.
                                if (currentContact == null)
                                {
                                    return string.Empty;
                                }
                                replacement = currentContact.ID.ToString();
                            }
                            else
                            {
                                // Any other field name on a contact table also ends the method
                                // with an empty string.
                                return string.Empty;
                            }

                            // Replace removes every copy of the same token at once, so
                            // "[X.ContactID] - [X.ContactID]" is resolved in one pass.
                            tempStr = tempStr.Replace("[" + field + "]", replacement);
                        }
                        else
                        {
                            // A token from a non-contact table ends processing, so it and every
                            // later token stay in the output.
                            break;
                        }
                    }
                }

                // '##' becomes '#', and '<<<' and '>>>' turn back into '[' and ']' only after the
                // loop, so a formula can carry literal brackets that the token search never sees.
                tempStr = tempStr.Replace("##", "#");
                tempStr = tempStr.Replace("<<<", "[");
                tempStr = tempStr.Replace(">>>", "]");

                return tempStr;
            }
            catch
            {
                throw;
            }
        }

        /// <summary>
        /// Picks the empty-value literal for a field type. The date and time types share the date
        /// literal, the numeric types give 0, booleans give false, and every other type gives the
        /// empty quoted string.
        /// </summary>
        private static string GetEmptyFieldReplacement(FieldDataType fieldType)
        {
            switch (fieldType)
            {
                case FieldDataType.DateTime:
                case FieldDataType.Date:
                case FieldDataType.Time:
                case FieldDataType.TimeStamp:
                    return conReplaceDate;
                case FieldDataType.Decimal:
                case FieldDataType.Numeric:
                case FieldDataType.Integer:
                    return conReplaceNumber;
                case FieldDataType.Boolean:
                    return conReplaceBoolean;
                default:
                    return conReplaceText;
            }
        }
    }
}
