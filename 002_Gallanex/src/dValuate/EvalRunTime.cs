/*
 * Gives code that runs inside an Act host a set of helpers. They read, convert and write field
 * values on the current contact, company, group, opportunity, product line and custom sub-entity
 * record, and they query related activities, histories, notes, companies, groups and master lists,
 * merge templates to HTML and create e-mails. EvaluateIt must run first, because it stores the
 * host application, framework, form, record and entity manager in fields that every other method
 * reads. Field lookups scan a framework descriptor collection and match by name, ignoring case.
 * Getters turn empty fields into typed defaults, and the older setters coerce incoming values to
 * the field's data type before writing.
 */
using Act.Framework;
using Act.Framework.Activities;
using Act.Framework.ComponentModel;
using Act.Framework.Companies;
using Act.Framework.Contacts;
using Act.Framework.CustomEntities;
using Act.Framework.Database;
using Act.Framework.Entities;
using Act.Framework.Groups;
using Act.Framework.Histories;
using Act.Framework.MutableEntities;
using Act.Framework.Notes;
using Act.Framework.Opportunities;
using Act.Shared.Collections;
using Act.UI.Controls;
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.OleDb;
using System.IO;
using System.Windows.Forms;
using Act.UI;
using System.ComponentModel;
using static Act.Framework.ComparisonFilterCriteria;
using System.Linq;

namespace dValuate
{
    /// <summary>
    /// Holds one evaluation's context in instance fields, so a single instance serves one record at
    /// a time; calling EvaluateIt again replaces the whole context.
    /// </summary>
    class EvalRunTime
    {
        #region Global Variables
        #region Global Header Variables which is necessary
        /// <summary>
        /// Source of ApplicationState, whose Current* entities and lists are what the table-based
        /// getters and setters read and write. It is assigned only by EvaluateIt, so any other
        /// method called first dereferences null.
        /// </summary>
        private ActApplication HostApplication;
        /// <summary>
        /// EvaluateIt assigns the same instance here as HostApplication; the methods shown all read
        /// through HostApplication.
        /// </summary>
        private ActApplication App; //populated from HostApplications
        /// <summary>
        /// Supplies the descriptor collections for contacts, companies, groups, opportunities,
        /// activities, notes and histories, and the queries for them; null until EvaluateIt runs.
        /// </summary>
        private ActFramework HostFramework;
        private Form Form;

        /// <summary>
        /// The custom sub-entity record under evaluation. The getter and setter that take only a
        /// display name read and write it, and EvaluateIt saves it in its finally block.
        /// </summary>
        private CustomSubEntity Record;
        /// <summary>
        /// After EvaluateIt this holds the same reference as Record; the Product branch of the
        /// table setter writes to it and saves it through this name.
        /// </summary>
        private CustomSubEntity SubEntityItem;
        /// <summary>
        /// Manager for Record's entity type. Its custom descriptors drive the display-name-only
        /// getter and setter, and the default branch of the table setter compares table names
        /// against its ManagedEntity name and display name.
        /// </summary>
        private CustomSubEntityManager<CustomSubEntity> EntityManager;                        
        #endregion

        #region Other Global Variable
        #endregion
        #endregion
        #region EvaluateIt Function
        /// <summary>
        /// Stores the caller's context in the shared fields and returns null. Because the save sits
        /// in finally, Record.Update is attempted whenever Record is non-null, both after the
        /// assignments succeed and when an exception is rethrown.
        /// </summary>
        public object EvaluateIt(ActApplication HostApplication, ActFramework HostFramework, Form Form, CustomSubEntity Record, CustomSubEntityManager<CustomSubEntity> EntityManager)
        {
            // Record and SubEntityItem receive the same reference here, as do HostApplication and
            // App, so a write through either name is visible through the other.
            try
            {
                this.HostApplication = HostApplication;
                this.App = HostApplication;
                this.HostFramework = HostFramework;
                this.Form = Form;
                this.Record = Record;
                this.SubEntityItem = Record;
                this.EntityManager = EntityManager;
            }
            catch (System.Exception ex)
            {
                throw ex;
            }
            finally
            {
                // The save runs after the assignments on every path. A null Record skips it
                // silently, so a caller may pass null when there is no record to persist.
                if (this.Record != null)
                {
                    this.Record.Update();
                }
            }

            return null;
        }
        #endregion       

        #region Get/Set Date

        #region Tables
        //Table:   Contact
        //Company: Company
        //Group:   Group

        #region Getters
        private object GetValue(string tableName, string displayName)
        {
            // Reads one field from the entity the host currently shows, chosen by tableName. Each
            // branch scans that entity type's descriptors and returns on the first display-name
            // match. An empty field yields GetDefaultValue for its type, so an empty Integer field
            // reads as 0 and an empty Date field reads as DateTime.MinValue, never null.
            try
            {
                // The switch compares strings exactly, case included. 'contact', 'Product' or any
                // custom entity name matches no case and ends at the empty-string return without
                // reading anything.
                switch (tableName)
                {
                    case "Contact":
                        {
                            foreach (DBFieldDescriptor field in HostFramework.Contacts.GetFieldDescriptors())
                            {
                                // Both sides are upper-cased with the current culture before
                                // comparing, so 'company name' matches 'Company Name'. A null
                                // displayName throws NullReferenceException on the first
                                // descriptor.
                                if (displayName.ToUpper() == field.DisplayName.ToUpper())
                                {
                                    // The contact is read from ApplicationState at call time, so a
                                    // user moving to another contact between calls changes which
                                    // record is read.
                                    object retobj = field.GetValue(HostApplication.ApplicationState.CurrentContact);
                                    if (retobj == null)
                                    {
                                        return GetDefaultValue(field.ACTFieldType);
                                    }
                                    else
                                    {
                                        return retobj;
                                    }
                                }
                            }
                        }
                        // Reached only when no descriptor matched; control falls to the shared
                        // empty-string return.
                        break;
                    case "Company":
                        {
                            foreach (DBFieldDescriptor field in HostFramework.Companies.GetFieldDescriptors())
                            {
                                if (displayName.ToUpper() == field.DisplayName.ToUpper())
                                {
                                    // Reads the host's current company; a null CurrentCompany is
                                    // handed to field.GetValue unchanged.
                                    object retobj = field.GetValue(HostApplication.ApplicationState.CurrentCompany);
                                    if (retobj == null)
                                    {
                                        return GetDefaultValue(field.ACTFieldType);
                                    }
                                    else
                                    {
                                        return retobj;
                                    }
                                }
                            }
                        }
                        break;
                    case "Group":
                        {
                            foreach (DBFieldDescriptor field in HostFramework.Groups.GetFieldDescriptors())
                            {
                                if (displayName.ToUpper() == field.DisplayName.ToUpper())
                                {
                                    // Reads the host's current group, following the same pattern
                                    // as the contact branch.
                                    object retobj = field.GetValue(HostApplication.ApplicationState.CurrentGroup);
                                    if (retobj == null)
                                    {
                                        return GetDefaultValue(field.ACTFieldType);
                                    }
                                    else
                                    {
                                        return retobj;
                                    }
                                }
                            }
                        }
                        break;
                    case "Opportunity":
                        {
                            foreach (DBFieldDescriptor field in HostFramework.Opportunities.GetFieldDescriptors())
                            {
                                if (displayName.ToUpper() == field.DisplayName.ToUpper())
                                {
                                    // Reads the host's current opportunity. No Product case exists
                                    // in this getter, although the setter below has one.
                                    object retobj = field.GetValue(HostApplication.ApplicationState.CurrentOpportunity);
                                    if (retobj == null)
                                    {
                                        return GetDefaultValue(field.ACTFieldType);
                                    }
                                    else
                                    {
                                        return retobj;
                                    }
                                }
                            }
                        }

                        break;
                }

                // Returned for an unknown table and for an unmatched field alike. A caller cannot
                // tell either apart from a text field whose stored value is empty, since
                // GetDefaultValue also gives string.Empty for text.
                return string.Empty;
            }
            catch (System.Exception)
            {
                // A bare throw rethrows with the original stack trace; this catch adds no handling
                // of its own.
                throw;
            }
        }

        /// <summary>
        /// Performs the same lookup as the Company branch above, but against the company passed in.
        /// tableName is never read, so any string selects the company descriptors.
        /// </summary>
        private object GetValue(string tableName, string displayName, Company co)
        {
            try
            {
                foreach (DBFieldDescriptor field in HostFramework.Companies.GetFieldDescriptors())
                {
                    if (displayName.ToUpper() == field.DisplayName.ToUpper())
                    {
                        object retobj = field.GetValue(co);
                        if (retobj == null)
                        {
                            return GetDefaultValue(field.ACTFieldType);
                        }
                        else
                        {
                            return retobj;
                        }
                    }
                }

                return string.Empty;
            }
            catch (System.Exception)
            {
                throw;
            }
        }

