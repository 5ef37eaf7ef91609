' Fills a report wizard's field list and sort list with a starter set of columns for the chosen
' record type. It branches on the upper-cased table name. For most types it asks GetACTDataFields
' for that table's field rows and adds each row whose FUNCTIONCOLUMN matches a fixed sequence of
' column names, as an ObjectNamed built from FUNCTIONCOLUMN and DISPLAYNAME. A list gets defaults
' only while it is still empty, so entries already in it are kept. The grouping list only has its
' display member set, and any exception is logged under the method name.
Option Explicit On
Imports Gallanex.Common.Reporting
Imports Gallanex.Common.Utilities
Imports Janus.Windows.EditControls
Imports Gallanex.Common.Utilities.Objects
Imports ObjectNamed = Gallanex.Common.Utilities.Objects.ObjectNamed

Partial Public Class frmWizard
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Takes the three wizard list boxes from the caller and fills them directly, with no return
    ''' value. The field list and the sort list are checked and filled independently, so a caller
    ''' that has already filled the field list still gets a sort default if the sort list is empty.
    ''' Case is ignored for ParentTable, because both it and every Case label are upper-cased before
    ''' comparison. A name matching no label leaves all lists unchanged.
    ''' </summary>
    Private Sub PopulateDefaults(ByVal ParentTable As String, ByVal lbSelectedFields As System.Windows.Forms.ListBox, ByVal lbSelectedFieldsSorting As System.Windows.Forms.ListBox, ByVal lbSelectedFieldsGrouping As System.Windows.Forms.ListBox)
        Try
            ' All three lists display each item's Text member; this is set before any items are
            ' added, so every item is shown through it.
            lbSelectedFields.DisplayMember = "Text"
            lbSelectedFieldsSorting.DisplayMember = "Text"
            ' The grouping list is configured for display here, but no branch below adds a
            ' grouping default.
            lbSelectedFieldsGrouping.DisplayMember = "Text"
            ' Every label is written as a mixed-case literal followed by .ToUpper, so it compares
            ' against the upper-cased table name. For example, "contact", "CONTACT" and "Contact"
            ' all reach the first branch. A Nothing ParentTable fails on this call and ends in the
            ' Catch below.
            Select Case ParentTable.ToUpper
                ' Contact and Company build the same six field defaults, in the same order. The
                ' two branches differ only in the column they place in the sort list.
                Case "Contact".ToUpper
                    ' The defaults are added only when the field list is empty. Reopening this
                    ' step after the user has chosen fields therefore leaves their choice intact
                    ' instead of appending duplicates.
                    If lbSelectedFields.Items.Count = 0 Then
                        ' Each loop calls GetACTDataFields again and scans every returned row,
                        ' keeping only the rows for one column. Because the loops run in a fixed
                        ' sequence, the list follows this code's order rather than the order of
                        ' the rows. For example, if the rows come back as City, Contact, Company,
                        ' the list reads Contact, Company, City.
                        For Each dr As DataRow In GetACTDataFields(CurrentConnectionString, ParentTable.ToUpper).Rows
                            ' The column name is upper-cased on both sides, so the match ignores
                            ' case. A column missing from the data adds nothing and the list is
                            ' simply shorter. A column appearing in two rows is added twice.
                            If dr.Item("FUNCTIONCOLUMN").ToUpper = "Contact".ToUpper Then
                                lbSelectedFields.Items.Add(New ObjectNamed(dr.Item("FUNCTIONCOLUMN"), dr.Item("DISPLAYNAME")))
                            End If
                        Next
                        ' The same pattern repeats for each default column: another full pass over
                        ' a fresh result, adding matches as ObjectNamed items built from
                        ' FUNCTIONCOLUMN and DISPLAYNAME.
                        For Each dr As DataRow In GetACTDataFields(CurrentConnectionString, ParentTable.ToUpper).Rows
                            If dr.Item("FUNCTIONCOLUMN").ToUpper = "Company".ToUpper Then
                                lbSelectedFields.Items.Add(New ObjectNamed(dr.Item("FUNCTIONCOLUMN"), dr.Item("DISPLAYNAME")))
                            End If
                        Next
                        For Each dr As DataRow In GetACTDataFields(CurrentConnectionString, ParentTable.ToUpper).Rows
                            If dr.Item("FUNCTIONCOLUMN").ToUpper = "Address_1".ToUpper Then
                                lbSelectedFields.Items.Add(New ObjectNamed(dr.Item("FUNCTIONCOLUMN"), dr.Item("DISPLAYNAME")))
                            End If
                        Next
                        For Each dr As DataRow In GetACTDataFields(CurrentConnectionString, ParentTable.ToUpper).Rows
                            If dr.Item("FUNCTIONCOLUMN").ToUpper = "City".ToUpper Then
                                lbSelectedFields.Items.Add(New ObjectNamed(dr.Item("FUNCTIONCOLUMN"), dr.Item("DISPLAYNAME")))
                            End If
                        Next
                        For Each dr As DataRow In GetACTDataFields(CurrentConnectionString, ParentTable.ToUpper).Rows
                            If dr.Item("FUNCTIONCOLUMN").ToUpper = "State".ToUpper Then
                                lbSelectedFields.Items.Add(New ObjectNamed(dr.Item("FUNCTIONCOLUMN"), dr.Item("DISPLAYNAME")))
                            End If
                        Next

                        ' Zip_code is the last Contact default, so it ends up as the final item
                        ' when present.
                        For Each dr As DataRow In GetACTDataFields(CurrentConnectionString, ParentTable.ToUpper).Rows
                            If dr.Item("FUNCTIONCOLUMN").ToUpper = "Zip_code".ToUpper Then
                                lbSelectedFields.Items.Add(New ObjectNamed(dr.Item("FUNCTIONCOLUMN"), dr.Item("DISPLAYNAME")))
                            End If
                        Next
                    End If
                    ' The sort default is built from a literal with the same string for both
                    ' arguments, not from a DISPLAYNAME row. It is added whether or not that
                    ' column was found among the field rows above.
                    If lbSelectedFieldsSorting.Items.Count = 0 Then
                        lbSelectedFieldsSorting.Items.Add(New ObjectNamed("Contact", "Contact"))
                    End If
                ' This branch repeats the Contact field sequence against the Company table's rows.
                ' Only the sort default differs.
                Case "Company".ToUpper
                    ' This branch has the same empty-list guard as Contact, so an existing field
                    ' selection for Company is never overwritten.
                    If lbSelectedFields.Items.Count = 0 Then
                        For Each dr As DataRow In GetACTDataFields(CurrentConnectionString, ParentTable.ToUpper).Rows
                            If dr.Item("FUNCTIONCOLUMN").ToUpper = "Contact".ToUpper Then
                                lbSelectedFields.Items.Add(New ObjectNamed(dr.Item("FUNCTIONCOLUMN"), dr.Item("DISPLAYNAME")))
                            End If
                        Next
                        For Each dr As DataRow In GetACTDataFields(CurrentConnectionString, ParentTable.ToUpper).Rows
                            If dr.Item("FUNCTIONCOLUMN").ToUpper = "Company".ToUpper Then
                                lbSelectedFields.Items.Add(New ObjectNamed(dr.Item("FUNCTIONCOLUMN"), dr.Item("DISPLAYNAME")))
                            End If
                        Next
                        For Each dr As DataRow In GetACTDataFields(CurrentConnectionString, ParentTable.ToUpper).Rows
                            If dr.Item("FUNCTIONCOLUMN").ToUpper = "Address_1".ToUpper Then
                                lbSelectedFields.Items.Add(New ObjectNamed(dr.Item("FUNCTIONCOLUMN"), dr.Item("DISPLAYNAME")))
                            End If
                        Next
                        For Each dr As DataRow In GetACTDataFields(CurrentConnectionString, ParentTable.ToUpper).Rows
                            If dr.Item("FUNCTIONCOLUMN").ToUpper = "City".ToUpper Then
                                lbSelectedFields.Items.Add(New ObjectNamed(dr.Item("FUNCTIONCOLUMN"), dr.Item("DISPLAYNAME")))
                            End If
                        Next
                        For Each dr As DataRow In GetACTDataFields(CurrentConnectionString, ParentTable.ToUpper).Rows
                            If dr.Item("FUNCTIONCOLUMN").ToUpper = "State".ToUpper Then
                                lbSelectedFields.Items.Add(New ObjectNamed(dr.Item("FUNCTIONCOLUMN"), dr.Item("DISPLAYNAME")))
                            End If
                        Next

                        For Each dr As DataRow In GetACTDataFields(CurrentConnectionString, ParentTable.ToUpper).Rows
                            If dr.Item("FUNCTIONCOLUMN").ToUpper = "Zip_code".ToUpper Then
                                lbSelectedFields.Items.Add(New ObjectNamed(dr.Item("FUNCTIONCOLUMN"), dr.Item("DISPLAYNAME")))
                            End If
                        Next
                    End If
                    ' Company-based reports start sorted by the Company column, written as a fixed
                    ' literal for both arguments.
                    If lbSelectedFieldsSorting.Items.Count = 0 Then
                        lbSelectedFieldsSorting.Items.Add(New ObjectNamed("Company", "Company"))
                    End If

                ' Group defaults cover the name, description, ownership and edit-tracking columns,
                ' plus the subgroup flag. The order of these loops is the order shown to the user.
                Case "Group".ToUpper
                    If lbSelectedFields.Items.Count = 0 Then
                        For Each dr As DataRow In GetACTDataFields(CurrentConnectionString, ParentTable.ToUpper).Rows
                            If dr.Item("FUNCTIONCOLUMN").ToUpper = "Group_Name".ToUpper Then
                                lbSelectedFields.Items.Add(New ObjectNamed(dr.Item("FUNCTIONCOLUMN"), dr.Item("DISPLAYNAME")))
                            End If
                        Next
                        For Each dr As DataRow In GetACTDataFields(CurrentConnectionString, ParentTable.ToUpper).Rows
                            If dr.Item("FUNCTIONCOLUMN").ToUpper = "GROUP_DESCRIPTION".ToUpper Then
                                lbSelectedFields.Items.Add(New ObjectNamed(dr.Item("FUNCTIONCOLUMN"), dr.Item("DISPLAYNAME")))
                            End If
                        Next
                        For Each dr As DataRow In GetACTDataFields(CurrentConnectionString, ParentTable.ToUpper).Rows
                            If dr.Item("FUNCTIONCOLUMN").ToUpper = "RECORD_MANAGER".ToUpper Then
                                lbSelectedFields.Items.Add(New ObjectNamed(dr.Item("FUNCTIONCOLUMN"), dr.Item("DISPLAYNAME")))
                            End If
                        Next
                        For Each dr As DataRow In GetACTDataFields(CurrentConnectionString, ParentTable.ToUpper).Rows
                            If dr.Item("FUNCTIONCOLUMN").ToUpper = "RECORD_CREATOR".ToUpper Then
                                lbSelectedFields.Items.Add(New ObjectNamed(dr.Item("FUNCTIONCOLUMN"), dr.Item("DISPLAYNAME")))
                            End If
                        Next
                        For Each dr As DataRow In GetACTDataFields(CurrentConnectionString, ParentTable.ToUpper).Rows
                            If dr.Item("FUNCTIONCOLUMN").ToUpper = "EDIT_DATE".ToUpper Then
                                lbSelectedFields.Items.Add(New ObjectNamed(dr.Item("FUNCTIONCOLUMN"), dr.Item("DISPLAYNAME")))
                            End If
                        Next
                        For Each dr As DataRow In GetACTDataFields(CurrentConnectionString, ParentTable.ToUpper).Rows
                            If dr.Item("FUNCTIONCOLUMN").ToUpper = "LAST_EDITED_BY".ToUpper Then
                                lbSelectedFields.Items.Add(New ObjectNamed(dr.Item("FUNCTIONCOLUMN"), dr.Item("DISPLAYNAME")))
                            End If
                        Next
                        For Each dr As DataRow In GetACTDataFields(CurrentConnectionString, ParentTable.ToUpper).Rows
                            If dr.Item("FUNCTIONCOLUMN").ToUpper = "HAS_SUBGROUPS".ToUpper Then
                                lbSelectedFields.Items.Add(New ObjectNamed(dr.Item("FUNCTIONCOLUMN"), dr.Item("DISPLAYNAME")))
                            End If
                        Next
                    End If
                    ' The sort default is Group_Name, matching the first field default. It is
                    ' still added if the Group_Name row was not found.
                    If lbSelectedFieldsSorting.Items.Count = 0 Then
                        lbSelectedFieldsSorting.Items.Add(New ObjectNamed("Group_Name", "Group_Name"))
                    End If

                ' Opportunity has the longest default sequence, eleven columns. It runs from name,
                ' company and total through status, dates, record manager, process and stage, and
                ' each column costs another GetACTDataFields call.
                Case "Opportunity".ToUpper
                    If lbSelectedFields.Items.Count = 0 Then
                        ' Within this branch the comparison literals are already upper case. The
                        ' added .ToUpper changes nothing here but keeps the comparison the same as
                        ' in the other branches.
                        For Each dr As DataRow In GetACTDataFields(CurrentConnectionString, ParentTable.ToUpper).Rows
                            If dr.Item("FUNCTIONCOLUMN").ToUpper = "OPPORTUNITY_NAME".ToUpper Then
                                lbSelectedFields.Items.Add(New ObjectNamed(dr.Item("FUNCTIONCOLUMN"), dr.Item("DISPLAYNAME")))
                            End If
                        Next
                        For Each dr As DataRow In GetACTDataFields(CurrentConnectionString, ParentTable.ToUpper).Rows
                            If dr.Item("FUNCTIONCOLUMN").ToUpper = "COMPANY".ToUpper Then
                                lbSelectedFields.Items.Add(New ObjectNamed(dr.Item("FUNCTIONCOLUMN"), dr.Item("DISPLAYNAME")))
                            End If
                        Next
                        For Each dr As DataRow In GetACTDataFields(CurrentConnectionString, ParentTable.ToUpper).Rows
                            If dr.Item("FUNCTIONCOLUMN").ToUpper = "TOTAL".ToUpper Then
                                lbSelectedFields.Items.Add(New ObjectNamed(dr.Item("FUNCTIONCOLUMN"), dr.Item("DISPLAYNAME")))
                            End If
                        Next
                        For Each dr As DataRow In GetACTDataFields(CurrentConnectionString, ParentTable.ToUpper).Rows
                            If dr.Item("FUNCTIONCOLUMN").ToUpper = "STATUS".ToUpper Then
                                lbSelectedFields.Items.Add(New ObjectNamed(dr.Item("FUNCTIONCOLUMN"), dr.Item("DISPLAYNAME")))
                            End If
                        Next
                        For Each dr As DataRow In GetACTDataFields(CurrentConnectionString, ParentTable.ToUpper).Rows
                            If dr.Item("FUNCTIONCOLUMN").ToUpper = "DAYS_OPEN".ToUpper Then
                                lbSelectedFields.Items.Add(New ObjectNamed(dr.Item("FUNCTIONCOLUMN"), dr.Item("DISPLAYNAME")))
                            End If
                        Next
                        For Each dr As DataRow In GetACTDataFields(CurrentConnectionString, ParentTable.ToUpper).Rows
                            If dr.Item("FUNCTIONCOLUMN").ToUpper = "PROBABILITY_OF_CLOSE".ToUpper Then
                                lbSelectedFields.Items.Add(New ObjectNamed(dr.Item("FUNCTIONCOLUMN"), dr.Item("DISPLAYNAME")))
                            End If
                        Next
                        For Each dr As DataRow In GetACTDataFields(CurrentConnectionString, ParentTable.ToUpper).Rows
                            If dr.Item("FUNCTIONCOLUMN").ToUpper = "ESTIMATED_CLOSE_DATE".ToUpper Then
                                lbSelectedFields.Items.Add(New ObjectNamed(dr.Item("FUNCTIONCOLUMN"), dr.Item("DISPLAYNAME")))
                            End If
                        Next
                        For Each dr As DataRow In GetACTDataFields(CurrentConnectionString, ParentTable.ToUpper).Rows
                            If dr.Item("FUNCTIONCOLUMN").ToUpper = "ACTUAL_CLOSE_DATE".ToUpper Then
                                lbSelectedFields.Items.Add(New ObjectNamed(dr.Item("FUNCTIONCOLUMN"), dr.Item("DISPLAYNAME")))
                            End If
                        Next
                        For Each dr As DataRow In GetACTDataFields(CurrentConnectionString, ParentTable.ToUpper).Rows
                            If dr.Item("FUNCTIONCOLUMN").ToUpper = "RECORD_MANAGER".ToUpper Then
                                lbSelectedFields.Items.Add(New ObjectNamed(dr.Item("FUNCTIONCOLUMN"), dr.Item("DISPLAYNAME")))
                            End If
                        Next
                        For Each dr As DataRow In GetACTDataFields(CurrentConnectionString, ParentTable.ToUpper).Rows
                            If dr.Item("FUNCTIONCOLUMN").ToUpper = "PROCESS".ToUpper Then
                                lbSelectedFields.Items.Add(New ObjectNamed(dr.Item("FUNCTIONCOLUMN"), dr.Item("DISPLAYNAME")))
                            End If
                        Next
                        For Each dr As DataRow In GetACTDataFields(CurrentConnectionString, ParentTable.ToUpper).Rows
                            If dr.Item("FUNCTIONCOLUMN").ToUpper = "STAGE".ToUpper Then
                                lbSelectedFields.Items.Add(New ObjectNamed(dr.Item("FUNCTIONCOLUMN"), dr.Item("DISPLAYNAME")))
                            End If
                        Next
                    End If
                    ' Opportunity reports default to sorting by OPPORTUNITY_NAME, stored with the
                    ' same string as both arguments.
                    If lbSelectedFieldsSorting.Items.Count = 0 Then
                        lbSelectedFieldsSorting.Items.Add(New ObjectNamed("OPPORTUNITY_NAME", "OPPORTUNITY_NAME"))
                    End If
                ' Relations does not query GetACTDataFields. Its defaults are fixed text, and some
                ' entries combine a role prefix with a column name separated by a space.
                Case "Relations".ToUpper
                    If lbSelectedFields.Items.Count = 0 Then
                        ' These entries are plain strings rather than ObjectNamed items. Any code
                        ' that reads this list must therefore handle both kinds of item.
                        lbSelectedFields.Items.Add("CONTACT1_ROLE")
                        lbSelectedFields.Items.Add("CONTACT2_ROLE")
                        lbSelectedFields.Items.Add("CONTACT_1 Contact")
                        lbSelectedFields.Items.Add("CONTACT_1 Company")
                        lbSelectedFields.Items.Add("CONTACT_2 Contact")
                        lbSelectedFields.Items.Add("CONTACT_2 Company")
                    End If
                    ' Unlike the Relations field defaults, the sort default is an ObjectNamed
                    ' item, using the combined "CONTACT_1 Company" text for both arguments.
                    If lbSelectedFieldsSorting.Items.Count = 0 Then
                        lbSelectedFieldsSorting.Items.Add(New ObjectNamed("CONTACT_1 Company", "CONTACT_1 Company"))
                    End If
                ' A Visual Basic Case does not fall through to the next one. An
                ' Opportunity-Products table therefore matches this empty branch and leaves all
                ' three lists unchanged.
                Case "Opportunity-Products".ToUpper
                ' History fills only the field list. No sort default is added in this branch, so
                ' the sort list keeps whatever it held before the call.
                Case "History".ToUpper
                    ' The History sequence runs type, creator, manager, start, end, duration,
                    ' regarding and details. It uses the same empty-list guard and the same
                    ' per-column scans as the other data-driven branches.
                    If lbSelectedFields.Items.Count = 0 Then
                        For Each dr As DataRow In GetACTDataFields(CurrentConnectionString, ParentTable.ToUpper).Rows
                            If dr.Item("FUNCTIONCOLUMN").ToUpper = "HISTORY_TYPE".ToUpper Then
                                lbSelectedFields.Items.Add(New ObjectNamed(dr.Item("FUNCTIONCOLUMN"), dr.Item("DISPLAYNAME")))
                            End If
                        Next
                        For Each dr As DataRow In GetACTDataFields(CurrentConnectionString, ParentTable.ToUpper).Rows
                            If dr.Item("FUNCTIONCOLUMN").ToUpper = "RECORD_CREATOR".ToUpper Then
                                lbSelectedFields.Items.Add(New ObjectNamed(dr.Item("FUNCTIONCOLUMN"), dr.Item("DISPLAYNAME")))
                            End If
                        Next
                        For Each dr As DataRow In GetACTDataFields(CurrentConnectionString, ParentTable.ToUpper).Rows
                            If dr.Item("FUNCTIONCOLUMN").ToUpper = "RECORD_MANAGER".ToUpper Then
                                lbSelectedFields.Items.Add(New ObjectNamed(dr.Item("FUNCTIONCOLUMN"), dr.Item("DISPLAYNAME")))
                            End If
                        Next
                        For Each dr As DataRow In GetACTDataFields(CurrentConnectionString, ParentTable.ToUpper).Rows
                            If dr.Item("FUNCTIONCOLUMN").ToUpper = "START_DATE_TIME".ToUpper Then
                                lbSelectedFields.Items.Add(New ObjectNamed(dr.Item("FUNCTIONCOLUMN"), dr.Item("DISPLAYNAME")))
                            End If
                        Next
                        For Each dr As DataRow In GetACTDataFields(CurrentConnectionString, ParentTable.ToUpper).Rows
                            If dr.Item("FUNCTIONCOLUMN").ToUpper = "END_DATE_TIME".ToUpper Then
                                lbSelectedFields.Items.Add(New ObjectNamed(dr.Item("FUNCTIONCOLUMN"), dr.Item("DISPLAYNAME")))
                            End If
                        Next
                        For Each dr As DataRow In GetACTDataFields(CurrentConnectionString, ParentTable.ToUpper).Rows
                            If dr.Item("FUNCTIONCOLUMN").ToUpper = "DURATION".ToUpper Then
                                lbSelectedFields.Items.Add(New ObjectNamed(dr.Item("FUNCTIONCOLUMN"), dr.Item("DISPLAYNAME")))
                            End If
                        Next
                        For Each dr As DataRow In GetACTDataFields(CurrentConnectionString, ParentTable.ToUpper).Rows
                            If dr.Item("FUNCTIONCOLUMN").ToUpper = "REGARDING".ToUpper Then
                                lbSelectedFields.Items.Add(New ObjectNamed(dr.Item("FUNCTIONCOLUMN"), dr.Item("DISPLAYNAME")))
                            End If
                        Next
                        For Each dr As DataRow In GetACTDataFields(CurrentConnectionString, ParentTable.ToUpper).Rows
                            If dr.Item("FUNCTIONCOLUMN").ToUpper = "DETAILS".ToUpper Then
                                lbSelectedFields.Items.Add(New ObjectNamed(dr.Item("FUNCTIONCOLUMN"), dr.Item("DISPLAYNAME")))
                            End If
                        Next
                    End If
                ' Note defaults lead with the note's date and type, then the note text and the
                ' edit and ownership columns.
                Case "Note".ToUpper
                    If lbSelectedFields.Items.Count = 0 Then
                        For Each dr As DataRow In GetACTDataFields(CurrentConnectionString, ParentTable.ToUpper).Rows
                            If dr.Item("FUNCTIONCOLUMN").ToUpper = "NOTE_DATE".ToUpper Then
                                lbSelectedFields.Items.Add(New ObjectNamed(dr.Item("FUNCTIONCOLUMN"), dr.Item("DISPLAYNAME")))
                            End If
                        Next
                        For Each dr As DataRow In GetACTDataFields(CurrentConnectionString, ParentTable.ToUpper).Rows
                            If dr.Item("FUNCTIONCOLUMN").ToUpper = "NOTE_TYPE".ToUpper Then
                                lbSelectedFields.Items.Add(New ObjectNamed(dr.Item("FUNCTIONCOLUMN"), dr.Item("DISPLAYNAME")))
                            End If
                        Next
                        For Each dr As DataRow In GetACTDataFields(CurrentConnectionString, ParentTable.ToUpper).Rows
                            If dr.Item("FUNCTIONCOLUMN").ToUpper = "NOTE".ToUpper Then
                                lbSelectedFields.Items.Add(New ObjectNamed(dr.Item("FUNCTIONCOLUMN"), dr.Item("DISPLAYNAME")))
                            End If
                        Next
                        For Each dr As DataRow In GetACTDataFields(CurrentConnectionString, ParentTable.ToUpper).Rows
                            If dr.Item("FUNCTIONCOLUMN").ToUpper = "EDIT_DATE".ToUpper Then
                                lbSelectedFields.Items.Add(New ObjectNamed(dr.Item("FUNCTIONCOLUMN"), dr.Item("DISPLAYNAME")))
                            End If
                        Next
                        For Each dr As DataRow In GetACTDataFields(CurrentConnectionString, ParentTable.ToUpper).Rows
                            If dr.Item("FUNCTIONCOLUMN").ToUpper = "RECORD_CREATOR".ToUpper Then
                                lbSelectedFields.Items.Add(New ObjectNamed(dr.Item("FUNCTIONCOLUMN"), dr.Item("DISPLAYNAME")))
                            End If
                        Next
                        For Each dr As DataRow In GetACTDataFields(CurrentConnectionString, ParentTable.ToUpper).Rows
                            If dr.Item("FUNCTIONCOLUMN").ToUpper = "RECORD_MANAGER".ToUpper Then
                                lbSelectedFields.Items.Add(New ObjectNamed(dr.Item("FUNCTIONCOLUMN"), dr.Item("DISPLAYNAME")))
                            End If
                        Next
                        For Each dr As DataRow In GetACTDataFields(CurrentConnectionString, ParentTable.ToUpper).Rows
                            If dr.Item("FUNCTIONCOLUMN").ToUpper = "LAST_EDITED_BY".ToUpper Then
                                lbSelectedFields.Items.Add(New ObjectNamed(dr.Item("FUNCTIONCOLUMN"), dr.Item("DISPLAYNAME")))
                            End If
                        Next
                    End If
                    ' Notes default to sorting by NOTE_DATE, the first field default in this
                    ' branch.
                    If lbSelectedFieldsSorting.Items.Count = 0 Then
                        lbSelectedFieldsSorting.Items.Add(New ObjectNamed("NOTE_DATE", "NOTE_DATE"))
                    End If
                ' Activity defaults begin with organizer, priority and type, then regarding, the
                ' time span and duration, and end with details and the cleared flag.
                Case "Activity".ToUpper
                    If lbSelectedFields.Items.Count = 0 Then
                        For Each dr As DataRow In GetACTDataFields(CurrentConnectionString, ParentTable.ToUpper).Rows
                            If dr.Item("FUNCTIONCOLUMN").ToUpper = "ORGANIZER".ToUpper Then
                                lbSelectedFields.Items.Add(New ObjectNamed(dr.Item("FUNCTIONCOLUMN"), dr.Item("DISPLAYNAME")))
                            End If
                        Next
                        For Each dr As DataRow In GetACTDataFields(CurrentConnectionString, ParentTable.ToUpper).Rows
                            If dr.Item("FUNCTIONCOLUMN").ToUpper = "PRIORITY".ToUpper Then
                                lbSelectedFields.Items.Add(New ObjectNamed(dr.Item("FUNCTIONCOLUMN"), dr.Item("DISPLAYNAME")))
                            End If
                        Next
                        For Each dr As DataRow In GetACTDataFields(CurrentConnectionString, ParentTable.ToUpper).Rows
                            If dr.Item("FUNCTIONCOLUMN").ToUpper = "ACTIVITY_TYPE".ToUpper Then
                                lbSelectedFields.Items.Add(New ObjectNamed(dr.Item("FUNCTIONCOLUMN"), dr.Item("DISPLAYNAME")))
                            End If
                        Next
                        For Each dr As DataRow In GetACTDataFields(CurrentConnectionString, ParentTable.ToUpper).Rows
                            If dr.Item("FUNCTIONCOLUMN").ToUpper = "REGARDING".ToUpper Then
                                lbSelectedFields.Items.Add(New ObjectNamed(dr.Item("FUNCTIONCOLUMN"), dr.Item("DISPLAYNAME")))
                            End If
                        Next
                        For Each dr As DataRow In GetACTDataFields(CurrentConnectionString, ParentTable.ToUpper).Rows
                            If dr.Item("FUNCTIONCOLUMN").ToUpper = "START_DATE_TIME".ToUpper Then
                                lbSelectedFields.Items.Add(New ObjectNamed(dr.Item("FUNCTIONCOLUMN"), dr.Item("DISPLAYNAME")))
                            End If
                        Next
                        For Each dr As DataRow In GetACTDataFields(CurrentConnectionString, ParentTable.ToUpper).Rows
                            If dr.Item("FUNCTIONCOLUMN").ToUpper = "END_DATE_TIME".ToUpper Then
                                lbSelectedFields.Items.Add(New ObjectNamed(dr.Item("FUNCTIONCOLUMN"), dr.Item("DISPLAYNAME")))
                            End If
                        Next
                        For Each dr As DataRow In GetACTDataFields(CurrentConnectionString, ParentTable.ToUpper).Rows
                            If dr.Item("FUNCTIONCOLUMN").ToUpper = "DURATION".ToUpper Then
                                lbSelectedFields.Items.Add(New ObjectNamed(dr.Item("FUNCTIONCOLUMN"), dr.Item("DISPLAYNAME")))
                            End If
                        Next
                        For Each dr As DataRow In GetACTDataFields(CurrentConnectionString, ParentTable.ToUpper).Rows
                            If dr.Item("FUNCTIONCOLUMN").ToUpper = "DETAILS".ToUpper Then
                                lbSelectedFields.Items.Add(New ObjectNamed(dr.Item("FUNCTIONCOLUMN"), dr.Item("DISPLAYNAME")))
                            End If
                        Next
                        For Each dr As DataRow In GetACTDataFields(CurrentConnectionString, ParentTable.ToUpper).Rows
                            If dr.Item("FUNCTIONCOLUMN").ToUpper = "CLEARED".ToUpper Then
                                lbSelectedFields.Items.Add(New ObjectNamed(dr.Item("FUNCTIONCOLUMN"), dr.Item("DISPLAYNAME")))
                            End If
                        Next
                    End If
                    ' Activities default to sorting by START_DATE_TIME, stored as a fixed literal
                    ' like the other sort defaults. The sort list is only filled if it was empty.
                    If lbSelectedFieldsSorting.Items.Count = 0 Then
                        lbSelectedFieldsSorting.Items.Add(New ObjectNamed("START_DATE_TIME", "START_DATE_TIME"))
                    End If
            End Select


        Catch ex As Exception
            ' Any exception from the data calls or the list updates is logged under this method's
            ' name and not rethrown. The lists keep whatever was added before the failure, so a
            ' field list can be left partly filled with its sort default not yet added.
            LogError.Write(ex, "PopulateDefaults")
        End Try
    End Sub

End Class
