' Walks the root-table columns of a Janus GridEX and, for each visible column, stores in its Tag a
' field descriptor that matches its DataMember, so later code can read the column's Act framework
' field type from the Tag. The DataMember's leading word picks the record kind: contact, company,
' group, opportunity, product, note, history, activity, extended activity, the caller's own custom
' entity, or, failing all of these, a custom entity named by that word. Each kind resolves its
' descriptor through its own lookup helper, with hand-built Integer descriptors for ID columns and
' retries under other names for note and history fields. Once a descriptor is found, Memo and
' Picture fields get matching display settings, and several kinds hide columns whose descriptor
' can't be found.
Imports System.Drawing
Imports System.Windows.Forms
Imports Act.Framework
Imports Act.Framework.Database
Imports Act.Framework.Companies
Imports Act.Framework.Contacts
Imports Act.Framework.Groups

Imports Act.Framework.Coordinators
Imports Act.Framework.RecordLinks

Imports Act.Utility

Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes
Imports Janus.Windows.GridEX
Imports Act.Framework.MutableEntities
Imports Act.Framework.Activities
Imports Act.Framework.CustomEntities
' The classes whose Get...FieldDescriptorByANY functions this file calls unqualified (Products' GetFieldDescriptorByDisplayName is named in full).
Imports Gallanex.Common.Classes.Contacts
Imports Gallanex.Common.Classes.Companies
Imports Gallanex.Common.Classes.Groups
Imports Gallanex.Common.Classes.Opportunities
Imports Gallanex.Common.Classes.Notes
Imports Gallanex.Common.Classes.Histories
Imports Gallanex.Common.Classes.Activities
Imports Gallanex.Common.Classes.CustomSubEntity