        /// <summary>
        /// Reads a field from the given contact instead of the host's current one. As in the other
        /// entity overloads, tableName only distinguishes this signature and does not affect the
        /// lookup.
        /// </summary>
        private object GetValue(string tableName, string displayName, Contact c)
        {
            try
            {
                foreach (DBFieldDescriptor field in HostFramework.Contacts.GetFieldDescriptors())
                {
                    if (displayName.ToUpper() == field.DisplayName.ToUpper())
                    {
                        object retobj = field.GetValue(c);
                        if (retobj == null)
                        {
                            return GetDefaultValue(field.ACTFieldType);
                        }
                        else
                        {
                            return retobj;
                        }
                    }
                }

                return string.Empty;
            }
            catch (System.Exception)
            {
                throw;
            }
        }

        /// <summary>
        /// Reads a field from the given group through the group descriptors, with the same
        /// empty-field defaults and the same not-found empty string.
        /// </summary>
        private object GetValue(string tableName, string displayName, Group gr)
        {
            try
            {
                foreach (DBFieldDescriptor field in HostFramework.Groups.GetFieldDescriptors())
                {
                    if (displayName.ToUpper() == field.DisplayName.ToUpper())
                    {
                        object retobj = field.GetValue(gr);
                        if (retobj == null)
                        {
                            return GetDefaultValue(field.ACTFieldType);
                        }
                        else
                        {
                            return retobj;
                        }
                    }
                }

                return string.Empty;
            }
            catch (System.Exception)
            {
                throw;
            }
        }

        /// <summary>
        /// Reads a field from the given opportunity. It returns the same results as GetValueOpp,
        /// with the parameters in a different order.
        /// </summary>
        private object GetValue(string tableName, string displayName, Opportunity opportunity)
        {
            try
            {
                foreach (DBFieldDescriptor field in HostFramework.Opportunities.GetFieldDescriptors())
                {
                    if (displayName.ToUpper() == field.DisplayName.ToUpper())
                    {
                        object retobj = field.GetValue(opportunity);
                        if (retobj == null)
                        {
                            return GetDefaultValue(field.ACTFieldType);
                        }
                        else
                        {
                            return retobj;
                        }
                    }
                }

                return string.Empty;
            }
            catch (System.Exception)
            {
                throw;
            }
        }

        /// <summary>
        /// Reads a custom field of Record through EntityManager's custom-entity descriptors instead
        /// of a built-in manager. It needs EvaluateIt to have set both fields; a null EntityManager
        /// throws NullReferenceException.
        /// </summary>
        private object GetValue(string displayName)
        {
            try
            {
                foreach (CustomEntityFieldDescriptor fieldDescriptor in EntityManager.GetCustomEntityFieldDescriptors())
                {
                    if (displayName.ToUpper() == fieldDescriptor.DisplayName.ToUpper())
                    {
                        object retobj = fieldDescriptor.GetValue(Record);
                        if (retobj == null)
                        {
                            return GetDefaultValue(fieldDescriptor.ACTFieldType);
                        }
                        else
                        {
                            return retobj;
                        }
                    }
                }

                return string.Empty;
            }
            catch (System.Exception)
            {
                throw;
            }
        }

        /// <summary>
        /// Same lookup as the Record-based overload, but the sub-entity and its manager are
        /// supplied by the caller, so another sub-entity type can be read without touching the
        /// shared fields. The manager must describe the entity passed in.
        /// </summary>
        private object GetValue(string displayName, CustomSubEntity subEntity, CustomSubEntityManager<CustomSubEntity> entityManager)
        {
            try
            {
                foreach (CustomEntityFieldDescriptor fieldDescriptor in entityManager.GetCustomEntityFieldDescriptors())
                {
                    if (displayName.ToUpper() == fieldDescriptor.DisplayName.ToUpper())
                    {
                        object retobj = fieldDescriptor.GetValue(subEntity);
                        if (retobj == null)
                        {
                            return GetDefaultValue(fieldDescriptor.ACTFieldType);
                        }
                        else
                        {
                            return retobj;
                        }
                    }
                }

                return string.Empty;
            }
            catch (System.Exception)
            {
                throw;
            }
        }

        #endregion Getters

        #region Setters
        /// <summary>
        /// Writes a field on the host's current entity chosen by tableName and saves it at once.
        /// Each branch finds the first descriptor whose display name matches, coerces value to that
        /// field's data type, writes it, and calls Update on the same entity.
        /// </summary>
        private object SetValue(string tableName, string displayName, object value)
        {
            try
            {
                switch (tableName)
                {
                    case "Contact":
                        {
                            foreach (DBFieldDescriptor field in HostFramework.Contacts.GetFieldDescriptors())
                            {
                                if (displayName.ToUpper() == field.DisplayName.ToUpper())
                                {
                                    // Coerces by field type. Currency and Decimal use
                                    // Convert.ToDecimal, so the string "12.50" becomes 12.50m.
                                    // Integer uses Convert.ToInt32, which rounds a double 2.5 to 2
                                    // (to even) but throws FormatException for the string "2.5".
                                    // Bit uses Convert.ToBoolean, which accepts "true" or "False"
                                    // but throws for "1". In these branches a null value becomes 0
                                    // or false.
                                    switch (field.ACTFieldType)
                                    {
                                        case FieldDataType.Currency:
                                            value = Convert.ToDecimal(value);
                                            break;
                                        case FieldDataType.Decimal:
                                            value = Convert.ToDecimal(value);
                                            break;

                                        case FieldDataType.Integer:
                                            value = Convert.ToInt32(value);
                                            break;
                                        case FieldDataType.Bit:
                                            value = Convert.ToBoolean(value);
                                            break;

                                        // Date types leave null and DateTime values unchanged and
                                        // parse anything else with Convert.ToDateTime under the
                                        // current culture. A string such as "03/04" is therefore
                                        // read day-first or month-first according to the machine's
                                        // settings.
                                        case FieldDataType.DateTimeOffset:
                                        case FieldDataType.DateTime:
                                        case FieldDataType.Date:
                                            if (value != null)
                                            {
                                                if (!(value is DateTime))
                                                    value = Convert.ToDateTime(value);
                                            }
                                            break;
                                        // Every other type, text included, is stored as
                                        // value.ToString(). Unlike the numeric branches, a null
                                        // value raises NullReferenceException here.
                                        default:
                                            value = value.ToString();
                                            break;
                                    }

                                    // Update follows the write immediately, so each call saves the
                                    // current contact once. A null CurrentContact makes SetValue
                                    // or Update throw.
                                    field.SetValue(HostApplication.ApplicationState.CurrentContact, value);
                                    HostApplication.ApplicationState.CurrentContact.Update();
                                    // This break leaves only the foreach, so at most one field is
                                    // written even if two descriptors share a display name.
                                    break;
                                }
                            }
                        }

                        // When no descriptor matches, nothing is written or saved, and the method
                        // still returns string.Empty.
                        break;
                    case "Company":
                        {
                            foreach (DBFieldDescriptor field in HostFramework.Companies.GetFieldDescriptors())
                            {
                                if (displayName.ToUpper() == field.DisplayName.ToUpper())
                                {
                                    switch (field.ACTFieldType)
                                    {
                                        case FieldDataType.Currency:
                                            value = Convert.ToDecimal(value);
                                            break;
                                        case FieldDataType.Decimal:
                                            value = Convert.ToDecimal(value);
                                            break;

                                        case FieldDataType.Integer:
                                            value = Convert.ToInt32(value);
                                            break;
                                        case FieldDataType.Bit:
                                            value = Convert.ToBoolean(value);
                                            break;

                                        case FieldDataType.DateTimeOffset:
                                        case FieldDataType.DateTime:
                                        case FieldDataType.Date:
                                            if (value != null)
                                            {
                                                if (!(value is DateTime))
                                                    value = Convert.ToDateTime(value);
                                            }

                                            break;
                                        default:
                                            value = value.ToString();
                                            break;
                                    }

                                    // Writes and saves the company the host currently shows; the
                                    // coercion above is the same as in the Contact branch.
                                    field.SetValue(HostApplication.ApplicationState.CurrentCompany, value);
                                    HostApplication.ApplicationState.CurrentCompany.Update();
                                    break;
                                }
                            }
                        }

                        break;
                    case "Group":
                        {
                            foreach (DBFieldDescriptor field in HostFramework.Groups.GetFieldDescriptors())
                            {
                                if (displayName.ToUpper() == field.DisplayName.ToUpper())
                                {
                                    switch (field.ACTFieldType)
                                    {
                                        case FieldDataType.Currency:
                                            value = Convert.ToDecimal(value);
                                            break;
                                        case FieldDataType.Decimal:
                                            value = Convert.ToDecimal(value);
                                            break;

                                        case FieldDataType.Integer:
                                            value = Convert.ToInt32(value);
                                            break;
                                        case FieldDataType.Bit:
                                            value = Convert.ToBoolean(value);
                                            break;

                                        case FieldDataType.DateTimeOffset:
                                        case FieldDataType.DateTime:
                                        case FieldDataType.Date:
                                            if (value != null)
                                            {
                                                if (!(value is DateTime))
                                                    value = Convert.ToDateTime(value);
                                            }
                                            break;
                                        default:
                                            value = value.ToString();
                                            break;
                                    }

                                    // Writes and saves the host's current group. Every write here
                                    // is a separate Update, so setting several fields costs one
                                    // save per field.
                                    field.SetValue(HostApplication.ApplicationState.CurrentGroup, value);
                                    HostApplication.ApplicationState.CurrentGroup.Update();
                                    break;
                                }
                            }
                        }

                        break;
                    case "Opportunity":
                        {
                            foreach (DBFieldDescriptor field in HostFramework.Opportunities.GetFieldDescriptors())
                            {
                                if (displayName.ToUpper() == field.DisplayName.ToUpper())
                                {
                                    switch (field.ACTFieldType)
                                    {
                                        case FieldDataType.Currency:
                                            value = Convert.ToDecimal(value);
                                            break;
                                        case FieldDataType.Decimal:
                                            value = Convert.ToDecimal(value);
                                            break;

                                        case FieldDataType.Integer:
                                            value = Convert.ToInt32(value);
                                            break;
                                        case FieldDataType.Bit:
                                            value = Convert.ToBoolean(value);
                                            break;

                                        case FieldDataType.DateTimeOffset:
                                        case FieldDataType.DateTime:
                                        case FieldDataType.Date:
                                            if (value != null)
                                            {
                                                if (!(value is DateTime))
                                                    value = Convert.ToDateTime(value);
                                            }
                                            break;
                                        default:
                                            value = value.ToString();
                                            break;
                                    }

                                    // Writes and saves the host's current opportunity after the
                                    // same coercion.
                                    field.SetValue(HostApplication.ApplicationState.CurrentOpportunity, value);
                                    HostApplication.ApplicationState.CurrentOpportunity.Update();
                                    break;
                                }
                            }
                        }
                        break;
                    case "Product":
                        {
                            // Names are matched against the opportunity product manager's
                            // descriptors, but the converted value is written to SubEntityItem,
                            // the record passed to EvaluateIt, and that record is then saved.
                            foreach (DBFieldDescriptor field in HostFramework.Products.OpportunityProductManager.GetFieldDescriptors())
                            {
                                if (displayName.ToUpper() == field.DisplayName.ToUpper())
                                {
                                    switch (field.ACTFieldType)
                                    {
                                        case FieldDataType.Currency:
                                            value = Convert.ToDecimal(value);
                                            break;
                                        case FieldDataType.Decimal:
                                            value = Convert.ToDecimal(value);
                                            break;

                                        case FieldDataType.Integer:
                                            value = Convert.ToInt32(value);
                                            break;
                                        case FieldDataType.Bit:
                                            value = Convert.ToBoolean(value);
                                            break;

                                        case FieldDataType.DateTimeOffset:
                                        case FieldDataType.DateTime:
                                        case FieldDataType.Date:
                                            if (value != null)
                                            {
                                                if (!(value is DateTime))
                                                    value = Convert.ToDateTime(value);
                                            }
                                            break;
                                        default:
                                            value = value.ToString();
                                            break;
                                    }

                                    field.SetValue(SubEntityItem, value);
                                    SubEntityItem.Update();
                                    break;
                                }
                            }
                        }

                        break;

                    default:


                        // Any other table name is compared, ignoring case, first with the managed
                        // entity's internal name and then with its display name. Each comparison
                        // that matches calls the two-argument SetValue on Record, so a name equal
                        // to both writes the field twice. These writes are not followed by Update.
                        if (tableName.ToUpper() == EntityManager.ManagedEntity.Name.ToUpper())
                        {
                            this.SetValue(displayName, value);
                        }

                        if (tableName.ToUpper() == EntityManager.ManagedEntity.DisplayName.ToUpper())
                        {
                            this.SetValue(displayName, value);
                        }
                        break;
                }

                // Every path that does not throw returns string.Empty, so the return value says
                // nothing about whether a field was found.
                return string.Empty;
            }
            catch (System.Exception)
            {
                throw;
            }
        }

