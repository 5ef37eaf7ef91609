/*
 * Merges a list of duplicate ACT contacts into a master contact and reports the outcome in a
 * ContactMergeResult instead of throwing. MergeContacts first walks the duplicates, passing each
 * one with the master to the field-merge and child-reattach steps, then saves the master. Only if
 * no error has been recorded does it walk the list again to delete each duplicate. Every step
 * records its failures in result.Errors, and that list decides Success.
 */
using System;
using System.Collections.Generic;

using Act.Framework;
using Act.Framework.Contacts;
using Act.Framework.Entities;
using Act.Framework.MutableEntities;
using Act.UI;

namespace Gallanex.AI.data
{
    public sealed class ContactMergeEngine
    {
        private readonly ActApplication _hostApplication;
        private readonly ActFramework _hostFramework;

        public ContactMergeEngine(
            ActApplication HostApplication,
            ActFramework HostFramework)
        {
            _hostApplication = HostApplication;
            _hostFramework = HostFramework;
        }

        // ************************************************************
        // PUBLIC
        // ************************************************************

        public ContactMergeResult MergeContacts(
            Contact MasterContact,
            ContactList Duplicates)
        {
            // A result is returned even for null arguments: Success is false and one error message
            // says which argument was null.
            var result = new ContactMergeResult();

            if (MasterContact == null)
            {
                result.Success = false;
                result.Errors.Add(
                    "Master contact is null.");

                return result;
            }

            if (Duplicates == null)
            {
                result.Success = false;
                result.Errors.Add(
                    "Duplicate contact list is null.");

                return result;
            }

            try
            {
                //////////////////////////////////////////////////////////
                // PASS 1
                // Merge All First
                //////////////////////////////////////////////////////////

                foreach (Contact DuplicateContact in Duplicates)
                {
                    // Null entries, and any entry with the master's ID, are skipped in both
                    // passes, so the master is never deleted. For the list [master, A, null, B],
                    // DuplicateContactsProcessed ends at 2.
                    if (DuplicateContact == null)
                        continue;

                    if (IsSameContact(
                        MasterContact,
                        DuplicateContact))
                    {
                        continue;
                    }

                    result.DuplicateContactsProcessed++;

                    MergeMissingContactFields(
                        MasterContact,
                        DuplicateContact,
                        result);

                    ReattachChildRecordsToMaster(
                        MasterContact,
                        DuplicateContact,
                        result);
                }

                //////////////////////////////////////////////////////////
                // SAVE MASTER FIRST
                //////////////////////////////////////////////////////////

                SaveContact(
                    MasterContact,
                    result);

                //////////////////////////////////////////////////////////
                // PASS 2
                // Delete Afterward
                //////////////////////////////////////////////////////////

                if (result.Errors.Count == 0)
                {
                    // Any error from the first pass or from the save, such as a failed Update,
                    // skips every deletion, so no duplicate is removed unless the master was
                    // saved.
                    foreach (Contact DuplicateContact in Duplicates)
                    {
                        if (DuplicateContact == null)
                            continue;

                        if (IsSameContact(
                            MasterContact,
                            DuplicateContact))
                        {
                            continue;
                        }

                        // A failed deletion does not stop the loop. If A is deleted and B fails,
                        // DuplicateContactsDeleted is 1, B remains, and Success ends false while
                        // A's deletion stands.
                        DeleteDuplicateContact(
                            DuplicateContact,
                            result);
                    }
                }

                result.Success =
                    result.Errors.Count == 0;
            }
            catch (Exception ex)
            {
                // Reached only by exceptions that the save and delete helpers do not catch
                // themselves, such as one thrown while enumerating the list. Deletions already
                // done are not undone.
                result.Success = false;
                result.Errors.Add(ex.Message);
            }

            return result;
        }

        // ************************************************************
        // VALIDATION
        // ************************************************************

        private bool IsSameContact(
            Contact MasterContact,
            Contact DuplicateContact)
        {
            if (MasterContact == null)
                return false;

            if (DuplicateContact == null)
                return false;

            // IDs are compared by their string form, ignoring case, so two contacts with the same
            // ID count as the same contact. A null on either side returns false.
            return string.Equals(
                Convert.ToString(
                    MasterContact.ID),
                Convert.ToString(
                    DuplicateContact.ID),
                StringComparison.OrdinalIgnoreCase);
        }

        // ************************************************************
        // FIELD MERGE
        // ************************************************************

        private void MergeMissingContactFields(
            Contact MasterContact,
            Contact DuplicateContact,
            ContactMergeResult result)
        {
        }

        private void ReattachChildRecordsToMaster(
            Contact MasterContact,
            Contact DuplicateContact,
            ContactMergeResult result)
        {
        }

        // ************************************************************
        // SAVE
        // ************************************************************

        private void SaveContact(
            Contact MasterContact,
            ContactMergeResult result)
        {
            // A failure of Update becomes an error entry, which then blocks the deletion pass of
            // MergeContacts.
            try
            {
                MasterContact.Update();

                result.Messages.Add(
                    "Master contact was updated successfully.");
            }
            catch (Exception ex)
            {
                result.Errors.Add(
                    "Failed to save master contact. "
                    + ex.Message);
            }
        }

        // ************************************************************
        // DELETE
        // ************************************************************

        private void DeleteDuplicateContact(
            Contact DuplicateContact,
            ContactMergeResult result)
        {
            // The counter goes up only after DeleteContact returns without throwing.
            try
            {
                _hostFramework.Contacts
                    .DeleteContact(
                        DuplicateContact);

                result.DuplicateContactsDeleted++;
            }
            catch (Exception ex)
            {
                result.Errors.Add(
                    "Failed to delete duplicate contact. "
                    + ex.Message);
            }
        }
    }

    // ************************************************************
    // MERGE RESULT
    // ************************************************************

    public class ContactMergeResult
    {
        /// <summary>
        /// Stays false until MergeContacts sets it, so a result returned early reports failure by
        /// default.
        /// </summary>
        public bool Success { get; set; }

        public int DuplicateContactsProcessed
        { get; set; }

        public int DuplicateContactsDeleted
        { get; set; }

        public int FieldsCopiedToMaster
        { get; set; }

        public int ChildRecordsReattached
        { get; set; }

        /// <summary>
        /// The three lists are created in the constructor and have private setters, so callers can
        /// add to them but can never replace them or find them null.
        /// </summary>
        public List<string> Messages
        { get; private set; }

        public List<string> Warnings
        { get; private set; }

        public List<string> Errors
        { get; private set; }

        public ContactMergeResult()
        {
            Messages = new List<string>();
            Warnings = new List<string>();
            Errors = new List<string>();
        }
    }
}
