' Resolves a contact field name given in any of several forms to an Act contact field descriptor,
' and adds columns to a Janus GridEX root table. GetContactFieldDescriptorByANY handles the name
' forms: the special captions and prefixed forms in its own code, then alias, display name, column
' name and data member through the four single-criterion helpers. It returns the first descriptor
' found and falls back to looser matches only when all of these fail. Each helper walks the full
' descriptor list from HostFramework.Contacts on every call and compares case-insensitively. The
' grid methods either build GridEXColumn objects directly, some with existence checks against the
' root table, or delegate to GridExFunctions.GridExColumnCreate for Contact-table columns. No
' state is kept between calls: every method works only on the framework and grid passed in.
Imports Act.Framework
Imports Act.Framework.Contacts
Imports Act.Framework.Session
Imports System.ComponentModel


Partial Public Class Contacts

#Region "Public shared function declarations"
    ''' <summary>
    ''' Tries the lookups in a fixed precedence and returns the first match, so a string that is
    ''' both one field's alias and another field's display name resolves to the alias match.
    ''' Example: "Contact Phone" loses its "Contact " prefix, becomes "Phone", is not a special
    ''' caption, and is then tried as an alias, a display name, a column name and a data member in
    ''' that order.
    ''' </summary>
    Public Shared Function GetContactFieldDescriptorByANY(ByVal sFieldName As String, ByVal HostFramework As ActFramework) As Act.Framework.Contacts.ContactFieldDescriptor
        Try
            ' VB string equality treats Nothing as equal to String.Empty, so both an empty and a
            ' Nothing name return Nothing here before any lookup runs.
            If sFieldName = String.Empty Then
                Return Nothing
            End If
            Dim oFieldDescriptor As Act.Framework.Contacts.ContactFieldDescriptor = Nothing

            ' Removes everything up to and including the first space. The check uppercases the
            ' input, so any casing of the "Contact " prefix is accepted: "contact City" becomes
            ' "City".
            If sFieldName.ToUpper.StartsWith("CONTACT ") Then
                ' This runs before the table-prefix check, so "Contact TBL_CONTACT.CITY" first
                ' becomes "TBL_CONTACT.CITY" and is then cut again below to "CITY".
                sFieldName = sFieldName.Substring(sFieldName.IndexOf(" ") + 1)
            End If
            If sFieldName.ToUpper.StartsWith("TBL_CONTACT.") Then
                ' 12 is the length of "TBL_CONTACT.", so "tbl_contact.phone" becomes "phone". The
                ' prefix test is case-insensitive, but the cut keeps the original casing of the
                ' remainder.
                sFieldName = sFieldName.Substring(12)
            End If


            '********** First look for special Janus values
            Try
                ' Both sides of each case are uppercased, so "record creator" and "RECORD CREATOR"
                ' both hit the first case. Each special caption maps to a fixed TBL_CONTACT
                ' column, looked up with FieldNameType 0.
                Select Case sFieldName.ToUpper
                    Case "Record Creator".ToUpper : oFieldDescriptor = HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.CREATEUSERNAME", CType(0, Act.Framework.MutableEntities.FieldNameType))
                    Case "Last Edited By".ToUpper : oFieldDescriptor = HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.EDITUSERNAME", CType(0, Act.Framework.MutableEntities.FieldNameType))
                    Case "Record Manager".ToUpper : oFieldDescriptor = HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.MANAGERUSERNAME", CType(0, Act.Framework.MutableEntities.FieldNameType))
                    Case "Create Date".ToUpper : oFieldDescriptor = HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.CREATEDATE", CType(0, Act.Framework.MutableEntities.FieldNameType))
                    Case "Edit Date".ToUpper : oFieldDescriptor = HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.EDITDATE", CType(0, Act.Framework.MutableEntities.FieldNameType))
                    Case Else
                        ' This test is case-sensitive and runs after the prefix strip above. It
                        ' matches only when the remaining name still starts with "TBL_CONTACT." in
                        ' upper case, as in "TBL_CONTACT.TBL_CONTACT.X". That name is then looked
                        ' up with FieldNameType 2.
                        If sFieldName.StartsWith("TBL_CONTACT.") Then
                            oFieldDescriptor = HostFramework.Contacts.GetContactFieldDescriptor(sFieldName, CType(2, Act.Framework.MutableEntities.FieldNameType))
                        End If
                End Select
                ' A hit from the special-name stage ends the search. When the result is Nothing,
                ' the search falls through to the alias lookup.
                If oFieldDescriptor IsNot Nothing Then Return oFieldDescriptor
            Catch ex As Exception
                ' An exception from the framework in the special-name stage is discarded, and the
                ' search carries on with the alias lookup as if nothing had matched.
                Dim x As String = ""
            End Try


            '******* Look for Alias Value
            oFieldDescriptor = GetContactFieldDescriptorByAlias(HostFramework, sFieldName)
            If oFieldDescriptor IsNot Nothing Then
                Return oFieldDescriptor
            End If


            '******* Look for Display Value
            oFieldDescriptor = GetContactFieldDescriptorByDisplayName(HostFramework, sFieldName)
            If oFieldDescriptor IsNot Nothing Then
                Return oFieldDescriptor
            End If
            '******* Look for Column Name
            oFieldDescriptor = GetContactFieldDescriptorByColumnName(HostFramework, sFieldName)
            If oFieldDescriptor IsNot Nothing Then
                Return oFieldDescriptor
            End If
            '******* Look for DataMember value
            oFieldDescriptor = GetContactFieldDescriptorByDataMember(HostFramework, sFieldName)
            If oFieldDescriptor IsNot Nothing Then
                Return oFieldDescriptor
            End If
            ' The looser fallback matches sit inside their own Try block. Any exception there is
            ' swallowed, and the method then returns whatever was found, possibly Nothing.
            Try
                '******* Look for table.ColumnName value
                If sFieldName.IndexOf(".") <> -1 Then
                    Dim sTableName As String = sFieldName.Substring(0, sFieldName.IndexOf("."))
                    ' Only the text after the first dot is matched against column names.
                    ' "COMPANY.PHONE" looks up "PHONE", so the table part does not narrow which
                    ' descriptor comes back.
                    Dim sColName As String = sFieldName.Substring(sFieldName.IndexOf(".") + 1)
                    ' Execution reaches this point only when all four direct lookups above
                    ' returned Nothing, so this test always passes here.
                    If oFieldDescriptor Is Nothing Then
                        oFieldDescriptor = GetContactFieldDescriptorByColumnName(HostFramework, sColName)
                    End If
                End If
                '******* Look for ColumnName Value after Contact name
                If oFieldDescriptor Is Nothing Then
                    ' This test is case-sensitive on the uppercase "CONTACT ". The
                    ' case-insensitive prefix was already stripped once above, so this needs a
                    ' second prefix: "Contact CONTACT Phone" becomes "CONTACT Phone" above, and
                    ' Substring(8) here yields "Phone", because 8 is the length of "CONTACT ".
                    If sFieldName.StartsWith("CONTACT ") Then
                        oFieldDescriptor = GetContactFieldDescriptorByColumnName(HostFramework, sFieldName.Substring(8))
                    End If
                End If
                '******* Look for Data Member value after Contact name
                If oFieldDescriptor Is Nothing Then
                    If sFieldName.StartsWith("CONTACT ") Then
                        ' After the second "CONTACT " prefix, the order is column name, then data
                        ' member, then display name. The first pass used a different order: alias,
                        ' display name, column name, data member.
                        oFieldDescriptor = GetContactFieldDescriptorByDataMember(HostFramework, sFieldName.Substring(8))
                    End If
                End If
                '******* Look for Display Value after Contact name
                If oFieldDescriptor Is Nothing Then
                    If sFieldName.StartsWith("CONTACT ") Then
                        oFieldDescriptor = GetContactFieldDescriptorByDisplayName(HostFramework, sFieldName.Substring(8))
                    End If
                End If
            Catch ex As Exception
                Dim x As String = ""
            End Try
            ' The value returned is whatever the fallback stage produced, which is Nothing when
            ' every lookup failed.
            If oFieldDescriptor Is Nothing Then
                Return Nothing
            Else
                Return oFieldDescriptor
            End If
        Catch ex As Exception
            ' A bare Throw keeps the original stack trace. Failures from the prefix handling or
            ' from the four direct helper calls reach the caller here, while failures in the two
            ' inner Try blocks never get this far.
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Linear scan over a freshly fetched descriptor list. The first descriptor whose DisplayName
    ''' equals sDisplayName, ignoring case, wins, and Nothing comes back when none does.
    ''' </summary>
    Public Shared Function GetContactFieldDescriptorByDisplayName(ByVal HostFramework As ActFramework, ByVal sDisplayName As String) As Act.Framework.Contacts.ContactFieldDescriptor
        Dim oFieldDescriptor As Act.Framework.Contacts.ContactFieldDescriptor

        For Each oFieldDescriptor In HostFramework.Contacts.GetContactFieldDescriptors
            ' Descriptors with a Nothing DisplayName are skipped before ToUpper is called on them.
            ' sDisplayName itself must not be Nothing, because ToUpper is called on it for every
            ' descriptor.
            If Not oFieldDescriptor.DisplayName Is Nothing AndAlso sDisplayName.ToUpper = oFieldDescriptor.DisplayName.ToUpper Then Return oFieldDescriptor
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Returns the first descriptor whose ColumnName equals sColumnName, ignoring case, or Nothing
    ''' when none matches.
    ''' </summary>
    Public Shared Function GetContactFieldDescriptorByColumnName(ByVal HostFramework As ActFramework, ByVal sColumnName As String) As Act.Framework.Contacts.ContactFieldDescriptor
        Dim oFieldDescriptor As Act.Framework.Contacts.ContactFieldDescriptor

        For Each oFieldDescriptor In HostFramework.Contacts.GetContactFieldDescriptors
            ' Unlike the display-name and alias scans, this one calls ToUpper on ColumnName with
            ' no Nothing guard. It therefore expects every descriptor to carry a column name, and
            ' sColumnName must not be Nothing.
            If sColumnName.ToUpper = oFieldDescriptor.ColumnName.ToUpper Then Return oFieldDescriptor
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Same scan as the display-name lookup, but on Alias. Descriptors without an alias never
    ''' match, and the first alias that is equal ignoring case is returned.
    ''' </summary>
    Public Shared Function GetContactFieldDescriptorByAlias(ByVal HostFramework As ActFramework, ByVal sAlias As String) As Act.Framework.Contacts.ContactFieldDescriptor
        Dim oFieldDescriptor As Act.Framework.Contacts.ContactFieldDescriptor

        For Each oFieldDescriptor In HostFramework.Contacts.GetContactFieldDescriptors
            If oFieldDescriptor.Alias IsNot Nothing Then
                If sAlias.ToUpper = oFieldDescriptor.Alias.ToUpper Then Return oFieldDescriptor
            End If
        Next
        Return Nothing
    End Function


    ''' <summary>
    ''' Matches against the descriptor's Name property, ignoring case. As with the column-name scan,
    ''' Name is uppercased without a Nothing check.
    ''' </summary>
    Public Shared Function GetContactFieldDescriptorByDataMember(ByVal HostFramework As ActFramework, ByVal sDatamember As String) As Act.Framework.Contacts.ContactFieldDescriptor
        Dim oFieldDescriptor As Act.Framework.Contacts.ContactFieldDescriptor

        For Each oFieldDescriptor In HostFramework.Contacts.GetContactFieldDescriptors
            If sDatamember.ToUpper = oFieldDescriptor.Name.ToUpper Then Return oFieldDescriptor
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Thin pass-through, so callers can fetch the current user's own contact record through the
    ''' same shared class.
    ''' </summary>
    Public Shared Function GetMyRecord(ByVal HostFramework As Act.Framework.ActFramework) As Contact
        Return HostFramework.Contacts.GetMyRecord
    End Function


    ''' <summary>
    ''' Adds up to six hidden columns: Groups, Companies, Opportunities, Activities, Histories and
    ''' Notes. A column is added only if no existing root-table column already has that DataMember,
    ''' so calling this again on the same grid adds nothing new.
    ''' </summary>
    Public Shared Sub AddColumnForCustomFields(ByVal mGrid As Janus.Windows.GridEX.GridEX)
        Try


            Dim lGroups As Boolean = False
            Dim lCompanies As Boolean = False
            Dim lOpps As Boolean = False
            Dim lActivities As Boolean = False
            Dim lHistories As Boolean = False
            Dim lNotes As Boolean = False
            ' One pass over the existing columns records which of the six data members are already
            ' present. The comparison ignores case, so an existing "NOTES" column stops a second
            ' "Notes" column from being added. Every existing column must have a non-Nothing
            ' DataMember for ToUpper to succeed.
            For Each c As Janus.Windows.GridEX.GridEXColumn In mGrid.RootTable.Columns
                If c.DataMember.ToUpper = "Groups".ToUpper Then
                    lGroups = True
                End If
                If c.DataMember.ToUpper = "Companies".ToUpper Then
                    lCompanies = True
                End If
                If c.DataMember.ToUpper = "Opportunities".ToUpper Then
                    lOpps = True
                End If
                If c.DataMember.ToUpper = "Activities".ToUpper Then
                    lActivities = True
                End If
                If c.DataMember.ToUpper = "Histories".ToUpper Then
                    lHistories = True
                End If
                If c.DataMember.ToUpper = "Notes".ToUpper Then
                    lNotes = True
                End If
            Next

            ' Each added column uses the same string for its caption, data member and key. It also
            ' gets the Tag "FLD_CUSTOM", starts hidden, and is listed in the field chooser so the
            ' user can show it later.
            If Not lGroups Then
                Dim colGroups As New Janus.Windows.GridEX.GridEXColumn
                colGroups.Caption = "Groups"
                colGroups.DataMember = "Groups"
                colGroups.Key = "Groups"
                colGroups.Tag = "FLD_CUSTOM"
                colGroups.ShowInFieldChooser = True
                colGroups.Visible = False
                mGrid.RootTable.Columns.Add(colGroups)
            End If
            If Not lCompanies Then
                Dim colCompanies As New Janus.Windows.GridEX.GridEXColumn
                colCompanies.Caption = "Companies"
                colCompanies.DataMember = "Companies"
                colCompanies.Key = "Companies"
                colCompanies.Tag = "FLD_CUSTOM"
                colCompanies.ShowInFieldChooser = True
                colCompanies.Visible = False
                mGrid.RootTable.Columns.Add(colCompanies)
            End If

            If Not lOpps Then
                Dim colOpps As New Janus.Windows.GridEX.GridEXColumn
                colOpps.Caption = "Opportunities"
                colOpps.DataMember = "Opportunities"
                colOpps.Key = "Opportunities"
                colOpps.Tag = "FLD_CUSTOM"
                colOpps.ShowInFieldChooser = True
                ' Only the Opportunities column sets MaxLines, allowing its cells to show up to
                ' five lines of text.
                colOpps.MaxLines = 5
                colOpps.Visible = False
                mGrid.RootTable.Columns.Add(colOpps)
            End If

            If Not lActivities Then
                Dim colActivities As New Janus.Windows.GridEX.GridEXColumn
                colActivities.Caption = "Activities"
                colActivities.DataMember = "Activities"
                colActivities.Key = "Activities"
                colActivities.Tag = "FLD_CUSTOM"
                colActivities.ShowInFieldChooser = True
                colActivities.Visible = False
                mGrid.RootTable.Columns.Add(colActivities)
            End If

            If Not lHistories Then
                Dim colHistories As New Janus.Windows.GridEX.GridEXColumn
                colHistories.Caption = "Histories"
                colHistories.DataMember = "Histories"
                colHistories.Key = "Histories"
                colHistories.Tag = "FLD_CUSTOM"
                colHistories.ShowInFieldChooser = True
                colHistories.Visible = False
                mGrid.RootTable.Columns.Add(colHistories)
            End If

            If Not lNotes Then
                Dim colNotes As New Janus.Windows.GridEX.GridEXColumn
                colNotes.Caption = "Notes"
                colNotes.DataMember = "Notes"
                colNotes.Key = "Notes"
                colNotes.Tag = "FLD_CUSTOM"
                colNotes.ShowInFieldChooser = True
                colNotes.Visible = False
                mGrid.RootTable.Columns.Add(colNotes)
            End If

        Catch ex As Exception
            ' Any grid error is rethrown unchanged with its original stack trace.
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Adds one hidden LocalTime column tagged "WEB_SERVICE". Unlike the other column builders, it
    ''' does not check whether the key already exists, so each call adds another column.
    ''' </summary>
    Public Shared Sub AddColumnForIHSFields(ByVal mGrid As Janus.Windows.GridEX.GridEX)
        Try

            Dim colLocalTime As New Janus.Windows.GridEX.GridEXColumn
            colLocalTime.Caption = "LocalTime"
            colLocalTime.DataMember = "LocalTime"
            colLocalTime.Key = "LocalTime"
            colLocalTime.Tag = "WEB_SERVICE"
            colLocalTime.ShowInFieldChooser = True
            colLocalTime.Visible = False

            mGrid.RootTable.Columns.Add(colLocalTime)


        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Builds a fixed set of columns keyed PRIMARY_CONTACTID and SECONDARY_*, each with its key
    ''' equal to its data member. Every column is added only when Columns.Item finds no column with
    ''' that key, so repeated calls leave one copy of each. Each column's visibility is hard-coded
    ''' here, independent of the lVisible argument.
    ''' </summary>
    Public Shared Sub AddColumnsForDefaultLayoutSecondary(ByVal HostFramework As ActFramework, ByVal GridEx As Janus.Windows.GridEX.GridEX, ByVal lVisible As Boolean)
        Try
            Dim colWVided As New Janus.Windows.GridEX.GridEXColumn
            colWVided.Caption = "ContactID"
            colWVided.DataMember = "PRIMARY_CONTACTID"
            colWVided.Key = "PRIMARY_CONTACTID"
            colWVided.ShowInFieldChooser = True
            colWVided.Visible = False
            ' The existence check depends on Columns.Item returning Nothing for a key that is not
            ' in the root table.
            If GridEx.RootTable.Columns.Item(colWVided.Key) Is Nothing Then
                GridEx.RootTable.Columns.Add(colWVided)
            End If
            Dim ColWVComID As New Janus.Windows.GridEX.GridEXColumn
            ColWVComID.Caption = "SecondayContactID"
            ColWVComID.DataMember = "SECONDARY_CONTACTID"
            ColWVComID.Key = "SECONDARY_CONTACTID"
            ColWVComID.ShowInFieldChooser = True
            ColWVComID.Visible = False
            If GridEx.RootTable.Columns.Item(ColWVComID.Key) Is Nothing Then
                GridEx.RootTable.Columns.Add(ColWVComID)
            End If


            ' The visible columns are Private, Contact, Title, Phone, Mobile, e-Mail, Address 1,
            ' City, State and Postal Code. The two ID columns and the remaining secondary fields
            ' start hidden but appear in the field chooser.
            Dim colPrivate As New Janus.Windows.GridEX.GridEXColumn
            colPrivate.Caption = "Private"
            colPrivate.DataMember = "SECONDARY_PRIVATE"
            colPrivate.Key = "SECONDARY_PRIVATE"
            colPrivate.ShowInFieldChooser = True
            colPrivate.Visible = True
            If GridEx.RootTable.Columns.Item(colPrivate.Key) Is Nothing Then
                GridEx.RootTable.Columns.Add(colPrivate)
            End If

            Dim colCont As New Janus.Windows.GridEX.GridEXColumn
            colCont.Caption = "Contact"
            colCont.DataMember = "SECONDARY_CONTACT"
            colCont.Key = "SECONDARY_CONTACT"
            colCont.ShowInFieldChooser = True
            colCont.Visible = True
            If GridEx.RootTable.Columns.Item(colCont.Key) Is Nothing Then
                GridEx.RootTable.Columns.Add(colCont)
            End If

            Dim colTitle As New Janus.Windows.GridEX.GridEXColumn
            colTitle.Caption = "Title"
            colTitle.DataMember = "SECONDARY_TITLE"
            colTitle.Key = "SECONDARY_TITLE"
            colTitle.ShowInFieldChooser = True
            colTitle.Visible = True
            If GridEx.RootTable.Columns.Item(colTitle.Key) Is Nothing Then
                GridEx.RootTable.Columns.Add(colTitle)
            End If

            Dim colPhone As New Janus.Windows.GridEX.GridEXColumn
            colPhone.Caption = "Phone"
            colPhone.DataMember = "SECONDARY_PHONE"
            colPhone.Key = "SECONDARY_PHONE"
            colPhone.ShowInFieldChooser = True
            colPhone.Visible = True
            If GridEx.RootTable.Columns.Item(colPhone.Key) Is Nothing Then
                GridEx.RootTable.Columns.Add(colPhone)
            End If

            Dim colExt As New Janus.Windows.GridEX.GridEXColumn
            colExt.Caption = "Ext"
            colExt.DataMember = "SECONDARY_PHONE_EXTENSION"
            colExt.Key = "SECONDARY_PHONE_EXTENSION"
            colExt.ShowInFieldChooser = True
            colExt.Visible = False
            If GridEx.RootTable.Columns.Item(colExt.Key) Is Nothing Then
                GridEx.RootTable.Columns.Add(colExt)
            End If

            Dim colMobile As New Janus.Windows.GridEX.GridEXColumn
            colMobile.Caption = "Mobile"
            colMobile.DataMember = "SECONDARY_MOBILE_PHONE"
            colMobile.Key = "SECONDARY_MOBILE_PHONE"
            colMobile.ShowInFieldChooser = True
            colMobile.Visible = True
            If GridEx.RootTable.Columns.Item(colMobile.Key) Is Nothing Then
                GridEx.RootTable.Columns.Add(colMobile)
            End If

            Dim colEMail As New Janus.Windows.GridEX.GridEXColumn
            colEMail.Caption = "e-Mail"
            colEMail.DataMember = "SECONDARY_E-MAIL"
            colEMail.Key = "SECONDARY_E-MAIL"
            colEMail.ShowInFieldChooser = True
            colEMail.Visible = True
            If GridEx.RootTable.Columns.Item(colEMail.Key) Is Nothing Then
                GridEx.RootTable.Columns.Add(colEMail)
            End If

            Dim colCompany As New Janus.Windows.GridEX.GridEXColumn
            colCompany.Caption = "Company"
            colCompany.DataMember = "SECONDARY_COMPANY"
            colCompany.Key = "SECONDARY_COMPANY"
            colCompany.ShowInFieldChooser = True
            colCompany.Visible = False
            If GridEx.RootTable.Columns.Item(colCompany.Key) Is Nothing Then
                GridEx.RootTable.Columns.Add(colCompany)
            End If

            Dim colAddress1 As New Janus.Windows.GridEX.GridEXColumn
            colAddress1.Caption = "Address 1"
            colAddress1.DataMember = "SECONDARY_ADDRESS_1"
            colAddress1.Key = "SECONDARY_ADDRESS_1"
            colAddress1.ShowInFieldChooser = True
            colAddress1.Visible = True
            If GridEx.RootTable.Columns.Item(colAddress1.Key) Is Nothing Then
                GridEx.RootTable.Columns.Add(colAddress1)
            End If

            Dim colAddress2 As New Janus.Windows.GridEX.GridEXColumn
            colAddress2.Caption = "Address 2"
            colAddress2.DataMember = "SECONDARY_ADDRESS_2"
            colAddress2.Key = "SECONDARY_ADDRESS_2"
            colAddress2.ShowInFieldChooser = True
            colAddress2.Visible = False
            If GridEx.RootTable.Columns.Item(colAddress2.Key) Is Nothing Then
                GridEx.RootTable.Columns.Add(colAddress2)
            End If

            Dim colAddress3 As New Janus.Windows.GridEX.GridEXColumn
            colAddress3.Caption = "Address 3"
            colAddress3.DataMember = "SECONDARY_ADDRESS_3"
            colAddress3.Key = "SECONDARY_ADDRESS_3"
            colAddress3.ShowInFieldChooser = True
            colAddress3.Visible = False
            If GridEx.RootTable.Columns.Item(colAddress3.Key) Is Nothing Then
                GridEx.RootTable.Columns.Add(colAddress3)
            End If


            Dim colCity As New Janus.Windows.GridEX.GridEXColumn
            colCity.Caption = "City"
            colCity.DataMember = "SECONDARY_CITY"
            colCity.Key = "SECONDARY_CITY"
            colCity.ShowInFieldChooser = True
            colCity.Visible = True
            If GridEx.RootTable.Columns.Item(colCity.Key) Is Nothing Then
                GridEx.RootTable.Columns.Add(colCity)
            End If

            Dim colState As New Janus.Windows.GridEX.GridEXColumn
            colState.Caption = "State"
            colState.DataMember = "SECONDARY_STATE"
            colState.Key = "SECONDARY_STATE"
            colState.ShowInFieldChooser = True
            colState.Visible = True
            If GridEx.RootTable.Columns.Item(colState.Key) Is Nothing Then
                GridEx.RootTable.Columns.Add(colState)
            End If

            Dim colZip As New Janus.Windows.GridEX.GridEXColumn
            colZip.Caption = "Postal Code"
            colZip.DataMember = "SECONDARY_ZIP_CODE"
            colZip.Key = "SECONDARY_ZIP_CODE"
            colZip.ShowInFieldChooser = True
            colZip.Visible = True
            If GridEx.RootTable.Columns.Item(colZip.Key) Is Nothing Then
                GridEx.RootTable.Columns.Add(colZip)
            End If


            Dim colCountry As New Janus.Windows.GridEX.GridEXColumn
            colCountry.Caption = "Country"
            colCountry.DataMember = "SECONDARY_COUNTRY"
            colCountry.Key = "SECONDARY_COUNTRY"
            colCountry.ShowInFieldChooser = True
            colCountry.Visible = False
            If GridEx.RootTable.Columns.Item(colCountry.Key) Is Nothing Then
                GridEx.RootTable.Columns.Add(colCountry)
            End If

            Dim colFax As New Janus.Windows.GridEX.GridEXColumn
            colFax.Caption = "Fax"
            colFax.DataMember = "SECONDARY_FAX_PHONE"
            colFax.Key = "SECONDARY_FAX_PHONE"
            colFax.ShowInFieldChooser = True
            colFax.Visible = False
            If GridEx.RootTable.Columns.Item(colFax.Key) Is Nothing Then
                GridEx.RootTable.Columns.Add(colFax)
            End If

            Dim colFirst As New Janus.Windows.GridEX.GridEXColumn
            colFirst.Caption = "First"
            colFirst.DataMember = "SECONDARY_FIRST_NAME"
            colFirst.Key = "SECONDARY_FIRST_NAME"
            colFirst.ShowInFieldChooser = True
            colFirst.Visible = False
            If GridEx.RootTable.Columns.Item(colFirst.Key) Is Nothing Then
                GridEx.RootTable.Columns.Add(colFirst)
            End If

            Dim colLast As New Janus.Windows.GridEX.GridEXColumn
            colLast.Caption = "Last"
            colLast.DataMember = "SECONDARY_LAST_NAME"
            colLast.Key = "SECONDARY_LAST_NAME"
            colLast.ShowInFieldChooser = True
            colLast.Visible = False
            If GridEx.RootTable.Columns.Item(colLast.Key) Is Nothing Then
                GridEx.RootTable.Columns.Add(colLast)
            End If

            Dim colID As New Janus.Windows.GridEX.GridEXColumn
            colID.Caption = "ID / Status"
            colID.DataMember = "SECONDARY_ID/STATUS"
            colID.Key = "SECONDARY_ID/STATUS"
            colID.ShowInFieldChooser = True
            colID.Visible = False
            If GridEx.RootTable.Columns.Item(colID.Key) Is Nothing Then
                GridEx.RootTable.Columns.Add(colID)
            End If

            Dim colWeb As New Janus.Windows.GridEX.GridEXColumn
            colWeb.Caption = "Web"
            colWeb.DataMember = "SECONDARY_WEB_SITE"
            colWeb.Key = "SECONDARY_WEB_SITE"
            colWeb.ShowInFieldChooser = True
            colWeb.Visible = False
            If GridEx.RootTable.Columns.Item(colWeb.Key) Is Nothing Then
                GridEx.RootTable.Columns.Add(colWeb)
            End If
        Catch ex As Exception
            ' Throw ex rethrows the same exception, but its stack trace now starts at this line,
            ' whereas the other methods in this class use a bare Throw that keeps the original
            ' trace.
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Creates nine standard Contact-table columns through GridExColumnCreate, all typed Char, with
    ''' the same lVisible value applied to every one. The Contact column passes "Contact" where the
    ''' other calls repeat the uppercase column name.
    ''' </summary>
    Public Shared Sub AddColumnsForDefaultLayout(ByVal HostFramework As ActFramework, ByVal GridEx As Janus.Windows.GridEX.GridEX, ByVal lVisible As Boolean)
        Try
            Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.Char, "CONTACT", "ID/STATUS", "ID/STATUS", "ID/Status", lVisible)
            Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.Char, "CONTACT", "COMPANY", "COMPANY", "Company", lVisible)
            Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.Char, "CONTACT", "CONTACT", "Contact", "Contact", lVisible)
            Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.Char, "CONTACT", "PHONE", "PHONE", "Phone", lVisible)
            Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.Char, "CONTACT", "ADDRESS_1", "ADDRESS_1", "Address 1", lVisible)
            Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.Char, "CONTACT", "ADDRESS_2", "ADDRESS_2", "Address 2", lVisible)
            Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.Char, "CONTACT", "STATE", "STATE", "State", lVisible)
            Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.Char, "CONTACT", "CITY", "CITY", "City", lVisible)
            Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.Char, "CONTACT", "ZIP_CODE", "ZIP_CODE", "ZIP Code", lVisible)

        Catch ex As Exception
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Picker layout with only Company and Contact, typed Memo here rather than Char as in the
    ''' default layout.
    ''' </summary>
    Public Shared Sub AddColumnsForDefaultLayoutPicker(ByVal HostFramework As ActFramework, ByVal GridEx As Janus.Windows.GridEX.GridEX, ByVal lVisible As Boolean)
        Try
            Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.Memo, "CONTACT", "COMPANY", "COMPANY", "Company", lVisible)
            Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.Memo, "CONTACT", "CONTACT", "Contact", "Contact", lVisible)

        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Convenience overload that passes False for lUpdateCaption.
    ''' </summary>
    Public Shared Sub AddColumnsFromFieldDescriptors(ByVal HostFramework As ActFramework, ByVal GridEx As Janus.Windows.GridEX.GridEX, ByVal lVisible As Boolean, ByVal lAddVirtual As Boolean)
        AddColumnsFromFieldDescriptors(HostFramework, GridEx, lVisible, lAddVirtual, False)
    End Sub
    Public Shared Sub AddColumnsFromFieldDescriptors(ByVal HostFramework As ActFramework, ByVal GridEx As Janus.Windows.GridEX.GridEX, ByVal lVisible As Boolean, ByVal lAddVirtual As Boolean, lUpdateCaption As Boolean)
        Try

            ' The CONTACTID column is always created hidden, whatever lVisible is, and ahead of
            ' the descriptor-driven columns.
            Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.Memo, "CONTACT", "CONTACTID", "CONTACTID", "CONTACTID", False)
            If lAddVirtual Then

                Try

                Catch ex As Exception
                    Throw

                End Try
            End If

            ' One GridExColumnCreate call per contact field descriptor, in the order the framework
            ' returns them. Each call uses the field's own Act data type, display name and alias,
            ' with the caller's lVisible flag.
            For Each oFieldDescriptor As Act.Framework.Contacts.ContactFieldDescriptor In HostFramework.Contacts.GetContactFieldDescriptors

                Dim lColVisible As Boolean = True
                Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, oFieldDescriptor.ACTFieldType, "CONTACT", oFieldDescriptor.DisplayName, oFieldDescriptor.Alias, lVisible)
            Next
        Catch ex As Exception
            Throw
        End Try
    End Sub

#End Region

End Class