        /// <summary>
        /// Coerces and writes a custom field on the given sub-entity using the given manager's
        /// descriptors. It does not call Update, so the caller must save subEntity. It returns true
        /// whether or not any descriptor matched.
        /// </summary>
        private object SetValue(string displayName, object value, CustomSubEntity subEntity, CustomSubEntityManager<CustomSubEntity> entityManager)
        {
            try
            {
                foreach (CustomEntityFieldDescriptor fieldDescriptor in entityManager.GetCustomEntityFieldDescriptors())
                {
                    if (displayName.ToUpper() == fieldDescriptor.DisplayName.ToUpper())
                    {
                        switch (fieldDescriptor.ACTFieldType)
                        {
                            case FieldDataType.Currency:
                                value = Convert.ToDecimal(value);
                                break;
                            case FieldDataType.Decimal:
                                value = Convert.ToDecimal(value);
                                break;

                            case FieldDataType.Integer:
                                value = Convert.ToInt32(value);
                                break;
                            case FieldDataType.Bit:
                                value = Convert.ToBoolean(value);
                                break;

                            case FieldDataType.DateTimeOffset:
                            case FieldDataType.DateTime:
                            case FieldDataType.Date:
                                if (value != null)
                                {
                                    if (!(value is DateTime))
                                        value = Convert.ToDateTime(value);
                                }
                                break;
                            default:
                                value = value.ToString();
                                break;
                        }

                        // Only the first matching descriptor receives the value; the break ends
                        // the scan.
                        fieldDescriptor.SetValue(subEntity, value);
                        break;
                    }
                }

                return true;
            }
            catch (System.Exception)
            {
                throw;
            }
        }

        /// <summary>
        /// Custom-field setter for Record through EntityManager. Coercion follows the same rules as
        /// the table setter, but the record is not saved here.
        /// </summary>
        private object SetValue(string displayName, object value)
        {
            try
            {
                foreach (CustomEntityFieldDescriptor fieldDescriptor in EntityManager.GetCustomEntityFieldDescriptors())
                {
                    if (displayName.ToUpper() == fieldDescriptor.DisplayName.ToUpper())
                    {
                        switch (fieldDescriptor.ACTFieldType)
                        {
                            case FieldDataType.Currency:
                                value = Convert.ToDecimal(value);
                                break;
                            case FieldDataType.Decimal:
                                value = Convert.ToDecimal(value);
                                break;

                            case FieldDataType.Integer:
                                value = Convert.ToInt32(value);
                                break;
                            case FieldDataType.Bit:
                                value = Convert.ToBoolean(value);
                                break;

                            case FieldDataType.DateTimeOffset:
                            case FieldDataType.DateTime:
                            case FieldDataType.Date:
                                if (value != null)
                                {
                                    if (!(value is DateTime))
                                        value = Convert.ToDateTime(value);
                                }
                                break;
                            default:
                                value = value.ToString();
                                break;
                        }

                        // The write stays in memory on Record until something calls Record.Update.
                        fieldDescriptor.SetValue(Record, value);
                        break;
                    }
                }

                return true;
            }
            catch (System.Exception)
            {
                throw;
            }
        }

        /// <summary>
        /// Coerces and writes a contact field without saving; follow it with UpdateContact to
        /// persist. Unlike SetValueContact, it matches display names only and returns true even
        /// when no field has that name.
        /// </summary>
        private object SetValue(string displayName, object value, Contact c)
        {
            try
            {
                foreach (DBFieldDescriptor field in HostFramework.Contacts.GetFieldDescriptors())
                {
                    if (displayName.ToUpper() == field.DisplayName.ToUpper())
                    {
                        switch (field.ACTFieldType)
                        {
                            case FieldDataType.Currency:
                                value = Convert.ToDecimal(value);
                                break;
                            case FieldDataType.Decimal:
                                value = Convert.ToDecimal(value);
                                break;

                            case FieldDataType.Integer:
                                value = Convert.ToInt32(value);
                                break;
                            case FieldDataType.Bit:
                                value = Convert.ToBoolean(value);
                                break;

                            case FieldDataType.DateTimeOffset:
                            case FieldDataType.DateTime:
                            case FieldDataType.Date:
                                if (value != null)
                                {
                                    if (!(value is DateTime))
                                        value = Convert.ToDateTime(value);
                                }
                                break;
                            default:
                                value = value.ToString();
                                break;
                        }

                        // The value reaching the descriptor has already been coerced, so a string
                        // "5" written to an Integer field arrives as the int 5.
                        field.SetValue(c, value);
                        break;
                    }
                }

                return true;
            }
            catch (System.Exception)
            {
                throw;
            }
        }