Partial Public Class GridExFunctions


    ''' <summary>
    ''' Fills the Tag of each visible column with a descriptor and adjusts its display to fit.
    ''' EntityName and EntityManager describe the caller's own custom entity; they are used only for
    ''' columns whose DataMember starts with EntityName and a space. Column prefixes are compared in
    ''' upper case, so "contact Name" and "CONTACT Name" take the same branch. Some branches rewrite
    ''' DataMember and Key, so code that finds columns by those strings after this call must use the
    ''' rewritten names.
    ''' </summary>
    Public Shared Sub GridExLoadFieldDescriptors(ByVal mGridEx As Janus.Windows.GridEX.GridEX, _
        ByVal HostFramework As ActFramework, ByVal EntityName As String, ByVal EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex))
        ' This outer Catch is empty, so a failure while walking the Columns collection ends the
        ' method without any log entry. Failures for a single column are caught and logged inside
        ' the loop instead.
        Try
            Dim mGridColumn As Janus.Windows.GridEX.GridEXColumn
            For Each mGridColumn In mGridEx.RootTable.Columns
                ' These five settings are reset to their zero value on every column, hidden ones
                ' included, before any column is tagged. A picture column later gets BoundMode set
                ' to zero again inside its own branch.
                mGridColumn.FormatMode = 0
                mGridColumn.BoundMode = 0
                mGridColumn.CompareTarget = 0
                mGridColumn.SortIndicator = 0
                mGridColumn.OwnerDrawnMode = 0
                Try
                    ' Hidden columns are skipped, so their Tag, DataMember and Key stay exactly as
                    ' they were.
                    If mGridColumn.Visible = True Then
                        ' Two spellings are accepted: the word and a space ("CONTACT ") or a table
                        ' prefix with a dot ("TBL_CONTACT."). The ID check below needs the spaced
                        ' form.
                        If (mGridColumn.DataMember.ToUpper.StartsWith("CONTACT ") Or _
                            mGridColumn.DataMember.ToUpper.StartsWith("TBL_CONTACT.")) Then
                            ' The ID column is matched by its exact name before any lookup, and it
                            ' gets a hand-built Integer descriptor.
                            If mGridColumn.DataMember.ToUpper = "CONTACT CONTACTID" Then
                                mGridColumn.Tag = New FieldDescriptor("CONTACTID", "CONTACTID", RecordType.Contact, FieldDataType.Integer)
                            Else
                                ' For any other contact column, the whole DataMember string is
                                ' passed to the lookup helper, prefix included.
                                Dim mFD As ContactFieldDescriptor = GetContactFieldDescriptorByANY(mGridColumn.DataMember, HostFramework)
                                If Not mFD Is Nothing Then
                                    mGridColumn.Tag = mFD
                                    ' When the descriptor has an Alias, DataMember is rewritten to
                                    ' "CONTACT " plus that alias. A column bound as
                                    ' "TBL_CONTACT.X" is then bound by the alias name from here
                                    ' on.
                                    If Not mFD.Alias Is Nothing Then mGridColumn.DataMember = "CONTACT " & mFD.Alias
                                    ' Memo fields get the "Memo" format string, and their value
                                    ' list is turned off. The Memo and Picture checks repeat in
                                    ' the same form in every branch below.
                                    If mFD.ACTFieldType = FieldDataType.Memo Then
                                        mGridColumn.FormatString = "Memo"
                                        mGridColumn.HasValueList = False
                                    End If
                                    ' Unlike the picture columns in the company, group,
                                    ' opportunity, note and history branches, a contact picture
                                    ' column does not have its BoundImageSize set here.
                                    If mFD.ACTFieldType = FieldDataType.Picture Then
                                        mGridColumn.FormatString = "Picture"
                                        mGridColumn.ButtonStyle = 0
                                        mGridColumn.BoundMode = 0
                                    End If
                                Else
                                    ' A contact column that no descriptor matches is hidden, so it
                                    ' drops out of the visible grid.
                                    mGridColumn.Visible = False
                                End If
                            End If
                        ElseIf (mGridColumn.DataMember.ToUpper.StartsWith("COMPANY ") Or _
                            mGridColumn.DataMember.ToUpper.StartsWith("TBL_COMPANY.")) Then
                            Dim mCFD As CompanyFieldDescriptor = Nothing
                            ' mCFD was just set to Nothing, so only the exact name "COMPANY
                            ' COMPANYID" decides this test. Every other company column goes to the
                            ' lookup.
                            If mCFD Is Nothing And mGridColumn.DataMember.ToUpper = "COMPANY COMPANYID" Then
                                mGridColumn.Tag = New FieldDescriptor("COMPANY", "COMPANYID", RecordType.Company, FieldDataType.Integer)
                            Else
                                mCFD = GetCompanyFieldDescriptorByANY(mGridColumn.DataMember, HostFramework)
                                If Not mCFD Is Nothing Then
                                    mGridColumn.Tag = mCFD
                                    If Not mCFD.Alias Is Nothing Then mGridColumn.DataMember = "COMPANY " & mCFD.Alias
                                    If mCFD.ACTFieldType = FieldDataType.Memo Then
                                        mGridColumn.FormatString = "Memo"
                                        mGridColumn.HasValueList = False
                                    End If
                                    If mCFD.ACTFieldType = FieldDataType.Picture Then
                                        mGridColumn.FormatString = "Picture"
                                        mGridColumn.ButtonStyle = 0
                                        mGridColumn.BoundMode = 0
                                        ' Company picture columns are shown at a bound image size
                                        ' of 100 by 70.
                                        mGridColumn.BoundImageSize = New System.Drawing.Size(100, 70)
                                    End If
                                Else
                                    mGridColumn.Visible = False
                                End If
                            End If
                        ElseIf (mGridColumn.DataMember.ToUpper.StartsWith("GROUP ") Or _
                           mGridColumn.DataMember.ToUpper.StartsWith("TBL_GROUP.")) Then
                            ' Group columns follow the same steps as company columns: ID column by
                            ' exact name, lookup, alias rewrite, Memo and Picture settings, and
                            ' hiding when nothing matches.
                            If mGridColumn.DataMember.ToUpper = "GROUP GROUPID" Then
                                mGridColumn.Tag = New FieldDescriptor("GROUP", "GROUPID", RecordType.Group, FieldDataType.Integer)
                            Else
                                Dim mFD As GroupFieldDescriptor = GetGroupFieldDescriptorByANY(mGridColumn.DataMember, HostFramework)
                                If Not mFD Is Nothing Then
                                    mGridColumn.Tag = mFD
                                    If Not mFD.Alias Is Nothing Then mGridColumn.DataMember = "GROUP " & mFD.Alias
                                    If mFD.ACTFieldType = FieldDataType.Memo Then
                                        mGridColumn.FormatString = "Memo"
                                        mGridColumn.HasValueList = False
                                    End If
                                    If mFD.ACTFieldType = FieldDataType.Picture Then
                                        mGridColumn.FormatString = "Picture"
                                        mGridColumn.ButtonStyle = 0
                                        mGridColumn.BoundMode = 0
                                        mGridColumn.BoundImageSize = New System.Drawing.Size(100, 70)
                                    End If
                                Else
                                    mGridColumn.Visible = False
                                End If
                            End If
                        ElseIf (mGridColumn.DataMember.ToUpper.StartsWith("OPPORTUNITY ") Or _
                           mGridColumn.DataMember.ToUpper.StartsWith("TBL_OPPORTUNITY.")) Then
                            If mGridColumn.DataMember.ToUpper = "OPPORTUNITY OPPORTUNITYID" Then
                                mGridColumn.Tag = New FieldDescriptor("OPPORTUNITY", "OPPORTUNITYID", RecordType.Company, FieldDataType.Integer)
                            Else
                                ' This opportunity helper takes the framework first and the
                                ' DataMember second, the reverse of the contact, company and group
                                ' helpers. It returns a MutableEntityFieldDescriptor.
                                Dim mFD As MutableEntityFieldDescriptor = _
                                    GetOpportunityFieldDescriptorByANYMutable(HostFramework, mGridColumn.DataMember)
                                If Not mFD Is Nothing Then
                                    mGridColumn.Tag = mFD
                                    If Not mFD.Alias Is Nothing Then mGridColumn.DataMember = "OPPORTUNITY " & mFD.Alias
                                    If mFD.ACTFieldType = FieldDataType.Memo Then
                                        mGridColumn.FormatString = "Memo"
                                        mGridColumn.HasValueList = False
                                    End If
                                    If mFD.ACTFieldType = FieldDataType.Picture Then
                                        mGridColumn.FormatString = "Picture"
                                        mGridColumn.ButtonStyle = 0
                                        mGridColumn.BoundMode = 0
                                        mGridColumn.BoundImageSize = New System.Drawing.Size(100, 70)
                                    End If
                                Else
                                    mGridColumn.Visible = False
                                End If
                            End If
                        ElseIf (mGridColumn.DataMember.ToUpper.StartsWith("OPPORTUNITYPRODUCT ")) Then
                        ElseIf mGridColumn.DataMember.ToUpper.StartsWith("PRODUCT_SERVICE ") Then
                            If mGridColumn.DataMember.ToUpper = "OPPORTUNITY OPPORTUNITYID" Then
                                mGridColumn.Tag = New FieldDescriptor("OPPORTUNITY", "OPPORTUNITYID", RecordType.Opportunity_Product, FieldDataType.Integer)
                            Else
                                ' The product descriptor comes from the opportunity-product
                                ' manager, looked up by display name. Its result goes straight
                                ' into Tag with no Nothing check, no Memo or Picture handling and
                                ' no hiding.
                                mGridColumn.Tag = Gallanex.Common.Classes.Products.GetFieldDescriptorByDisplayName(mGridColumn.DataMember, _
                                    HostFramework.Products.OpportunityProductManager)
                            End If
                        ElseIf mGridColumn.DataMember.ToUpper.StartsWith("NOTE ") Then
                            ' Note fields are first looked up by the full DataMember. Each If
                            ' below retries under another field name, and only while every earlier
                            ' attempt has returned Nothing. For example, "note create_date"
                            ' upper-cases to "NOTE CREATE_DATE". If the direct lookup fails, it is
                            ' retried as "CREATEDATE".
                            Dim mNoteFD As Act.Framework.Notes.NoteFieldDescriptor = GetNoteFieldDescriptorByANY(mGridColumn.DataMember, HostFramework)
                            If mNoteFD Is Nothing And mGridColumn.DataMember.ToUpper = "NOTE Create_Date".ToUpper Then
                                mNoteFD = GetNoteFieldDescriptorByANY("CREATEDATE", HostFramework)
                            End If
                            If mNoteFD Is Nothing And mGridColumn.DataMember.ToUpper = "NOTE EDIT_DATE".ToUpper Then
                                mNoteFD = GetNoteFieldDescriptorByANY("EDITDATE", HostFramework)
                            End If
                            If mNoteFD Is Nothing And mGridColumn.DataMember.ToUpper = "NOTE Is_Private".ToUpper Then
                                mNoteFD = GetNoteFieldDescriptorByANY("Private", HostFramework)
                            End If
                            If mNoteFD Is Nothing And mGridColumn.DataMember.ToUpper = "NOTE Last_Edited_By".ToUpper Then
                                mNoteFD = GetNoteFieldDescriptorByANY("Edited By", HostFramework)
                            End If
                            If mNoteFD Is Nothing And mGridColumn.DataMember.ToUpper = "NOTE Note".ToUpper Then
                                mNoteFD = GetNoteFieldDescriptorByANY("Notetext", HostFramework)
                            End If
                            If mNoteFD Is Nothing And mGridColumn.DataMember.ToUpper = "NOTE Note_Date".ToUpper Then
                                mNoteFD = GetNoteFieldDescriptorByANY("DisplayDate", HostFramework)
                            End If

                            ' The creator, manager and ID columns get a hand-built descriptor put
                            ' straight into Tag, while mNoteFD stays Nothing. Control then reaches
                            ' the Else below, which leaves that Tag in place.
                            If mNoteFD Is Nothing And mGridColumn.DataMember.ToUpper = "NOTE RECORD_CREATOR".ToUpper Then
                                mGridColumn.Tag = New Act.Framework.Notes.NoteFieldDescriptor(Act.Framework.Notes.NoteField.CreatorId)
                            End If
                            If mNoteFD Is Nothing And mGridColumn.DataMember.ToUpper = "NOTE RECORD_MANAGER".ToUpper Then
                                mGridColumn.Tag = New Act.Framework.Notes.NoteFieldDescriptor(Act.Framework.Notes.NoteField.ManagerId)
                            End If
                            If mNoteFD Is Nothing And mGridColumn.DataMember.ToUpper = "NOTE NOTEID".ToUpper Then
                                mGridColumn.Tag = New FieldDescriptor("NOTE", "NOTEID", RecordType.Company, FieldDataType.Integer)
                            End If

                            ' A note column for which neither the lookup nor the name checks above
                            ' give a descriptor keeps its old Tag and stays visible. This differs
                            ' from the contact, company, group and opportunity branches, which
                            ' hide such columns.
                            If Not mNoteFD Is Nothing Then
                                mGridColumn.Tag = mNoteFD
                                If mNoteFD.ACTFieldType = FieldDataType.Memo Then
                                    mGridColumn.FormatString = "Memo"
                                    mGridColumn.HasValueList = False
                                End If
                                If mNoteFD.ACTFieldType = FieldDataType.Picture Then
                                    mGridColumn.FormatString = "Picture"
                                    mGridColumn.ButtonStyle = 0
                                    mGridColumn.BoundMode = 0
                                    mGridColumn.BoundImageSize = New System.Drawing.Size(100, 70)
                                End If
                                ' "NOTE NOTE" is always shown as Memo, whether or not a descriptor
                                ' was found and whatever field type that descriptor reports.
                                If mGridColumn.DataMember.ToUpper = "NOTE NOTE".ToUpper Then
                                    mGridColumn.FormatString = "Memo"
                                    mGridColumn.HasValueList = False
                                End If
                            Else
                                If mGridColumn.DataMember.ToUpper = "NOTE NOTE".ToUpper Then
                                    mGridColumn.FormatString = "Memo"
                                    mGridColumn.HasValueList = False
                                End If
                            End If
                        ElseIf mGridColumn.DataMember.ToUpper.StartsWith("HISTORY ") Then
                            ' Tag gets the direct lookup result here, which may be Nothing. If
                            ' none of the retries below finds a descriptor and the column is not
                            ' the ID column, this first result is what stays in Tag.
                            mGridColumn.Tag = GetHistoryFieldDescriptorByANY(mGridColumn.DataMember, HostFramework)
                            Dim mHFD As Act.Framework.Histories.HistoryFieldDescriptor = GetHistoryFieldDescriptorByANY(mGridColumn.DataMember, HostFramework)
                            ' These retries work as in the note branch. Each one runs only while
                            ' mHFD is still Nothing, and each uses an alternate field name.
                            If mHFD Is Nothing And mGridColumn.DataMember.ToUpper = "HISTORY Create_Date".ToUpper Then
                                mHFD = GetHistoryFieldDescriptorByANY("CREATEDATE", HostFramework)
                            End If
                            If mHFD Is Nothing And mGridColumn.DataMember.ToUpper = "HISTORY EDIT_DATE".ToUpper Then
                                mHFD = GetHistoryFieldDescriptorByANY("EDITDATE", HostFramework)
                            End If
                            If mHFD Is Nothing And mGridColumn.DataMember.ToUpper = "HISTORY Is_Private".ToUpper Then
                                mHFD = GetHistoryFieldDescriptorByANY("Private", HostFramework)
                            End If
                            If mHFD Is Nothing And mGridColumn.DataMember.ToUpper = "HISTORY Last_Edited_By".ToUpper Then
                                mHFD = GetHistoryFieldDescriptorByANY("Edited By", HostFramework)
                            End If

                            ' The literal here is already in upper case, so the upper-cased
                            ' DataMember can match it without the ToUpper call the other checks
                            ' use.
                            If mHFD Is Nothing And mGridColumn.DataMember.ToUpper = "HISTORY HISTORYID" Then
                                mGridColumn.Tag = New FieldDescriptor("HISTORY", "HISTORYID", RecordType.Company, FieldDataType.Integer)
                            Else
                                If Not mHFD Is Nothing Then
                                    mGridColumn.Tag = mHFD
                                    If mHFD.ACTFieldType = FieldDataType.Memo Then
                                        mGridColumn.FormatString = "Memo"
                                        mGridColumn.HasValueList = False
                                    End If
                                    If mHFD.ACTFieldType = FieldDataType.Picture Then
                                        mGridColumn.FormatString = "Picture"
                                        mGridColumn.ButtonStyle = 0
                                        mGridColumn.BoundMode = 0
                                        mGridColumn.BoundImageSize = New System.Drawing.Size(100, 70)
                                    End If
                                    ' When a descriptor is found, "HISTORY DETAILS" is forced to
                                    ' Memo. When none is found, only "HISTORY NOTE" gets the Memo
                                    ' settings, and the column stays visible.
                                    If mGridColumn.DataMember.ToUpper = "HISTORY DETAILS".ToUpper Then
                                        mGridColumn.FormatString = "Memo"
                                        mGridColumn.HasValueList = False
                                    End If
                                Else
                                    If mGridColumn.DataMember.ToUpper = "HISTORY NOTE".ToUpper Then
                                        mGridColumn.FormatString = "Memo"
                                        mGridColumn.HasValueList = False
                                    End If
                                End If
                            End If
                        ElseIf (mGridColumn.DataMember.ToUpper.StartsWith("ACTIVITY ") Or _
                            mGridColumn.DataMember.ToUpper.StartsWith("TBL_ACTIVITY ")) Then
                            ' Both DataMember and Key are renamed from "TBL_ACTIVITY " to
                            ' "ACTIVITY " before the lookup, so the helper only ever sees the
                            ' ACTIVITY form. String.Replace changes every occurrence in the
                            ' string, not only the prefix.
                            If mGridColumn.DataMember.StartsWith("TBL_ACTIVITY ") Then mGridColumn.DataMember = mGridColumn.DataMember.Replace("TBL_ACTIVITY ", "ACTIVITY ")
                            If mGridColumn.Key.StartsWith("TBL_ACTIVITY ") Then mGridColumn.Key = mGridColumn.Key.Replace("TBL_ACTIVITY ", "ACTIVITY ")
                            ' Tag is typed Object, so reading ACTFieldType below is resolved at
                            ' run time. A descriptor without that member throws, and the
                            ' per-column Catch logs it. An activity column with no descriptor
                            ' stays visible.
                            mGridColumn.Tag = GetActivityFieldDescriptorByANY(HostFramework, mGridColumn.DataMember)
                            If Not mGridColumn.Tag Is Nothing Then
                                If mGridColumn.Tag.ACTFieldType = FieldDataType.Memo Then
                                    mGridColumn.FormatString = "Memo"
                                    mGridColumn.HasValueList = False
                                End If
                                If mGridColumn.Tag.ACTFieldType = FieldDataType.Picture Then
                                    mGridColumn.FormatString = "Picture"
                                    mGridColumn.ButtonStyle = 0
                                    mGridColumn.BoundMode = 0
                                End If
                            End If
                        ElseIf mGridColumn.DataMember.ToUpper.StartsWith("TOOLKITEXTENDED_ACTV") Then
                            ' Extended activity columns use the manager for
                            ' GALLANEX_EXTENDED_ACTIVITY. If that manager is Nothing, the column
                            ' keeps no Tag and stays visible.
                            Try
                                Dim mEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex) = Nothing
                                ' The extended-activity manager is fetched again for every
                                ' matching column; nothing in this method caches it.
                                mEntityManager = GetEntityManager(HostFramework, ACTData.GALLANEX_EXTENDED_ACTIVITY)
                                If Not mEntityManager Is Nothing Then
                                    mGridColumn.Tag = GetFieldDescriptorByANYString(mGridColumn.DataMember, mEntityManager)
                                    ' The ID column name is built from the extended activity
                                    ' entity's name; for example, "Project" gives "PROJECT
                                    ' PROJECTID". The hand-built descriptor uses the upper-cased
                                    ' DataMember for both of its names.
                                    If mGridColumn.Tag Is Nothing And mGridColumn.DataMember.ToUpper = mEntityManager.ManagedEntity.Name.ToUpper & " " & mEntityManager.ManagedEntity.Name.ToUpper & "ID" Then
                                        ' When the lookup fails but the DataMember matches the ID
                                        ' pattern, the column gets a hand-built Integer descriptor
                                        ' with RecordType.ID. Both of its names are the
                                        ' upper-cased DataMember.
                                        mGridColumn.Tag = New FieldDescriptor(mGridColumn.DataMember.ToUpper, mGridColumn.DataMember.ToUpper, RecordType.ID, FieldDataType.Integer)
                                    Else
                                        If Not mGridColumn.Tag Is Nothing Then
                                            If mGridColumn.Tag.ACTFieldType = FieldDataType.Memo Then
                                                mGridColumn.FormatString = "Memo"
                                                mGridColumn.HasValueList = False
                                            End If
                                            If mGridColumn.Tag.ACTFieldType = FieldDataType.Picture Then
                                                mGridColumn.FormatString = "Picture"
                                                mGridColumn.ButtonStyle = 0
                                                mGridColumn.BoundMode = 0
                                                mGridColumn.BoundImageSize = New System.Drawing.Size(100, 70)
                                            End If

                                        Else
                                            ' An extended-activity column that is neither found
                                            ' nor the ID column is hidden.
                                            mGridColumn.Visible = False
                                        End If

                                    End If
                                End If
                            Catch ex As Exception
                                ' This error is logged, and the outer per-column Try is never
                                ' reached, so the loop goes on with the next column.
                                LogError.Write(ex, "Load FieldDesriptor into Tags:EntityManager")
                            End Try
                        ElseIf mGridColumn.DataMember.ToUpper.StartsWith(EntityName.ToUpper & " ") Then
                            Try
                                ' The lookup uses the manager passed in by the caller, not one
                                ' fetched by name. For example, with EntityName "Project", the
                                ' column "PROJECT PROJECTID" gets the hand-built ID descriptor if
                                ' the lookup returns Nothing.
                                mGridColumn.Tag = GetFieldDescriptorByANYString(mGridColumn.DataMember, EntityManager)
                                If mGridColumn.Tag Is Nothing And mGridColumn.DataMember.ToUpper = EntityName.ToUpper & " " & EntityName.ToUpper & "ID" Then
                                    mGridColumn.Tag = New FieldDescriptor(mGridColumn.DataMember.ToUpper, mGridColumn.DataMember.ToUpper, RecordType.ID, FieldDataType.Integer)
                                Else
                                    If Not mGridColumn.Tag Is Nothing Then
                                        If mGridColumn.Tag.ACTFieldType = FieldDataType.Memo Then
                                            mGridColumn.FormatString = "Memo"
                                            mGridColumn.HasValueList = False
                                        End If
                                        If mGridColumn.Tag.ACTFieldType = FieldDataType.Picture Then
                                            mGridColumn.FormatString = "Picture"
                                            mGridColumn.ButtonStyle = 0
                                            mGridColumn.BoundMode = 0
                                        End If

                                    Else
                                        ' A column of the caller's entity that is neither found
                                        ' nor the ID column is hidden.
                                        mGridColumn.Visible = False
                                    End If

                                End If
                            Catch ex As Exception
                                LogError.Write(ex, "Load FieldDesriptor into Tags:EntityManager")
                            End Try
                        Else
                            Try
                                Dim mEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
                                ' For any other column, the entity name is the text before the
                                ' first space, taken in its original case. For example, "Invoice
                                ' Amount" asks for the manager of "Invoice", while a DataMember
                                ' with no space is passed whole as the entity name.
                                If mGridColumn.DataMember.Contains(" ") Then
                                    mEntityManager = GetEntityManager(HostFramework, mGridColumn.DataMember.Substring(0, mGridColumn.DataMember.ToString.IndexOf(" ")))
                                Else
                                    mEntityManager = GetEntityManager(HostFramework, mGridColumn.DataMember)
                                End If

                                ' When no manager exists for that name, the column is left
                                ' untouched and stays visible. This branch has no ID-column
                                ' fallback, so an ID column whose lookup returns Nothing is hidden
                                ' below.
                                If Not mEntityManager Is Nothing Then
                                    mGridColumn.Tag = GetFieldDescriptorByANYString(mGridColumn.DataMember, mEntityManager)
                                    If Not mGridColumn.Tag Is Nothing Then
                                        If mGridColumn.Tag.ACTFieldType = FieldDataType.Memo Then
                                            mGridColumn.FormatString = "Memo"
                                            mGridColumn.HasValueList = False
                                        End If
                                        If mGridColumn.Tag.ACTFieldType = FieldDataType.Picture Then
                                            mGridColumn.FormatString = "Picture"
                                            mGridColumn.ButtonStyle = 0
                                            mGridColumn.BoundMode = 0
                                            ' Picture columns of these entities get the same 100
                                            ' by 70 bound image size as company pictures.
                                            mGridColumn.BoundImageSize = New System.Drawing.Size(100, 70)
                                        End If

                                    Else
                                        mGridColumn.Visible = False
                                    End If

                                End If
                            Catch ex As Exception
                                LogError.Write(ex, "Load FieldDesriptor into Tags:ParentEntityManager")
                            End Try
                        End If
                    End If
                Catch ex As Exception
                    ' Any other failure for this column is logged, and the loop goes on, so one
                    ' bad column does not stop the rest from being tagged.
                    LogError.Write(ex, "Load FieldDesriptor into Tags")
                End Try
            Next

        Catch
        End Try
    End Sub

End Class
