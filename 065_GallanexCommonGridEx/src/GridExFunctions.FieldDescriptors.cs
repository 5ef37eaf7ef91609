using Act.Framework;
using Act.Framework.Activities;
using Act.Framework.Companies;
using Act.Framework.Contacts;
using Act.Framework.CustomEntities;
using Act.Framework.Database;
using Act.Framework.Documents;
using Act.Framework.Groups;
using Act.Framework.Histories;
using Act.Framework.MutableEntities;
using Act.Framework.Notes;
using Act.Framework.Opportunities;
using Gallanex.Common.Classes;
using Gallanex.Common.Utilities;
using Janus.Data;
using Janus.Windows.GridEX;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using System;
using System.Collections;
using System.Drawing;
namespace Gallanex.Common.GridEx
{
    public class GridExFunctions
    {
        /// <summary>
        /// Walks every column of the root table and stores in its Tag the field descriptor that
        /// matches its DataMember. The descriptor lookup is chosen by the DataMember prefix
        /// (CONTACT, COMPANY, GROUP, OPPORTUNITY, NOTE, DOCUMENT, HISTORY, ACTIVITY, the extended
        /// activity entity, EntityName or another custom entity). Formatting is then adjusted for
        /// yes/no, picture and link fields. Only columns that are visible on entry are matched.
        /// Columns hidden here stay hidden on the next call, because Visible is never restored.
        /// Nothing is thrown to the caller: failures are logged per column or dropped by the outer
        /// catch.
        /// </summary>
        public static void GridExLoadFieldDescriptors(GridEX mGridEx, ActFramework HostFramework, string EntityName, CustomSubEntityManager<CustomSubEntityGallanex> EntityManager)
        {
            IEnumerator enumerator = null;
            try
            {
                try
                {
                    // Columns are reached through the untyped Janus collection enumerator, so each
                    // item is cast to GridEXColumn below. The enumerator is disposed in the
                    // finally block.
                    enumerator = ((JanusCollectionBase)mGridEx.RootTable.Columns).GetEnumerator();
                    while (enumerator.MoveNext())
                    {
                        GridEXColumn column = (GridEXColumn)enumerator.Current;
                        //
                        //  Make sure that that the various display modes are restored to the inbuilt default.
                        //
                        column.FormatMode = FormatMode.Default;
                        // These resets run for every column, hidden ones too, so display modes
                        // left by an earlier call never carry over. FormatString, Tag, ColumnType
                        // and the check box values are not reset here. They keep earlier values
                        // unless a branch below overwrites them.
                        column.BoundMode = ColumnBoundMode.Bound;
                        column.CompareTarget = ColumnCompareTarget.Default;
                        column.SortIndicator = SortIndicator.Default;
                        column.OwnerDrawnMode = ColumnOwnerDrawnMode.Default;

                        // Each column has its own try block, so an exception on one column is
                        // logged and the loop moves on to the next column. For example, a null
                        // DataMember fails on ToUpper and is handled this way.
                        try
                        {
                            // Hidden columns are skipped entirely and keep whatever Tag they
                            // already had.
                            if (column.Visible)
                            {
                                // The single | evaluates both StartsWith calls. It gives the same
                                // result as ||, but never short-circuits. The same pattern is used
                                // by the other two-prefix tests below.
                                if (column.DataMember.ToUpper().StartsWith("CONTACT ")
                                    | column.DataMember.ToUpper().StartsWith("TBL_CONTACT."))
                                {
                                    //Basic contact record field
                                    if (Operators.CompareString(column.DataMember.ToUpper(), "CONTACT CONTACTID", false) == 0) column.Tag = new FieldDescriptor("CONTACTID", "CONTACTID", RecordType.Contact, FieldDataType.Integer);
                                    else
                                    {
                                        // A null result means no contact field matches this
                                        // DataMember, and the column is hidden below.
                                        ContactFieldDescriptor fd = Gallanex.Common.Classes.Contacts.GetContactFieldDescriptorByANY(column.DataMember, HostFramework);
                                        if (fd != null)
                                        {
                                            column.Tag = fd;
                                            // The DataMember is rewritten to the alias before the
                                            // PRIVATE and CONTACT tests that follow. Those tests
                                            // therefore compare against "CONTACT " plus the alias,
                                            // not the original name. For example, a field with
                                            // alias PRIVATE becomes "CONTACT PRIVATE" and then
                                            // gets the Yes/No check box values.
                                            if (fd.Alias != null) column.DataMember = "CONTACT " + fd.Alias; //some processing depends on the DataMember being same as in frequency analysis withing an alias, (really should be in different attributes) 
                                            // Boolean fields lose their format string and value
                                            // list, so the grid shows the raw true or false value.
                                            if (fd.ACTFieldType == FieldDataType.Boolean)
                                            {
                                                column.FormatString = "";
                                                column.HasValueList = false;
                                            }
                                            // Blob fields are shown as pictures. Unlike the other
                                            // entity branches, the contact branch sets no
                                            // BoundImageSize.
                                            if (fd.ACTFieldType == FieldDataType.Blob)
                                            {
                                                column.FormatString = "Picture";
                                                column.ButtonStyle = ButtonStyle.NoButton;
                                                column.BoundMode = ColumnBoundMode.Bound;
                                            }
                                            if (Operators.CompareString(column.DataMember.ToUpper(), "CONTACT PRIVATE", false) == 0)
                                            {
                                                // With these values, a text value of Yes or No in
                                                // the PRIVATE column drives the check box state.
                                                column.CheckBoxTrueValue = "Yes";
                                                column.CheckBoxFalseValue = "No";
                                            }
                                            if (Operators.CompareString(column.DataMember.ToUpper(), "CONTACT CONTACT", false) == 0) column.ColumnType = ColumnType.Link;
                                            // The Tag was just set to a ContactFieldDescriptor,
                                            // and the cast assumes it is a
                                            // MutableEntityFieldDescriptor. If the cast fails, the
                                            // per-column catch logs it.
                                            if (((MutableEntityFieldDescriptor)column.Tag).ACTFieldType == FieldDataType.Hyperlink) column.ColumnType = ColumnType.Link;
                                        }
                                        else
                                        {
                                            column.Visible = false; // not match so hide the column
                                        }
                                    }
                                }
                                else if (column.DataMember.ToUpper().StartsWith("SECONDARY_"))
                                {
                                    // Secondary contact columns are matched by caption against the
                                    // descriptor display name, not by DataMember. The first match
                                    // wins. With no match, the Tag is left unchanged and the
                                    // column stays visible.
                                    ContactFieldDescriptor[] fds = HostFramework.Contacts.GetSecondaryContactFieldDescriptors();
                                    for (int i = 0, loopTo = fds.Length - 1; i <= loopTo; i++)
                                    {
                                        ContactFieldDescriptor fd = fds[i];
                                        if (Operators.CompareString(column.Caption.ToUpper(), fd.DisplayName.ToUpper(), false) == 0)
                                        {
                                            column.Tag = fd;
                                            break;
                                        }
                                    }
                                }
                                else if (column.DataMember.ToUpper().StartsWith("COMPANY ")
                                    | column.DataMember.ToUpper().StartsWith("TBL_COMPANY."))
                                {
                                    CompanyFieldDescriptor cfd = null;
                                    // The id column gets a synthetic integer descriptor, so it
                                    // does not depend on the company lookup.
                                    if (Operators.CompareString(column.DataMember.ToUpper(), "COMPANY COMPANYID", false) == 0) column.Tag = new FieldDescriptor("COMPANY", "COMPANYID", RecordType.CompanyGroup, FieldDataType.Integer);
                                    else
                                    {
                                        cfd = Gallanex.Common.Classes.Companies.GetCompanyFieldDescriptorByANY(column.DataMember, HostFramework);
                                        if (cfd != null)
                                        {
                                            column.Tag = cfd;
                                            // As with contacts, the DataMember becomes "COMPANY "
                                            // plus the alias before the PRIVATE test below.
                                            if (cfd.Alias != null) column.DataMember = "COMPANY " + cfd.Alias; //some processing depends on the DataMember being same as in frequency analysis withing an alias, (really should be in different attributes) 
                                            if (cfd.ACTFieldType == FieldDataType.Boolean)
                                            {
                                                column.FormatString = "";
                                                column.HasValueList = false;
                                            }
                                            if (cfd.ACTFieldType == FieldDataType.Blob)
                                            {
                                                column.FormatString = "Picture";
                                                column.ButtonStyle = ButtonStyle.NoButton;
                                                column.BoundMode = ColumnBoundMode.Bound;
                                                // Company pictures are drawn at 100 by 70 pixels.
                                                // The group, opportunity, note, document, history
                                                // and custom entity branches use the same size.
                                                column.BoundImageSize = new Size(100, 70);
                                            }
                                            if (Operators.CompareString(column.DataMember.ToUpper(), "COMPANY PRIVATE", false) == 0)
                                            {
                                                column.CheckBoxTrueValue = "Yes";
                                                column.CheckBoxFalseValue = "No";
                                            }
                                            if (((MutableEntityFieldDescriptor)column.Tag).ACTFieldType == FieldDataType.Hyperlink) column.ColumnType = ColumnType.Link;
                                        }
                                        else
                                        {
                                            column.Visible = false; // not match so hide the column
                                        }
                                    }
                                }
                                else if (column.DataMember.ToUpper().StartsWith("GROUP ")
                                    | column.DataMember.ToUpper().StartsWith("TBL_GROUP."))
                                {
                                    if (Operators.CompareString(column.DataMember.ToUpper(), "GROUP GROUPID", false) == 0) column.Tag = new FieldDescriptor("GROUP", "GROUPID", RecordType.Groups, FieldDataType.Integer);
                                    else
                                    {
                                        // A null group descriptor hides the column. Group columns
                                        // never become links, even for hyperlink fields.
                                        GroupFieldDescriptor fd = Gallanex.Common.Classes.Groups.GetGroupFieldDescriptorByANY(column.DataMember, HostFramework);
                                        if (fd != null)
                                        {
                                            column.Tag = fd;
                                            if (fd.Alias != null) column.DataMember = "GROUP " + fd.Alias; //some processing depends on the DataMember being same as in frequency analysis withing an alias, (really should be in different attributes)
                                            if (fd.ACTFieldType == FieldDataType.Boolean)
                                            {
                                                column.FormatString = "";
                                                column.HasValueList = false;
                                            }
                                            if (fd.ACTFieldType == FieldDataType.Blob)
                                            {
                                                column.FormatString = "Picture";
                                                column.ButtonStyle = ButtonStyle.NoButton;
                                                column.BoundMode = ColumnBoundMode.Bound;
                                                column.BoundImageSize = new Size(100, 70);
                                            }
                                            if (Operators.CompareString(column.DataMember.ToUpper(), "GROUP PRIVATE", false) == 0)
                                            {
                                                column.CheckBoxTrueValue = "Yes";
                                                column.CheckBoxFalseValue = "No";
                                            }
                                        }
                                        else
                                        {
                                            column.Visible = false; // not match so hide the column
                                        }
                                    }
                                }
                                else if (column.DataMember.ToUpper().StartsWith("OPPORTUNITY ")
                                    | column.DataMember.ToUpper().StartsWith("TBL_OPPORTUNITY."))
                                {
                                    if (Operators.CompareString(column.DataMember.ToUpper(), "OPPORTUNITY OPPORTUNITYID", false) == 0) column.Tag = new FieldDescriptor("OPPORTUNITY", "OPPORTUNITYID", RecordType.CompanyGroup, FieldDataType.Integer);
                                    else
                                    {
                                        // Opportunity fields are looked up as mutable descriptors,
                                        // with the framework passed first, unlike the contact,
                                        // company and group lookups.
                                        MutableEntityFieldDescriptor fd = Gallanex.Common.Classes.Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, column.DataMember);
                                        if (fd != null)
                                        {
                                            column.Tag = fd;
                                            // The DataMember becomes "OPPORTUNITY " plus the alias
                                            // before the PRIVATE test below.
                                            if (fd.Alias != null) column.DataMember = "OPPORTUNITY " + fd.Alias; //some processing depends on the DataMember being same as in frequency analysis withing an alias, (really should be in different attributes)
                                            if (fd.ACTFieldType == FieldDataType.Boolean)
                                            {
                                                column.FormatString = "";
                                                column.HasValueList = false;
                                            }
                                            if (fd.ACTFieldType == FieldDataType.Blob)
                                            {
                                                column.FormatString = "Picture";
                                                column.ButtonStyle = ButtonStyle.NoButton;
                                                column.BoundMode = ColumnBoundMode.Bound;
                                                column.BoundImageSize = new Size(100, 70);
                                            }
                                            if (Operators.CompareString(column.DataMember.ToUpper(), "OPPORTUNITY PRIVATE", false) == 0)
                                            {
                                                column.CheckBoxTrueValue = "Yes";
                                                column.CheckBoxFalseValue = "No";
                                            }
                                        }
                                        else
                                        {
                                            column.Visible = false; // not match so hide the column
                                        }
                                    }
                                }
                                else if (column.DataMember.ToUpper().StartsWith("OPPORTUNITYPRODUCT "))
                                {
                                }
                                else if (column.DataMember.ToUpper().StartsWith("PRODUCT_SERVICE "))
                                {
                                    if (Operators.CompareString(column.DataMember.ToUpper(), "OPPORTUNITY OPPORTUNITYID", false) == 0) column.Tag = new FieldDescriptor("OPPORTUNITY", "OPPORTUNITYID", RecordType.OpportunityProduct, FieldDataType.Integer);
                                    else
                                    {
                                        // A null result from this lookup leaves the Tag null, but
                                        // the column stays visible because this branch never hides
                                        // it.
                                        column.Tag = Gallanex.Common.Classes.Products.GetFieldDescriptorByDisplayName(column.DataMember, HostFramework.Products.OpportunityProductManager);
                                    }
                                }
                                else if (column.DataMember.ToUpper().StartsWith("NOTE "))
                                {
                                    // The direct lookup runs first. The checks that follow map the
                                    // display-style column names to the framework field names only
                                    // when it finds nothing.
                                    NoteFieldDescriptor fd = Gallanex.Common.Classes.Notes.GetNoteFieldDescriptorByANY(column.DataMember, HostFramework);
                                    //check for display name versions
                                    if (fd == null & Operators.CompareString(column.DataMember.ToUpper(), "NOTE Create_Date".ToUpper(), false) == 0) fd = Gallanex.Common.Classes.Notes.GetNoteFieldDescriptorByANY("CREATEDATE", HostFramework);
                                    if (fd == null & Operators.CompareString(column.DataMember.ToUpper(), "NOTE EDIT_DATE".ToUpper(), false) == 0) fd = Gallanex.Common.Classes.Notes.GetNoteFieldDescriptorByANY("EDITDATE", HostFramework);
                                    if (fd == null & Operators.CompareString(column.DataMember.ToUpper(), "NOTE Is_Private".ToUpper(), false) == 0) fd = Gallanex.Common.Classes.Notes.GetNoteFieldDescriptorByANY("Private", HostFramework);
                                    if (fd == null & Operators.CompareString(column.DataMember.ToUpper(), "NOTE Last_Edited_By".ToUpper(), false) == 0) fd = Gallanex.Common.Classes.Notes.GetNoteFieldDescriptorByANY("Edited By", HostFramework);
                                    if (fd == null & Operators.CompareString(column.DataMember.ToUpper(), "NOTE Note".ToUpper(), false) == 0) fd = Gallanex.Common.Classes.Notes.GetNoteFieldDescriptorByANY("Notetext", HostFramework);
                                    if (fd == null & Operators.CompareString(column.DataMember.ToUpper(), "NOTE Note_Date".ToUpper(), false) == 0) fd = Gallanex.Common.Classes.Notes.GetNoteFieldDescriptorByANY("DisplayDate", HostFramework);
                                    // These three cases write straight to the Tag and leave fd
                                    // null. The fd != null block below is skipped, so the Tag
                                    // keeps this descriptor and the column stays visible.
                                    if (fd == null & Operators.CompareString(column.DataMember.ToUpper(), "NOTE RECORD_CREATOR".ToUpper(), false) == 0) column.Tag = new NoteFieldDescriptor(NoteField.CreatedBy);
                                    if (fd == null & Operators.CompareString(column.DataMember.ToUpper(), "NOTE RECORD_MANAGER".ToUpper(), false) == 0) column.Tag = new NoteFieldDescriptor(NoteField.EditedBy);
                                    if (fd == null & Operators.CompareString(column.DataMember.ToUpper(), "NOTE NOTEID".ToUpper(), false) == 0) column.Tag = new FieldDescriptor("NOTE", "NOTEID", RecordType.CompanyGroup, FieldDataType.Integer);
                                    // Unlike the entity branches above, a note column is never
                                    // hidden when no descriptor is found.
                                    if (fd != null)
                                    {
                                        column.Tag = fd;
                                        if (fd.ACTFieldType == FieldDataType.Boolean)
                                        {
                                            column.FormatString = "";
                                            column.HasValueList = false;
                                        }
                                        if (fd.ACTFieldType == FieldDataType.Blob)
                                        {
                                            column.FormatString = "Picture";
                                            column.ButtonStyle = ButtonStyle.NoButton;
                                            column.BoundMode = ColumnBoundMode.Bound;
                                            column.BoundImageSize = new Size(100, 70);
                                        }
                                        // The note text column drops its format and value list
                                        // whether or not a descriptor was found. This block covers
                                        // the found case and the else block covers the other.
                                        if (Operators.CompareString(column.DataMember.ToUpper(), "NOTE NOTE".ToUpper(), false) == 0)
                                        {
                                            column.FormatString = "";
                                            column.HasValueList = false;
                                        }
                                        if (Operators.CompareString(column.DataMember.ToUpper(), "NOTE PRIVATE", false) == 0)
                                        {
                                            column.CheckBoxTrueValue = "Yes";
                                            column.CheckBoxFalseValue = "No";
                                        }
                                    }
                                    else
                                    {
                                        if (Operators.CompareString(column.DataMember.ToUpper(), "NOTE NOTE".ToUpper(), false) == 0)
                                        {
                                            column.FormatString = "";
                                            column.HasValueList = false;
                                        }
                                    }
                                }
                                else if (column.DataMember.ToUpper().StartsWith("DOCUMENT "))
                                {
                                    // The Tag is first set from the name with the "DOCUMENT "
                                    // prefix removed. It is replaced below only when fd is found
                                    // or for the id column, so otherwise this first lookup stays
                                    // in the Tag.
                                    column.Tag = Gallanex.Common.Classes.Histories.GetHistoryFieldDescriptorByANY(column.DataMember.Replace("DOCUMENT ", ""), HostFramework);

                                    //check for display name versions
                                    HistoryFieldDescriptor fd = Gallanex.Common.Classes.Histories.GetHistoryFieldDescriptorByANY(column.DataMember, HostFramework);
                                    // As for notes, these map display-style names when the direct
                                    // lookup fails. The first match wins.
                                    if (fd == null & Operators.CompareString(column.DataMember.ToUpper(), "DOCUMENT Create_Date".ToUpper(), false) == 0) fd = Gallanex.Common.Classes.Histories.GetHistoryFieldDescriptorByANY("CREATEDATE", HostFramework);
                                    if (fd == null & Operators.CompareString(column.DataMember.ToUpper(), "DOCUMENT EDIT_DATE".ToUpper(), false) == 0) fd = Gallanex.Common.Classes.Histories.GetHistoryFieldDescriptorByANY("EDITDATE", HostFramework);
                                    if (fd == null & Operators.CompareString(column.DataMember.ToUpper(), "DOCUMENT Is_Private".ToUpper(), false) == 0) fd = Gallanex.Common.Classes.Histories.GetHistoryFieldDescriptorByANY("Private", HostFramework);
                                    if (fd == null & Operators.CompareString(column.DataMember.ToUpper(), "DOCUMENT Last_Edited_By".ToUpper(), false) == 0) fd = Gallanex.Common.Classes.Histories.GetHistoryFieldDescriptorByANY("Edited By", HostFramework);
                                    // The else belongs only to this id test. The id column gets
                                    // the synthetic descriptor and skips the formatting block.
                                    if (fd == null & Operators.CompareString(column.DataMember.ToUpper(), "DOCUMENT DOCUMENTID", false) == 0) column.Tag = new FieldDescriptor("DOCUMENT", "DOCUMENTID", RecordType.CompanyGroup, FieldDataType.Integer);
                                    else
                                    {
                                        if (fd != null)
                                        {
                                            column.Tag = fd;
                                            if (fd.ACTFieldType == FieldDataType.Boolean)
                                            {
                                                column.FormatString = "";
                                                column.HasValueList = false;
                                            }
                                            if (fd.ACTFieldType == FieldDataType.Blob)
                                            {
                                                column.FormatString = "Picture";
                                                column.ButtonStyle = ButtonStyle.NoButton;
                                                column.BoundMode = ColumnBoundMode.Bound;
                                                column.BoundImageSize = new Size(100, 70);
                                            }
                                            if (Operators.CompareString(column.DataMember.ToUpper(), "DOCUMENT DETAILS".ToUpper(), false) == 0)
                                            {
                                                column.FormatString = "";
                                                column.HasValueList = false;
                                            }
                                        }
                                        else
                                        {
                                            // With no descriptor, a column named DOCUMENT NOTE
                                            // still loses its format string and value list, so its
                                            // text is shown unformatted.
                                            if (Operators.CompareString(column.DataMember.ToUpper(), "DOCUMENT NOTE".ToUpper(), false) == 0)
                                            {
                                                column.FormatString = "";
                                                column.HasValueList = false;
                                            }
                                        }
                                    }
                                }
                                else if (column.DataMember.ToUpper().StartsWith("HISTORY "))
                                {
                                    // The Tag is set before the fallback lookups. It is
                                    // overwritten only when fd is found or for the id column.
                                    column.Tag = Gallanex.Common.Classes.Histories.GetHistoryFieldDescriptorByANY(column.DataMember, HostFramework);

                                    //check for display name versions
                                    HistoryFieldDescriptor fd = Gallanex.Common.Classes.Histories.GetHistoryFieldDescriptorByANY(column.DataMember, HostFramework);
                                    if (fd == null & Operators.CompareString(column.DataMember.ToUpper(), "HISTORY Create_Date".ToUpper(), false) == 0) fd = Gallanex.Common.Classes.Histories.GetHistoryFieldDescriptorByANY("CREATEDATE", HostFramework);
                                    if (fd == null & Operators.CompareString(column.DataMember.ToUpper(), "HISTORY EDIT_DATE".ToUpper(), false) == 0) fd = Gallanex.Common.Classes.Histories.GetHistoryFieldDescriptorByANY("EDITDATE", HostFramework);
                                    if (fd == null & Operators.CompareString(column.DataMember.ToUpper(), "HISTORY Is_Private".ToUpper(), false) == 0) fd = Gallanex.Common.Classes.Histories.GetHistoryFieldDescriptorByANY("Private", HostFramework);
                                    if (fd == null & Operators.CompareString(column.DataMember.ToUpper(), "HISTORY Last_Edited_By".ToUpper(), false) == 0) fd = Gallanex.Common.Classes.Histories.GetHistoryFieldDescriptorByANY("Edited By", HostFramework);

                                    // The else belongs only to this id test, as in the document
                                    // branch.
                                    if (fd == null & Operators.CompareString(column.DataMember.ToUpper(), "HISTORY HISTORYID", false) == 0) column.Tag = new FieldDescriptor("HISTORY", "HISTORYID", RecordType.CompanyGroup, FieldDataType.Integer);
                                    else
                                    {
                                        if (fd != null)
                                        {
                                            column.Tag = fd;
                                            if (fd.ACTFieldType == FieldDataType.Boolean)
                                            {
                                                column.FormatString = "";
                                                column.HasValueList = false;
                                            }
                                            if (fd.ACTFieldType == FieldDataType.Blob)
                                            {
                                                column.FormatString = "Picture";
                                                column.ButtonStyle = ButtonStyle.NoButton;
                                                column.BoundMode = ColumnBoundMode.Bound;
                                                column.BoundImageSize = new Size(100, 70);
                                            }
                                            // Detail text drops any format string and value list
                                            // so it shows as plain text.
                                            if (Operators.CompareString(column.DataMember.ToUpper(), "HISTORY DETAILS".ToUpper(), false) == 0)
                                            {
                                                column.FormatString = "";
                                                column.HasValueList = false;
                                            }
                                            if (Operators.CompareString(column.DataMember.ToUpper(), "HISTORY PRIVATE", false) == 0)
                                            {
                                                column.CheckBoxTrueValue = "Yes";
                                                column.CheckBoxFalseValue = "No";
                                            }
                                        }
                                        else
                                        {
                                            // A history column is never hidden when no descriptor
                                            // is found. Only HISTORY NOTE gets plain-text
                                            // formatting in that case.
                                            if (Operators.CompareString(column.DataMember.ToUpper(), "HISTORY NOTE".ToUpper(), false) == 0)
                                            {
                                                column.FormatString = "";
                                                column.HasValueList = false;
                                            }
                                        }
                                    }
                                }
                                else if (column.DataMember.ToUpper().StartsWith("ACTIVITY ")
                                    | column.DataMember.ToUpper().StartsWith("TBL_ACTIVITY "))
                                {
                                    // The branch test upper-cases the DataMember, but this rewrite
                                    // is case-sensitive. A lower-case "tbl_activity " prefix
                                    // enters the branch without being renamed.
                                    if (column.DataMember.StartsWith("TBL_ACTIVITY "))
                                        column.DataMember = column.DataMember.Replace("TBL_ACTIVITY ", "ACTIVITY ");
                                    // The Key gets the same rename as the DataMember, so lookups
                                    // by key use the ACTIVITY form.
                                    if (column.Key.StartsWith("TBL_ACTIVITY "))
                                        column.Key = column.Key.Replace("TBL_ACTIVITY ", "ACTIVITY ");
                                    column.Tag = Gallanex.Common.Classes.Activities.GetActivityFieldDescriptorByANY(HostFramework, column.DataMember);
                                    if (column.Tag != null)
                                    {
                                        // The Tag holds an object of unknown descriptor type, so
                                        // ACTFieldType is read by late binding. If the member is
                                        // missing, the per-column catch handles it.
                                        if (Operators.ConditionalCompareObjectEqual(NewLateBinding.LateGet(column.Tag, null, "ACTFieldType", new object[0], null, null, null), FieldDataType.Boolean, false))
                                        {
                                            column.FormatString = "";
                                            column.HasValueList = false;
                                        }
                                        if (Operators.ConditionalCompareObjectEqual(NewLateBinding.LateGet(column.Tag, null, "ACTFieldType", new object[0], null, null, null), FieldDataType.Blob, false))
                                        {
                                            column.FormatString = "Picture";
                                            column.ButtonStyle = ButtonStyle.NoButton;
                                            column.BoundMode = ColumnBoundMode.Bound;
                                        }
                                        // The PRIVATE test uses the DataMember after the
                                        // TBL_ACTIVITY rename above, so both prefixes reach it.
                                        if (Operators.CompareString(column.DataMember.ToUpper(), "ACTIVITY PRIVATE", false) == 0)
                                        {
                                            column.CheckBoxTrueValue = "Yes";
                                            column.CheckBoxFalseValue = "No";
                                        }
                                    }
                                }
                                else if (column.DataMember.ToUpper().StartsWith("TOOLKITEXTENDED_ACTV"))
                                {
                                    try
                                    {
                                        CustomSubEntityManager<CustomSubEntityGallanex> ExtendedEntityManager = null;
                                        // The extended activity manager is fetched again for each
                                        // matching column. If it is null, the column keeps a null
                                        // Tag and stays visible.
                                        ExtendedEntityManager = CustomSubEntity.GetEntityManager(HostFramework, ACTData.GALLANEX_EXTENDED_ACTIVITY);
                                        if (ExtendedEntityManager != null)
                                        {
                                            column.Tag = CustomSubEntity.GetFieldDescriptorByANYString(column.DataMember, ExtendedEntityManager);
                                            // The id column is the only one that gets a synthetic
                                            // integer descriptor. It is built from EntityName, not
                                            // from the extended activity entity name.
                                            if ((column.Tag == null) & (Operators.CompareString(column.DataMember.ToUpper(), EntityName.ToUpper() + " " + EntityName.ToUpper() + "ID", false) == 0))
                                                column.Tag = new Act.Framework.Database.FieldDescriptor(column.DataMember.ToUpper(), column.DataMember.ToUpper(), RecordType.User, FieldDataType.Integer);
                                            else
                                            {
                                                if (column.Tag != null)
                                                {
                                                    if (Operators.ConditionalCompareObjectEqual(NewLateBinding.LateGet(column.Tag, null, "ACTFieldType", new object[0], null, null, null), FieldDataType.Boolean, false))
                                                    {
                                                        column.FormatString = "";
                                                        column.HasValueList = false;
                                                    }
                                                    if (Operators.ConditionalCompareObjectEqual(NewLateBinding.LateGet(column.Tag, null, "ACTFieldType", new object[0], null, null, null), FieldDataType.Blob, false))
                                                    {
                                                        column.FormatString = "Picture";
                                                        column.ButtonStyle = ButtonStyle.NoButton;
                                                        column.BoundMode = ColumnBoundMode.Bound;
                                                        column.BoundImageSize = new Size(100, 70);
                                                    }
                                                }
                                                else
                                                {
                                                    // An extended activity column with no descriptor is
                                                    // hidden, except the id column handled above.
                                                    column.Visible = false;
                                                }
                                            }
                                        }
                                    }
                                    catch (Exception exception3)
                                    {
                                        var exception4 = exception3;
                                        // Errors here are logged with the entity manager context
                                        // and the loop continues.
                                        LogError.Write(exception4, "Load FieldDesriptor into Tags:EntityManager");
                                    }
                                }
                                else if (column.DataMember.ToUpper().StartsWith(EntityName.ToUpper() + " "))
                                {
                                    try
                                    {
                                        // This lookup uses the EntityManager passed in by the
                                        // caller. If that manager is null, the resulting exception
                                        // is logged below.
                                        column.Tag = CustomSubEntity.GetFieldDescriptorByANYString(column.DataMember, EntityManager);
                                        // Only the id column, named "ENTITY ENTITYID" built from
                                        // EntityName, gets a synthetic integer descriptor when the
                                        // lookup fails.
                                        if ((column.Tag == null) & (Operators.CompareString(column.DataMember.ToUpper(), EntityName.ToUpper() + " " + EntityName.ToUpper() + "ID", false) == 0))
                                            column.Tag = new Act.Framework.Database.FieldDescriptor(column.DataMember.ToUpper(), column.DataMember.ToUpper(), RecordType.User, FieldDataType.Integer);
                                        else
                                        {
                                            if (column.Tag != null)
                                            {
                                                if (Operators.ConditionalCompareObjectEqual(NewLateBinding.LateGet(column.Tag, null, "ACTFieldType", new object[0], null, null, null), FieldDataType.Boolean, false))
                                                {
                                                    column.FormatString = "";
                                                    column.HasValueList = false;
                                                }
                                                if (Operators.ConditionalCompareObjectEqual(NewLateBinding.LateGet(column.Tag, null, "ACTFieldType", new object[0], null, null, null), FieldDataType.Blob, false))
                                                {
                                                    column.FormatString = "Picture";
                                                    column.ButtonStyle = ButtonStyle.NoButton;
                                                    column.BoundMode = ColumnBoundMode.Bound;
                                                }
                                                // EntityName is upper-cased here, so this test
                                                // ignores the case of EntityName.
                                                if (Operators.CompareString(column.DataMember.ToUpper(), EntityName.ToUpper() + " PRIVATE", false) == 0)
                                                {
                                                    column.CheckBoxTrueValue = "Yes";
                                                    column.CheckBoxFalseValue = "No";
                                                }
                                            }
                                            else
                                            {
                                                column.Visible = false; // not match so hide the column
                                            }
                                        }
                                    }
                                    catch (Exception exception5)
                                    {
                                        var exception6 = exception5;
                                        LogError.Write(exception6, "Load FieldDesriptor into Tags:EntityManager");
                                    }
                                }
                                else
                                {
                                    try
                                    {
                                        CustomSubEntityManager<CustomSubEntityGallanex> ParentEntityManager;
                                        // The entity name is the text before the first space. A
                                        // DataMember with no space is used whole as the entity
                                        // name.
                                        if (column.DataMember.Contains(" "))
                                            ParentEntityManager = CustomSubEntity.GetEntityManager(HostFramework, ((column.DataMember.ToString().Substring(0, column.DataMember.ToString().IndexOf(" ")))));
                                        else
                                            ParentEntityManager = CustomSubEntity.GetEntityManager(HostFramework, column.DataMember);
                                        // If no custom entity matches, the column keeps its old
                                        // Tag and stays visible.
                                        if (ParentEntityManager != null)
                                        {
                                            column.Tag = CustomSubEntity.GetFieldDescriptorByANYString(column.DataMember, ParentEntityManager);
                                            if (column.Tag != null)
                                            {
                                                if (Operators.ConditionalCompareObjectEqual(NewLateBinding.LateGet(column.Tag, null, "ACTFieldType", new object[0], null, null, null), FieldDataType.Boolean, false))
                                                {
                                                    column.FormatString = "";
                                                    column.HasValueList = false;
                                                }
                                                if (Operators.ConditionalCompareObjectEqual(NewLateBinding.LateGet(column.Tag, null, "ACTFieldType", new object[0], null, null, null), FieldDataType.Blob, false))
                                                {
                                                    column.FormatString = "Picture";
                                                    column.ButtonStyle = ButtonStyle.NoButton;
                                                    column.BoundMode = ColumnBoundMode.Bound;
                                                    column.BoundImageSize = new Size(100, 70);
                                                }
                                                // A DataMember with no space is used whole as the
                                                // entity name, as in the manager lookup above.
                                                if (Operators.CompareString(column.DataMember.ToUpper(), (column.DataMember.Contains(" ") ? column.DataMember.Substring(0, column.DataMember.ToString().IndexOf(" ")) : column.DataMember).ToUpper() + " PRIVATE", false) == 0)
                                                {
                                                    column.CheckBoxTrueValue = "Yes";
                                                    column.CheckBoxFalseValue = "No";
                                                }
                                            }
                                            else
                                            {
                                                column.Visible = false; // not match so hide the column
                                            }
                                        }
                                    }
                                    catch (Exception exception7)
                                    {
                                        var exception8 = exception7;
                                        // Errors for unknown-prefix columns are logged with the
                                        // parent entity manager context.
                                        LogError.Write(exception8, "Load FieldDesriptor into Tags:ParentEntityManager");
                                    }
                                }
                            }
                        }
                        catch (Exception exception9)
                        {
                            var exception10 = exception9;
                            // This catch covers any column failure not handled by an inner catch.
                            // The loop then goes on with the next column.
                            LogError.Write(exception10, "Load FieldDesriptor into Tags");

                        }
                    }
                }
                finally
                {
                    // The enumerator is disposed even if the loop throws. The outer catch then
                    // drops any remaining exception, including enumeration failures.
                    if (enumerator is IDisposable) ((IDisposable)enumerator).Dispose();
                }
            }
            catch (Exception)
            {
            }
        }
    }
}