        /// <summary>
        /// Company counterpart of the contact overload: display-name match, type coercion, no save,
        /// and true returned even when nothing matched.
        /// </summary>
        private object SetValue(string displayName, object value, Company co)
        {
            try
            {
                foreach (DBFieldDescriptor field in HostFramework.Companies.GetFieldDescriptors())
                {
                    if (displayName.ToUpper() == field.DisplayName.ToUpper())
                    {
                        switch (field.ACTFieldType)
                        {
                            case FieldDataType.Currency:
                                value = Convert.ToDecimal(value);
                                break;
                            case FieldDataType.Decimal:
                                value = Convert.ToDecimal(value);
                                break;

                            case FieldDataType.Integer:
                                value = Convert.ToInt32(value);
                                break;
                            case FieldDataType.Bit:
                                value = Convert.ToBoolean(value);
                                break;

                            case FieldDataType.DateTimeOffset:
                            case FieldDataType.DateTime:
                            case FieldDataType.Date:
                                if (value != null)
                                {
                                    if (!(value is DateTime))
                                        value = Convert.ToDateTime(value);
                                }
                                break;
                            default:
                                value = value.ToString();
                                break;
                        }

                        // Writes the coerced value to the company passed in. The host's current
                        // company is untouched unless the same object was passed.
                        field.SetValue(co, value);
                        break;
                    }
                }

                return true;
            }
            catch (System.Exception)
            {
                throw;
            }
        }

        /// <summary>
        /// Group counterpart of the overloads above. The group is changed only in memory until
        /// UpdateGroup or Update is called.
        /// </summary>
        private object SetValue(string displayName, object value, Group gr)
        {
            try
            {
                foreach (DBFieldDescriptor field in HostFramework.Groups.GetFieldDescriptors())
                {
                    if (displayName.ToUpper() == field.DisplayName.ToUpper())
                    {
                        switch (field.ACTFieldType)
                        {
                            case FieldDataType.Currency:
                                value = Convert.ToDecimal(value);
                                break;
                            case FieldDataType.Decimal:
                                value = Convert.ToDecimal(value);
                                break;

                            case FieldDataType.Integer:
                                value = Convert.ToInt32(value);
                                break;
                            case FieldDataType.Bit:
                                value = Convert.ToBoolean(value);
                                break;

                            case FieldDataType.DateTimeOffset:
                            case FieldDataType.DateTime:
                            case FieldDataType.Date:
                                if (value != null)
                                {
                                    if (!(value is DateTime))
                                        value = Convert.ToDateTime(value);
                                }
                                break;
                            default:
                                value = value.ToString();
                                break;
                        }

                        field.SetValue(gr, value);
                        break;
                    }
                }

                return true;
            }
            catch (System.Exception)
            {
                throw;
            }
        }

        /// <summary>
        /// Opportunity counterpart with the same coercion. Pair it with UpdateOpp to save.
        /// </summary>
        private object SetValue(string displayName, object value, Opportunity opportunity)
        {
            try
            {
                foreach (DBFieldDescriptor field in HostFramework.Opportunities.GetFieldDescriptors())
                {
                    if (displayName.ToUpper() == field.DisplayName.ToUpper())
                    {
                        switch (field.ACTFieldType)
                        {
                            case FieldDataType.Currency:
                                value = Convert.ToDecimal(value);
                                break;
                            case FieldDataType.Decimal:
                                value = Convert.ToDecimal(value);
                                break;

                            case FieldDataType.Integer:
                                value = Convert.ToInt32(value);
                                break;
                            case FieldDataType.Bit:
                                value = Convert.ToBoolean(value);
                                break;

                            case FieldDataType.DateTimeOffset:
                            case FieldDataType.DateTime:
                            case FieldDataType.Date:
                                if (value != null)
                                {
                                    if (!(value is DateTime))
                                        value = Convert.ToDateTime(value);
                                }
                                break;
                            default:
                                value = value.ToString();
                                break;
                        }

                        field.SetValue(opportunity, value);
                        break;
                    }
                }

                return true;
            }
            catch (System.Exception)
            {
                throw;
            }
        }
        #endregion Setters
        #endregion Tables

        #region Custom Entity
        /// <summary>
        /// Returns the first custom-entity descriptor whose display name equals displayName
        /// ignoring case, or null when none does. Callers must check for null before reading
        /// ACTFieldType or calling GetValue on the result.
        /// </summary>
        private CustomEntityFieldDescriptor GetFieldDescriptorByDisplayName(string displayName)
        {
            try
            {
                foreach (CustomEntityFieldDescriptor fieldDescriptor in EntityManager.GetCustomEntityFieldDescriptors())
                {
                    if (displayName.ToUpper() == fieldDescriptor.DisplayName.ToUpper())
                    {
                        return fieldDescriptor;
                    }
                }

                return null;
            }
            catch (System.Exception)
            {
                throw;
            }
        }
        #endregion

        #endregion        

        #region Parent Subentity
        /// <summary>
        /// Sets the value of a field on the parent subentity item.
        /// Useful when working with nested subentities.
        /// </summary>
        /// <param name="tableName">Not used here, but kept for consistency with your functions.</param>
        /// <param name="displayName">The display name of the parent field.</param>
        /// <param name="value">The value to set.</param>
        /// <returns>Always string.Empty.</returns>
        private object SetValueParent(string tableName, string displayName, object value)
        {
            // Both the parent record and its manager come from the common sub-entity helpers,
            // which work from Record and EntityManager, so EvaluateIt must have run.
            try
            {


                #region Parent Entity -----------                

                // When the helper finds no parent for Record, nothing is written and the method
                // returns string.Empty.
                CustomSubEntity parentItem = Gallanex.AI.Common.HelpersCustomSubEntity.GetParentEntityItemACT(HostFramework, Record, EntityManager);
                if (parentItem != null)
                {
                    CustomSubEntityManager<CustomSubEntity> em = null;
                    // The parent's manager is resolved separately, and its descriptors, not
                    // EntityManager's, supply the field names and types matched below.
                    em = Gallanex.AI.Common.HelpersCustomSubEntity.GetParentEntityManagerACT(HostFramework, Record, EntityManager);
                    if (parentItem != null)
                    {

                        // Set value on the parent

                        foreach (DBFieldDescriptor field in em.GetFieldDescriptors())
                        {
                            // Matching and coercion follow the same rules as SetValue, and the
                            // first matching descriptor wins. The write goes to the parent item
                            // only, with no Update call, so the parent is not saved here.
                            if (displayName.ToUpper() == field.DisplayName.ToUpper())
                            {
                                switch (field.ACTFieldType)
                                {
                                    case FieldDataType.Currency:
                                        value = Convert.ToDecimal(value);
                                        break;
                                    case FieldDataType.Decimal:
                                        value = Convert.ToDecimal(value);
                                        break;

                                    case FieldDataType.Integer:
                                        value = Convert.ToInt32(value);
                                        break;
                                    case FieldDataType.Bit:
                                        value = Convert.ToBoolean(value);
                                        break;

                                    case FieldDataType.DateTimeOffset:
                                    case FieldDataType.DateTime:
                                    case FieldDataType.Date:
                                        if (value != null)
                                        {
                                            if (!(value is DateTime))
                                                value = Convert.ToDateTime(value);
                                        }
                                        break;
                                    default:
                                        value = value.ToString();
                                        break;
                                }
                                field.SetValue(parentItem, value);
                                break;
                            }
                        }
                    }
                }
                return string.Empty;

                #endregion Parent Entity -----------


            }
            catch (System.Exception)
            {
                throw;
            }
        }


        /// <summary>
        /// Reads a field from Record's parent item, found through the same helpers as
        /// SetValueParent. It returns the typed default for an empty field, and string.Empty when
        /// there is no parent or no field with that display name.
        /// </summary>
        private object GetValueParent(string tableName, string displayName)
        {
            try
            {
                #region Parent Entity -----------

                CustomSubEntity parentItem = Gallanex.AI.Common.HelpersCustomSubEntity.GetParentEntityItemACT(HostFramework, Record, EntityManager);
                if (parentItem != null)
                {
                    CustomSubEntityManager<CustomSubEntity> em = null;
                    em = Gallanex.AI.Common.HelpersCustomSubEntity.GetParentEntityManagerACT(HostFramework, Record, EntityManager);
                    if (parentItem != null)
                    {
                        // Retrieve value from the parent

                        foreach (DBFieldDescriptor field in em.GetFieldDescriptors())
                        {
                            if (displayName.ToUpper() == field.DisplayName.ToUpper())
                            {
                                // The parent item is read exactly as the helper returned it; empty
                                // values go through GetDefaultValue like every other getter.
                                object retobj = field.GetValue(parentItem);
                                if (retobj == null)
                                {
                                    return GetDefaultValue(field.ACTFieldType);
                                }
                                else
                                {
                                    return retobj;
                                }
                            }
                        }
                    }


                }


                #endregion Parent Entity -----------

                return string.Empty;
            }
            catch (System.Exception)
            {
                throw;
            }
        }
        #endregion Parent Entity


        #region Get Activities
        /// <summary>
        /// Return a list of activities for a date range and an optiona activity type.
        /// </summary>
        /// <param name="startDate">The starting date to search for activities in.</param>
        /// <param name="endDate">The ending date to search for activities in.</param>
        /// <param name="type">Limit activities to only one of this type in the time period.</param>
        /// <returns>An activity list of all activities in the time period, optionally of a type.</returns>
        private ActivityList GetActivities(DateTime startDate, DateTime endDate, string type = "")
        {
            try
            {
                // Reversed bounds are swapped, so passing a later date first covers the same
                // period as passing the dates in order.
                if (endDate < startDate)
                {
                    DateTime tmp = startDate;
                    startDate = endDate;
                    endDate = tmp;
                }

                // The range is widened to whole days. It starts at midnight of startDate and ends
                // one tick before the midnight after endDate. For an endDate at 14:00, dateScanEnd
                // becomes 23:59:59.9999999 of that day, so activities later that afternoon are
                // still included.
                DateTime dateScanStart = startDate.Date;
                DateTime dateScanEnd = endDate.Date.AddDays(1).AddTicks(-1);

                List<IActivityFilterCriteria> filterCriteria = new List<IActivityFilterCriteria>();
                // A blank or whitespace type means no type filter. Otherwise the name is resolved
                // to an ActivityType; an unknown name returns null rather than an empty list, so
                // callers must check for null.
                if (!string.IsNullOrWhiteSpace(type))
                {
                    ActivityType at = HostFramework.Activities.GetActivityType(type);
                    if (at == null) return null;

                    // The filter uses the numeric type id in an IN criterion holding a single id.
                    int[] typeIdFilter = { at.ActivityTypeId };
                    filterCriteria.Add(new ActivityInFilterCriteria(new ActivityFieldDescriptor(ActivityField.ActivityTypeID), typeIdFilter));
                }
                ActivitySortCriteria scanOrder = new ActivitySortCriteria(new ActivityFieldDescriptor(ActivityField.StartDate), System.ComponentModel.ListSortDirection.Ascending);
                // Results come sorted by start date ascending. An empty criteria list is passed as
                // null instead of an empty array.
                return HostFramework.Activities.GetActivityList(scanOrder, filterCriteria.Count == 0 ? null : filterCriteria.ToArray(), dateScanStart, dateScanEnd);
            }
            catch (System.Exception)
            {
                throw;
            }
        }

        /// <summary>
        /// Returns a list of contacts on an activity
        /// </summary>
        /// <param name="act">The activity used to find the list of contacts.</param>
        /// <returns>A list of contacts attached to the activity.</returns>
        private ContactList GetContactsForActivity(Activity act)
        {
            try
            {
                List<Guid> contactIdList = new List<Guid>();
                // A null activity or a null contact collection still goes through GetContactsByID
                // with an empty id array, instead of returning null from here.
                if (act == null || act.ActivityContacts == null)
                {
                    return HostFramework.Contacts.GetContactsByID(null, contactIdList.ToArray());
                }
                foreach (ActivityContact activityContact in act.ActivityContacts)
                {
                    // Each ActivityContact's Key is used as the contact's Guid id for the lookup
                    // below.
                    contactIdList.Add(activityContact.Key);
                }
                Guid[] contactIdFilter = contactIdList.ToArray();
                return HostFramework.Contacts.GetContactsByID(null, contactIdFilter);
            }
            catch (System.Exception)
            {
                throw;
            }

        }            
        /// <summary>
        /// Shorthand for the current contact's uncompleted activities of every type, from 365 days
        /// before today to 365 days after.
        /// </summary>
        private ActivityList GetActivitiesForContact()
        {
            return GetActivitiesForContact("", 365);
        }
        /// <summary>
        /// Returns the list of uncompleted activities of the current contact, optionally filtered by type.
        /// </summary>
        /// <param name="type">Restrict list to a certain type of activity.  set to string.Empty or null for all activities.</param>
        /// <param name="dateRange">Number of days before and after today to search in.</param>
        /// <returns>List of all activities attached to the current contact with those filters.</returns>
        private ActivityList GetActivitiesForContact(string type = "",Int32 dateRange = 365)
        {
            try
            {
                // Trim parameters and substitute null if necessary.
                type = string.IsNullOrWhiteSpace(type) ? null : type.Trim();
                // A negative range falls back to 365 days. Zero is kept and gives a window that
                // starts and ends at today's midnight.
                dateRange = dateRange < 0 ? 365 : dateRange;
                // Build filter for contact's activities.
                List<IActivityFilterCriteria> filterCriteria = new List<IActivityFilterCriteria>();
                // CustomComplete equal to 0 keeps only activities not marked complete.
                filterCriteria.Add(new ActivityComparisonFilterCriteria(new ActivityFieldDescriptor(ActivityField.CustomComplete), Operation.EqualTo, 0));
                if (!string.IsNullOrEmpty(type))
                {
                    // The type is compared by its name string here, unlike GetActivities, which
                    // resolves a type id first. A whitespace-only type was turned into null above
                    // and adds no filter.
                    filterCriteria.Add(new ActivityComparisonFilterCriteria(new ActivityFieldDescriptor(ActivityField.ActivityType), Operation.EqualTo, type));
                }

                // Build sort order
                ActivitySortCriteria sortOrder = new ActivitySortCriteria(new ActivityFieldDescriptor(ActivityField.StartDate), System.ComponentModel.ListSortDirection.Ascending);

                // The window runs from today minus dateRange days to today plus dateRange days,
                // both at midnight. With 30 it ends at the start of the 30th day ahead. The
                // contact is the host's current one at call time, and the last argument is passed
                // as false.
                return HostFramework.Activities.GetActivitiesForContact(sortOrder, filterCriteria.ToArray(), HostApplication.ApplicationState.CurrentContact, (DateTime.Now.Date).AddDays(-Math.Abs(dateRange)), (DateTime.Now.Date).AddDays(dateRange),FirstInstanceRestriction.ShowGroupAndNonGroup,false);
               
            }
            catch
            {
                throw;
            }
        }

        #endregion Activities

        #region Get Companies

        /// <summary>
        /// Returns the company attached to the contact
        /// </summary>
        /// <returns></returns>
        private CompanyList GetCompanyAttachedtoContact()
        {
            try
            {
                // Makes the same call as GetCompaniesForContact, so both return a list of the
                // current contact's companies, not a single company.
                return HostFramework.Companies.GetCompaniesByStaticContact(HostApplication.ApplicationState.CurrentContact, null);
            }
            catch (System.Exception)
            {

                throw;
            }

        }


        /// <summary>
        /// Returns all companies a contact belongs to
        /// </summary>
        /// <returns></returns>
        private CompanyList GetCompaniesForContact()
        {
            try
            {
                // Lists companies linked to the host's current contact through the static-contact
                // lookup, with null for the second argument.
                return HostFramework.Companies.GetCompaniesByStaticContact(HostApplication.ApplicationState.CurrentContact, null);
            }
            catch (System.Exception)
            {

                throw;
            }

        }
        #endregion

        #region Get Groups
        private GroupList GetGroupsForContact()
        {
            try
            {
                // Lists groups by the host's current contact through the static-contact lookup,
                // with null passed for the second argument.
                return HostFramework.Groups.GetGroupsByStaticContact(HostApplication.ApplicationState.CurrentContact, null); ;
            }
            catch (System.Exception)
            {

                throw;
            }

        }
        #endregion


        #region Get Notes

        private NoteList GetNotesForContact()
        {
            try
            {
                // Passes null as the first argument and the host's current contact as the record
                // whose notes are returned.
                return HostFramework.Notes.GetNotes(null, HostApplication.ApplicationState.CurrentContact);
            }
            catch (System.Exception)
            {

                throw;
            }

        }
        #endregion


        #region Attachments / History
        /// <summary>
        /// Retrieves all History associate with the contact
        /// </summary>
        /// <returns></returns> 
        private HistoryList GetHistoriesForContact()
        {
            try
            {
                // Excludes histories whose Type equals 'Library Document';
                // GetAttachmentsForContact returns exactly those. Together the two methods split
                // the contact's histories on that one value.
                IFilterCriteria[] filter = new IFilterCriteria[] { new ComparisonFilterCriteria((PropertyDescriptor)(new HistoryFieldDescriptor(HistoryField.Type)), Operation.NotEqualTo, "Library Document") };
                // The sort uses the descriptor the history helper finds for 'CREATE_DATE', oldest
                // first.
                HistorySortCriteria[] sortcriteria = { new HistorySortCriteria(Gallanex.AI.Common.HelpersHistory.GetHistoryFieldDescriptorByANY("CREATE_DATE", HostFramework), ListSortDirection.Ascending) };
                HistoryList historyList = HostFramework.Histories.GetHistories(sortcriteria, HostApplication.ApplicationState.CurrentContact, filter, false);

                return historyList;
            }
            catch (System.Exception)
            {

                throw;
            }

        }

        /// <summary>
        /// Retrieves list of attachments, which are technically histories
        /// </summary>
        /// <returns></returns>
        private HistoryList GetAttachmentsForContact()
        {
            try
            {
                // Keeps only 'Library Document' histories, which are the entries treated as
                // attachments. The sort and the other arguments match GetHistoriesForContact.
                IFilterCriteria[] filter = new IFilterCriteria[] { new ComparisonFilterCriteria((PropertyDescriptor)(new HistoryFieldDescriptor(HistoryField.Type)), Operation.EqualTo, "Library Document") };

                HistorySortCriteria[] sortcriteria = { new HistorySortCriteria(Gallanex.AI.Common.HelpersHistory.GetHistoryFieldDescriptorByANY("CREATE_DATE", HostFramework), ListSortDirection.Ascending) };
                HistoryList historyList = HostFramework.Histories.GetHistories(sortcriteria, HostApplication.ApplicationState.CurrentContact, filter, false);

                return historyList;
            }
            catch (System.Exception)
            {

                throw;
            }

        }
        #endregion


        #region Get Opportunities
        private OpportunityList GetOpportunitiesForContact()
        {
            try
            {
                // Reads opportunities through the current contact itself, with null for both
                // arguments. A null CurrentContact throws NullReferenceException.
                return HostApplication.ApplicationState.CurrentContact.GetOpportunities(null, null);
            }
            catch (System.Exception)
            {

                throw;
            }

        }
        #endregion


        #region Master Lists
        /// <summary>
        /// Retrieves all contact records
        /// </summary>
        /// <returns></returns>
        private ContactList GetContacts()
        {
            try
            {
                // Returns the host's current contact list unchanged. Unlike GetGroups and
                // GetCompanies, it never loads a list when this one is null.
                return HostApplication.ApplicationState.CurrentContactList;
            }
            catch (System.Exception)
            {

                throw;
            }

        }

        /// <summary>
        /// Retrieves all groups
        /// </summary>
        /// <returns></returns>
        private GroupList GetGroups()
        {
            try
            {
                GroupList grList = HostApplication.ApplicationState.CurrentGroupList;

                // When the host holds no group list, all groups are fetched and stored into
                // ApplicationState. The return then reads the list back from there, so later calls
                // and other readers of ApplicationState see the same list.
                if (grList == null)
                {
                    HostApplication.ApplicationState.CurrentGroupList = HostFramework.Groups.GetGroups(null);
                }

                return HostApplication.ApplicationState.CurrentGroupList;
            }
            catch (System.Exception)
            {

                throw;
            }

        }

        /// <summary>
        /// Retrieves all companies
        /// </summary>
        /// <returns></returns>
        private CompanyList GetCompanies()
        {
            try
            {
                CompanyList grCompanyList = HostApplication.ApplicationState.CurrentCompanyList;

                // Loads every company into ApplicationState only when the host has no company list
                // yet; an existing list is returned as it stands, filtered or not.
                if (grCompanyList == null)
                {
                    HostApplication.ApplicationState.CurrentCompanyList = HostFramework.Companies.GetCompanies(null);
                }

                return HostApplication.ApplicationState.CurrentCompanyList;
            }
            catch (System.Exception)
            {

                throw;
            }

        }

        /// <summary>
        /// Retrieves all opportunities
        /// </summary>
        /// <returns></returns>
        private OpportunityList GetOpportunities()
        {
            try
            {
                OpportunityList opportunityList = HostApplication.ApplicationState.CurrentOpportunities;

                // Loads every opportunity into ApplicationState only when the host holds none,
                // then returns whatever ApplicationState now holds.
                if (opportunityList == null)
                {
                    HostApplication.ApplicationState.CurrentOpportunities = HostFramework.Opportunities.GetOpportunities(null);
                }

                return HostApplication.ApplicationState.CurrentOpportunities;
            }
            catch (System.Exception)
            {

                throw;
            }

        }
        #endregion

        #region GetValue Activity
        private object GetValueActivity(Activity a, string displayName)
        {
            try
            {
                // Unlike the other getters, this one matches displayName against the descriptor's
                // internal Name, not its DisplayName, using an ordinal case-insensitive
                // comparison. Null or empty names never match, so a null displayName returns
                // string.Empty instead of throwing.
                foreach (DBFieldDescriptor field in HostFramework.Activities.GetFieldDescriptors())
                {
                    if (!string.IsNullOrEmpty(displayName) && !string.IsNullOrEmpty(field.Name) &&
                        string.Equals(displayName, field.Name, StringComparison.OrdinalIgnoreCase))
                    {
                        object retobj = field.GetValue(a);
                        if (retobj == null)
                        {
                            return GetDefaultValue(field.ACTFieldType);
                        }
                        else
                        {
                            // This check is case-sensitive, so 'duration' still finds the field
                            // but skips the strip. For 'Duration' and 'Minutes', the value's text
                            // goes through StripNonNumeric, so the result is a string rather than
                            // the field's original type.
                            if (displayName == "Duration" || displayName == "Minutes")
                                retobj = Gallanex.AI.Common.HelpersStrings.StripNonNumeric(retobj.ToString());

                            return retobj;
                        }
                    }
                }

                return string.Empty;
            }
            catch (System.Exception)
            {
                throw;
            }
        }

        #endregion

        #region GetValue Company

        /// <summary>
        /// Company getter matched by display name. It returns the same results as the Company
        /// overload of GetValue, with the parameters reversed.
        /// </summary>
        private object GetValueCompany(Company co, string displayName)
        {
            try
            {
                foreach (DBFieldDescriptor field in HostFramework.Companies.GetFieldDescriptors())
                {
                    if (displayName.ToUpper() == field.DisplayName.ToUpper())
                    {
                        object retobj = field.GetValue(co);
                        if (retobj == null)
                        {
                            return GetDefaultValue(field.ACTFieldType);
                        }
                        else
                        {
                            return retobj;
                        }
                    }
                }

                return string.Empty;
            }
            catch (System.Exception)
            {
                throw;
            }
        }

        #endregion

        #region GetValue Group

        /// <summary>
        /// Group getter matched by display name, with the usual typed defaults for empty fields and
        /// string.Empty when nothing matches.
        /// </summary>
        private object GetValueGroup(Group gr, string displayName)
        {
            try
            {
                foreach (DBFieldDescriptor field in HostFramework.Groups.GetFieldDescriptors())
                {
                    if (displayName.ToUpper() == field.DisplayName.ToUpper())
                    {
                        object retobj = field.GetValue(gr);
                        if (retobj == null)
                        {
                            return GetDefaultValue(field.ACTFieldType);
                        }
                        else
                        {
                            return retobj;
                        }
                    }
                }

                return string.Empty;
            }
            catch (System.Exception)
            {
                throw;
            }
        }

        #endregion
        #region GetValue Notes

        /// <summary>
        /// Note getter matched by display name. The Duration and Minutes post-processing applies
        /// exactly as for activities.
        /// </summary>
        private object GetValueNote(Note n, string displayName)
        {
            try
            {
                foreach (DBFieldDescriptor field in HostFramework.Notes.GetFieldDescriptors())
                {
                    if (displayName.ToUpper() == field.DisplayName.ToUpper())
                    {
                        object retobj = field.GetValue(n);
                        if (retobj == null)
                        {
                            return GetDefaultValue(field.ACTFieldType);
                        }
                        else
                        {
                            // The exact-case names 'Duration' and 'Minutes' get their text reduced
                            // by StripNonNumeric; all other fields return their stored object.
                            if (displayName == "Duration" || displayName == "Minutes")
                                retobj = Gallanex.AI.Common.HelpersStrings.StripNonNumeric(retobj.ToString());

                            return retobj;
                        }
                    }
                }

                return string.Empty;
            }
            catch (System.Exception)
            {
                throw;
            }
        }

        #endregion


        #region GetValue History

        /// <summary>
        /// History getter matched by display name, with the same Duration and Minutes handling as
        /// the activity and note getters.
        /// </summary>
        private object GetValueHistory(History h, string displayName)
        {
            try
            {
                foreach (DBFieldDescriptor field in HostFramework.Histories.GetFieldDescriptors())
                {
                    if (displayName.ToUpper() == field.DisplayName.ToUpper())
                    {
                        object retobj = field.GetValue(h);
                        if (retobj == null)
                        {
                            return GetDefaultValue(field.ACTFieldType);
                        }
                        else
                        {
                            // For 'Duration' and 'Minutes' the result becomes a string holding
                            // only what StripNonNumeric keeps; other fields keep their stored
                            // type.
                            if (displayName == "Duration" || displayName == "Minutes")
                                retobj = Gallanex.AI.Common.HelpersStrings.StripNonNumeric(retobj.ToString());

                            return retobj;
                        }
                    }
                }

                return string.Empty;
            }
            catch (System.Exception)
            {
                throw;
            }
        }

        #endregion

        #region GetValue Contact

        /// <summary>
        /// Contact getter matched by display name. The e-mail methods use it to read the 'E-Mail'
        /// field.
        /// </summary>
        private object GetValueContact(Contact c, string displayName)
        {
            try
            {
                foreach (DBFieldDescriptor field in HostFramework.Contacts.GetFieldDescriptors())
                {
                    if (displayName.ToUpper() == field.DisplayName.ToUpper())
                    {
                        object retobj = field.GetValue(c);
                        if (retobj == null)
                        {
                            return GetDefaultValue(field.ACTFieldType);
                        }
                        else
                        {
                            return retobj;
                        }
                    }
                }

                return string.Empty;
            }
            catch (System.Exception)
            {
                throw;
            }
        }

        #endregion

        #region GetValue Opp

        /// <summary>
        /// Opportunity getter matched by display name, returning a typed default for an empty field
        /// and string.Empty for an unknown name.
        /// </summary>
        private object GetValueOpp(Opportunity opp, string displayName)
        {
            try
            {
                foreach (DBFieldDescriptor field in HostFramework.Opportunities.GetFieldDescriptors())
                {
                    if (displayName.ToUpper() == field.DisplayName.ToUpper())
                    {
                        object retobj = field.GetValue(opp);
                        if (retobj == null)
                        {
                            return GetDefaultValue(field.ACTFieldType);
                        }
                        else
                        {
                            return retobj;
                        }
                    }
                }

                return string.Empty;
            }
            catch (System.Exception)
            {
                throw;
            }
        }

        #endregion

        #region GetDefaultValue by Db Type

        /// <summary>
        /// Maps a field type to the value the getters return for an empty field: decimal 0 for
        /// Currency and Decimal, int 0 for Integer, false for Bit, DateTime.MinValue for the date
        /// types, and string.Empty for everything else. Callers should test dates against
        /// DateTime.MinValue, not null.
        /// </summary>
        private object GetDefaultValue(FieldDataType fieldType)
        {
            switch (fieldType)
            {
                case FieldDataType.Currency:
                case FieldDataType.Decimal:
                    return decimal.Zero;
                case FieldDataType.Integer:
                    return 0;
                case FieldDataType.Bit:
                    return false;
                case FieldDataType.DateTimeOffset:
                case FieldDataType.DateTime:
                case FieldDataType.Date:
                    return DateTime.MinValue;
                default:
                    return string.Empty;
            }
        }

        #endregion
        #region Opportunity Setter / Update Functions

        /// <summary>
        /// Sets a value on an Opportunity entity by matching either the display name
        /// or the underlying entity field name.
        /// </summary>
        /// <param name="opp">The opportunity to update.</param>
        /// <param name="displayName">The UI display name or field name to match.</param>
        /// <param name="value">The value to set.</param>
        private void SetValueOpp(Opportunity opp, string displayName, object value)
        {
            // The guards reject a null opportunity and a blank field name before any descriptor is
            // scanned.
            if (opp == null)
                throw new ArgumentNullException("opp");

            if (string.IsNullOrWhiteSpace(displayName))
            {
                throw new ArgumentException("The opportunity field name cannot be empty.", "displayName");
            }

            foreach (DBFieldDescriptor field in HostFramework.Opportunities.GetFieldDescriptors())
            {
                // A descriptor matches on either its label or its internal name, ignoring case
                // ordinally. The first match wins, so a label that equals another field's internal
                // name resolves to whichever descriptor comes first.
                bool matches =
                    string.Equals(displayName, field.DisplayName, StringComparison.OrdinalIgnoreCase) ||
                    string.Equals(displayName, field.Name, StringComparison.OrdinalIgnoreCase);

                if (!matches)
                {
                    continue;
                }

                try
                {
                    // value is passed unconverted, unlike in SetValue, so it must already be of a
                    // type the field accepts. Any failure is rethrown as an
                    // InvalidOperationException naming the field and value, with the original
                    // exception as InnerException.
                    field.SetValue(opp, value);
                }
                catch (Exception ex)
                {
                    throw new InvalidOperationException(
                        string.Format(
                            "Unable to set Opportunity field '{0}' to value '{1}'.",
                            displayName,
                            value == null ? "<null>" : value.ToString()),
                        ex);
                }

                // Returns after a single write without saving; call UpdateOpp afterward to
                // persist.
                return;
            }

            // Reaching this point means no descriptor matched. That is reported as an
            // ArgumentException, where the older setters silently do nothing.
            throw new ArgumentException(
                string.Format("The Opportunity field '{0}' was not found.", displayName),
                "displayName");
        }

        /// <summary>
        /// Saves changes to the supplied opportunity entity.
        /// </summary>
        /// <param name="opp">The opportunity to save.</param>
        private void UpdateOpp(Opportunity opp)
        {
            // A null opportunity is rejected with ArgumentException. A failed save is wrapped in
            // InvalidOperationException with the cause kept as InnerException.
            if (opp == null)
                throw new ArgumentException("The opportunity cannot be empty.", "opportunity");

            try
            {
                opp.Update();
            }
            catch (Exception ex)
            {
                throw new InvalidOperationException(
                    "Unable to save the Opportunity.",
                    ex);
            }
        }

        #endregion

        #region Company Setter / Update Functions

        /// <summary>
        /// Sets a value on a Company entity by matching either the display name
        /// or the underlying entity field name.
        /// </summary>
        /// <param name="co">The company to update.</param>
        /// <param name="displayName">The UI display name or field name to match.</param>
        /// <param name="value">The value to set.</param>
        private void SetValueCompany(Company co, string displayName, object value)
        {
            // The null and blank-name guards run before the scan, so a bad call fails fast without
            // touching any descriptor.
            if (co == null)
                throw new ArgumentNullException("co");

            if (string.IsNullOrWhiteSpace(displayName))
            {
                throw new ArgumentException("The company field name cannot be empty.", "displayName");
            }

            foreach (DBFieldDescriptor field in HostFramework.Companies.GetFieldDescriptors())
            {
                // The company field may be named by its label or its internal name. Both
                // comparisons are ordinal and ignore case.
                bool matches =
                    string.Equals(displayName, field.DisplayName, StringComparison.OrdinalIgnoreCase) ||
                    string.Equals(displayName, field.Name, StringComparison.OrdinalIgnoreCase);

                if (!matches)
                {
                    continue;
                }

                try
                {
                    // The raw value goes straight to the descriptor. Any conversion failure
                    // surfaces as the wrapping InvalidOperationException below.
                    field.SetValue(co, value);
                }
                catch (Exception ex)
                {
                    throw new InvalidOperationException(
                        string.Format(
                            "Unable to set Company field '{0}' to value '{1}'.",
                            displayName,
                            value == null ? "<null>" : value.ToString()),
                        ex);
                }

                // Writes only; UpdateCompany must follow to save the change.
                return;
            }

            // An unknown field name fails loudly here instead of being ignored.
            throw new ArgumentException(
                string.Format("The Company field '{0}' was not found.", displayName),
                "displayName");
        }

        /// <summary>
        /// Saves changes to the supplied company entity.
        /// </summary>
        /// <param name="co">The company to save.</param>
        private void UpdateCompany(Company co)
        {
            // Saves the company passed in. A null reference raises ArgumentException, and a failed
            // save raises InvalidOperationException wrapping the cause.
            if (co == null)
                throw new ArgumentException("The company cannot be empty.", "company");

            try
            {
                co.Update();
            }
            catch (Exception ex)
            {
                throw new InvalidOperationException(
                    "Unable to save the Company.",
                    ex);
            }
        }

        #endregion

        #region Group Setter / Update Functions

        /// <summary>
        /// Sets a value on a Group entity by matching either the display name
        /// or the underlying entity field name.
        /// </summary>
        /// <param name="gr">The group to update.</param>
        /// <param name="displayName">The UI display name or field name to match.</param>
        /// <param name="value">The value to set.</param>
        private void SetValueGroup(Group gr, string displayName, object value)
        {
            // Rejects a null group and a blank field name before scanning the group descriptors.
            if (gr == null)
                throw new ArgumentNullException("gr");

            if (string.IsNullOrWhiteSpace(displayName))
            {
                throw new ArgumentException("The group field name cannot be empty.", "displayName");
            }

            foreach (DBFieldDescriptor field in HostFramework.Groups.GetFieldDescriptors())
            {
                // Matches the group field by label or internal name, ignoring case; the first
                // descriptor that fits is the one written.
                bool matches =
                    string.Equals(displayName, field.DisplayName, StringComparison.OrdinalIgnoreCase) ||
                    string.Equals(displayName, field.Name, StringComparison.OrdinalIgnoreCase);

                if (!matches)
                {
                    continue;
                }

                try
                {
                    // The value is not coerced, so its type must already suit the field. Failures
                    // are wrapped with the field name and value in the message.
                    field.SetValue(gr, value);
                }
                catch (Exception ex)
                {
                    throw new InvalidOperationException(
                        string.Format(
                            "Unable to set Group field '{0}' to value '{1}'.",
                            displayName,
                            value == null ? "<null>" : value.ToString()),
                        ex);
                }

                return;
            }

            // No group field matched by either label or name, so the call fails with
            // ArgumentException.
            throw new ArgumentException(
                string.Format("The Group field '{0}' was not found.", displayName),
                "displayName");
        }

        /// <summary>
        /// Saves changes to the supplied group entity.
        /// </summary>
        /// <param name="gr">The group to save.</param>
        private void UpdateGroup(Group gr)
        {
            // Persists the group passed in; a null reference and a failed save are reported as
            // different exception types.
            if (gr == null)
                throw new ArgumentException("The group cannot be empty.", "group");

            try
            {
                gr.Update();
            }
            catch (Exception ex)
            {
                throw new InvalidOperationException(
                    "Unable to save the Group.",
                    ex);
            }
        }

        #endregion

        #region Contact Setter / Update Functions

        /// <summary>
        /// Sets a value on a Contact entity by matching either the display name
        /// or the underlying entity field name.
        /// </summary>
        /// <param name="c">The contact to update.</param>
        /// <param name="displayName">The UI display name or field name to match.</param>
        /// <param name="value">The value to set.</param>
        private void SetValueContact(Contact c, string displayName, object value)
        {
            // Same contract as the other entity setters: the contact must be non-null and the
            // field name non-blank, or nothing is scanned.
            if (c == null)
            {
                throw new ArgumentNullException("c");
            }

            if (string.IsNullOrWhiteSpace(displayName))
            {
                throw new ArgumentException("The contact field name cannot be empty.", "displayName");
            }

            foreach (DBFieldDescriptor field in HostFramework.Contacts.GetFieldDescriptors())
            {
                // The field is found by label or internal name, ignoring case, so both a field's
                // label and its internal name reach the same field.
                bool matches =
                    string.Equals(displayName, field.DisplayName, StringComparison.OrdinalIgnoreCase) ||
                    string.Equals(displayName, field.Name, StringComparison.OrdinalIgnoreCase);

                if (!matches)
                {
                    continue;
                }

                try
                {
                    // The value is written as given, with no type coercion. A failure becomes an
                    // InvalidOperationException carrying the original exception.
                    field.SetValue(c, value);
                }
                catch (Exception ex)
                {
                    throw new InvalidOperationException(
                        string.Format(
                            "Unable to set Contact field '{0}' to value '{1}'.",
                            displayName,
                            value == null ? "<null>" : value.ToString()),
                        ex);
                }

                // One write, no save; UpdateContact persists it.
                return;
            }

            // An unmatched name raises ArgumentException rather than returning quietly.
            throw new ArgumentException(
                string.Format("The Contact field '{0}' was not found.", displayName),
                "displayName");
        }

        /// <summary>
        /// Saves changes to the supplied contact entity.
        /// </summary>
        /// <param name="c">The contact to save.</param>
        private void UpdateContact(Contact c)
        {
            // Saves the contact passed in. A null reference raises ArgumentException, and a failed
            // save is rethrown as InvalidOperationException with the cause attached.
            if (c == null)
                throw new ArgumentException("The contact cannot be empty.", "contact");

            try
            {
                c.Update();
            }
            catch (Exception ex)
            {
                throw new InvalidOperationException(
                    "Unable to save the Contact.",
                    ex);
            }
        }

        #endregion
        
        #region Templates

        #region Merge Template

        /// <summary>
        /// Merges the specified template file into HTML using the current host application context.
        /// </summary>
        /// <param name="templateFileNameAndPath">Full path to the template file.</param>
        /// <returns>Merged HTML output, or an empty string if no output was produced.</returns>
        private string MergeTemplateToHtml(
    string templateFileNameAndPath)
        {
            // The path is checked before the merge helper runs: a blank path gives
            // ArgumentException and a missing file gives FileNotFoundException. File.Exists also
            // returns false when the caller cannot see the file.
            if (string.IsNullOrWhiteSpace(templateFileNameAndPath))
                throw new ArgumentException("Template file name and path cannot be empty.", "templateFileNameAndPath");

            if (!File.Exists(templateFileNameAndPath))
                throw new FileNotFoundException("Template file was not found.", templateFileNameAndPath);

            // The merge gets the host application and framework as its only context; no record is
            // passed in this overload.
            return Gallanex.AI.helpers.AiTemplateMergeHelper.MergeTemplateToHtml(
                HostApplication,
                HostFramework,
                templateFileNameAndPath);
        }

        /// <summary>
        /// Merges the specified template file into HTML using a supplied contact as context.
        /// </summary>
        /// <param name="templateFileNameAndPath">Full path to the template file.</param>
        /// <param name="c">Contact used for merge field resolution.</param>
        /// <returns>Merged HTML output, or an empty string if no output was produced.</returns>
        private string MergeTemplateToHtml(
            string templateFileNameAndPath,
            Contact c)
        {
            // Applies the same path checks as the single-argument overload before any merge work
            // starts.
            if (string.IsNullOrWhiteSpace(templateFileNameAndPath))
                throw new ArgumentException("Template file name and path cannot be empty.", "templateFileNameAndPath");

            if (!File.Exists(templateFileNameAndPath))
                throw new FileNotFoundException("Template file was not found.", templateFileNameAndPath);

            // The supplied contact is passed to the merge helper as the record for merge field
            // resolution.
            return Gallanex.AI.helpers.AiTemplateMergeHelper.MergeTemplateToHtml(
                HostApplication,
                HostFramework,
                templateFileNameAndPath,
                c);
        }

        /// <summary>
        /// Merges the specified template file into HTML using both the supplied contact and activity as context.
        /// </summary>
        /// <param name="templateFileNameAndPath">Full path to the template file.</param>
        /// <param name="c">Contact used for merge field resolution.</param>
        /// <param name="act">Activity used for merge field resolution.</param>
        /// <returns>Merged HTML output, or an empty string if no output was produced.</returns>
        private string MergeTemplateToHtml(
            string templateFileNameAndPath,
            Contact c,
            Activity act)
        {
            // The same path checks come first, so the helper only ever receives an existing file.
            if (string.IsNullOrWhiteSpace(templateFileNameAndPath))
                throw new ArgumentException("Template file name and path cannot be empty.", "templateFileNameAndPath");

            if (!File.Exists(templateFileNameAndPath))
                throw new FileNotFoundException("Template file was not found.", templateFileNameAndPath);

            // Both the contact and the activity are handed to the merge helper for merge field
            // resolution.
            return Gallanex.AI.helpers.AiTemplateMergeHelper.MergeTemplateToHtml(
                HostApplication,
                HostFramework,
                templateFileNameAndPath,
                c,
                act);
        }

        #endregion Merge Template

        #region Create Email Using Contact For E-mail Address

        /// <summary>
        /// Creates an Outlook HTML email for the supplied contact using the contact's email address.
        /// </summary>
        /// <param name="c">The contact to email.</param>
        /// <param name="subject">Email subject line.</param>
        /// <param name="htmlBody">HTML body content.</param>
        /// <param name="sendMode">Outlook action mode.</param>
        private void CreateHtmlEmail(
            Contact c,
            string subject,
            string htmlBody,
            string sendMode = "DRAFT")
        {
            // Returns without error when the contact is null or has no address, and nothing
            // reports that no e-mail was made.
            if (c == null)
                return;

            // The address is read from the contact field whose display name is 'E-Mail'. If no
            // field has that label, GetValueContact returns string.Empty and the method also
            // returns quietly.
            string toAddress = Convert.ToString(GetValueContact(c, "E-Mail"));
            if (string.IsNullOrWhiteSpace(toAddress))
                return;

            // subject, htmlBody and sendMode go to the helper unchanged; when no mode is given, it
            // is 'DRAFT'.
            Gallanex.AI.helpers.AiOutlookHelper.CreateHtmlEmail(
                toAddress,
                subject,
                htmlBody,
                sendMode);
        }

        /// <summary>
        /// Creates an Outlook plain-text email for the supplied contact using the contact's email address.
        /// </summary>
        /// <param name="c">The contact to email.</param>
        /// <param name="subject">Email subject line.</param>
        /// <param name="textBody">Plain-text body content.</param>
        /// <param name="sendMode">Outlook action mode.</param>
        private void CreateTextEmail(
            Contact c,
            string subject,
            string textBody,
            string sendMode = "DRAFT")
        {
            // A null contact ends the call at once, before any field is read.
            if (c == null)
                return;

            // Like the HTML variant, this reads the 'E-Mail' field by display name, and a blank
            // result stops the call without error.
            string toAddress = Convert.ToString(GetValueContact(c, "E-Mail"));
            if (string.IsNullOrWhiteSpace(toAddress))
                return;

            // The plain-text body and mode are passed to the helper's text e-mail method
            // unchanged.
            Gallanex.AI.helpers.AiOutlookHelper.CreateTextEmail(
                toAddress,
                subject,
                textBody,
                sendMode);
        }

        #endregion Create Email Using Contact For E-mail Address
        #endregion
    }
}
