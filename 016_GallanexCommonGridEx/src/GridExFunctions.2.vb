' Loads a saved Janus GridEX layout from disk and reshapes its columns for ACT data. A damaged
' file can be rebuilt from a factory layout and saved back. After the load, default styling and
' selection settings are applied, and legacy column names are migrated for entity-edit and
' activity layouts. Opportunity layouts also get an extra column and a status value list. A final
' pass matches each column's DataMember prefix to an ACT record type or custom sub-entity, stores
' the field descriptor in the column's Tag and sets memo or picture formatting.
Imports Janus.Windows.GridEX
Imports Janus.Windows.GridEX.EditControls
Imports Janus.Windows.CalendarCombo
Imports Act.Framework
Imports Act.Framework.Database
Imports Act.Framework.Contacts
Imports Act.Framework.Opportunities
Imports Act.Framework.Companies
Imports Act.Framework.Groups
Imports Gallanex.Common.Classes
Imports DevComponents.DotNetBar2
Imports Act.Framework.CustomEntities
Imports Act.Framework.MutableEntities
Imports Act.Framework.ComponentModel

Partial Public Class GridExFunctions


    ''' <summary>
    ''' Load Layout from Layoutfile and adjust settings
    ''' </summary>
    Public Shared Sub GridExLoadLayouts(ByVal LayoutFileName As String, ByVal LayoutNameFactory As String, ByVal mGridEx As Janus.Windows.GridEX.GridEX, ByVal HostFramework As ActFramework, Optional ByVal sDataMembers As String = Nothing, Optional ByVal ACTDatabasesType As Object = Nothing, Optional ByVal EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex) = Nothing)
        ' Errors not handled by the inner handlers end in this outer catch, which only logs, so
        ' the caller gets no signal that the layout failed to load or adjust.
        Try
            ' When the file does not exist nothing else happens: no styling, migration or Tag pass
            ' runs on the grid.
            If System.IO.File.Exists(LayoutFileName) Then
                ' Opened read-only with FileShare.Read, so other readers can open the file while
                ' the layout is parsed but writers cannot.
                Dim fs As System.IO.FileStream = New System.IO.FileStream(LayoutFileName, System.IO.FileMode.Open, System.IO.FileAccess.Read, System.IO.FileShare.Read)
                Try
                    ' A malformed layout file surfaces as XmlException, which is handled apart
                    ' from access and IO errors below.
                    mGridEx.LoadLayoutFile(fs)
                    fs.Close()
                Catch ex As System.Xml.XmlException
                    ' The read handle is released first because GridExSaveLayouts below writes to
                    ' the same path, and the open share mode would block a writer.
                    fs.Close()
                    ' With an empty factory name no recovery is attempted, and processing
                    ' continues with whatever layout the grid already holds.
                    If Not LayoutNameFactory = String.Empty Then
                        ' The message shows the file name after the last backslash, then the full
                        ' path; for example "C:\Layouts\Grid.xml" shows "Grid.xml". The box offers
                        ' only an OK button.
                        If MessageBox.Show(("This layout file is damaged : " + LayoutFileName.Substring((LayoutFileName.LastIndexOf("\") + 1)) + vbCr + LayoutFileName + vbCr + vbCr + "Click 'OK' to recreate this layout"), "Grid Layout", MessageBoxButtons.OK, MessageBoxIcon.Exclamation) = System.Windows.Forms.DialogResult.OK Then
                            ' The nested call loads the factory layout and passes an empty
                            ' LayoutNameFactory, so if that file fails to parse it is ignored
                            ' rather than prompting and recursing without end. It also omits the
                            ' optional arguments, so the nested pass applies no type-specific
                            ' adjustments before the grid is saved back over the damaged file.
                            GridExLoadLayouts(LayoutNameFactory, "", mGridEx, HostFramework)
                            ' Overwrites the damaged file with the layout just loaded from the
                            ' factory file, so the next load reads an intact copy.
                            GridExSaveLayouts(LayoutFileName, mGridEx)
                        End If
                    End If
                Catch ex As UnauthorizedAccessException
                    ' Access and IO errors are shown to the user but not rethrown, so the column
                    ' work below still runs on the grid's existing layout.
                    MessageBox.Show(ex.Message, "GridExLoadLayouts", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Catch ex As System.IO.IOException
                    MessageBox.Show(ex.Message, "GridExLoadLayouts", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Catch ex As Exception
                    ' Other failures are only logged, with the layout file name appended to the
                    ' source text.
                    LogError.Write(ex, "GridExLoadLayouts-" & LayoutFileName)
                Finally
                    ' Closing again here covers exceptions raised inside a catch block, such as
                    ' from the recovery call; FileStream tolerates being closed more than once.
                    If fs IsNot Nothing Then fs.Close()
                End Try

                ' sParentEntity is the upper-cased managed entity name. It prefixes rewritten
                ' entity columns and selects the entity branch of the Tag pass. Without an
                ' EntityManager it keeps this literal text, so that branch only takes a DataMember
                ' that starts with the same text.
                Dim sParentEntity As String = "EntityManager.ManagedEntity.Name.ToUpper"
                If EntityManager IsNot Nothing Then sParentEntity = EntityManager.ManagedEntity.Name.ToUpper

                ' Setting the Tag to "TEST|" makes the two "ImpactV4|" checks that follow pass.
                ' Default styling, and the entity or activity migration, therefore run on every
                ' load, whatever Tag the loaded layout carried.
                mGridEx.RootTable.Tag = "TEST|" ' force a refresh of everything
                If mGridEx.RootTable.Tag <> "ImpactV4|" Then
                    ' Called before the navigator and selection settings, so those assignments are
                    ' applied after the default style.
                    GridExSetDefaultStyle(mGridEx)
                    ' ACTDatabasesType is an Object and is compared late-bound against the enum
                    ' values; only activity and opportunity grids get the record navigator.
                    If (ACTDatabasesType = Gallanex.Common.Classes.ACTData.ACTTableName.Activities Or ACTDatabasesType = Gallanex.Common.Classes.ACTData.ACTTableName.Opportunities) Then
                        mGridEx.RecordNavigator = True
                    End If
                    mGridEx.HideSelection = HideSelection.Highlight
                    mGridEx.SelectionMode = SelectionMode.MultipleSelection 'To allow for multiple groups selection  'Allow CTRL or shift for selection
                    mGridEx.RootTable.FormatConditions.Clear() ' we dont have any so delete them
                End If

                ' A failure in the entity, activity or opportunity fix-ups is logged as UpdateTAGS
                ' and skips the rest of this block, but the descriptor pass after it still runs.
                Try
                    ' Fix up formats for old entity stuuff
                    If mGridEx.RootTable.Tag <> "ImpactV4|" Then

                        ' Entity-edit layouts are migrated column by column and then written back
                        ' to LayoutFileName.
                        If ACTDatabasesType = Gallanex.Common.Classes.ACTData.ACTTableName.EntityEDIT Then
                            ' With the Tag now "ImpactV4|", the activity block below, which checks
                            ' the same Tag, is skipped for this grid.
                            mGridEx.RootTable.Tag = "ImpactV4|" ' dont do this again 
                            For Each Column As GridEXColumn In mGridEx.RootTable.Columns
                                ' Each column is reset to bound data, default comparison and sort
                                ' indicator, and no owner drawing before its DataMember is
                                ' rebuilt.
                                Column.BoundMode = ColumnBoundMode.Bound
                                Column.CompareTarget = ColumnCompareTarget.Default
                                Column.SortIndicator = SortIndicator.Default
                                Column.OwnerDrawnMode = ColumnOwnerDrawnMode.None

                                ' When the lookup against EntityManager returns a descriptor, the
                                ' DataMember becomes "<entity name> <alias>", or "<entity name>
                                ' <display name>" when the alias is Nothing.
                                Dim fieldD As Act.Framework.CustomEntities.CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByANY(Column, EntityManager)
                                If Not fieldD Is Nothing Then
                                    Select Case fieldD.ACTFieldType
                                        Case FieldDataType.Image
                                            ' Image fields are fetched unbound and shown at 100 by
                                            ' 70 pixels.
                                            Column.BoundMode = ColumnBoundMode.UnboundFetch
                                            Column.BoundImageSize = New System.Drawing.Size(100, 70)
                                    End Select
                                    If Not fieldD.Alias Is Nothing Then
                                        Column.DataMember = EntityManager.ManagedEntity.Name & " " & fieldD.Alias
                                    Else
                                        Column.DataMember = EntityManager.ManagedEntity.Name & " " & fieldD.DisplayName
                                    End If
                                End If

                                ' A DataMember that still holds a dot is read as
                                ' "<table>.<column>". Only the first dot splits it, and the part
                                ' before it is compared with the ACTTableName member names.
                                If Not Column.DataMember.ToString.IndexOf(".") = -1 Then
                                    Dim ACT1stTable As String = Column.DataMember.Substring(0, Column.DataMember.ToString.IndexOf("."))

                                    Select Case ACT1stTable
                                        ' Activities, GroupEDIT, Notes, Histories, Opportunities
                                        ' and EventsCalendar prefixes are left as they are, dot
                                        ' included.
                                        Case ACTData.ACTTableName.Activities.ToString

                                        Case ACTData.ACTTableName.GroupEDIT.ToString
                                        Case ACTData.ACTTableName.Companies.ToString
                                            ' The part after the dot is looked up as a company
                                            ' column. On a match the DataMember becomes "COMPANY
                                            ' <display name>"; otherwise it keeps its dotted form.
                                            ' The contact and group cases follow the same pattern
                                            ' with their own prefixes.
                                            Dim fldDesc As CompanyFieldDescriptor = Gallanex.Common.Classes.Companies.GetCompanyFieldDescriptorByColumnName(HostFramework, Column.DataMember.Substring(Column.DataMember.ToString.IndexOf(".") + 1))
                                            If Not fldDesc Is Nothing Then
                                                Column.DataMember = "COMPANY " & fldDesc.DisplayName
                                            End If
                                        Case ACTData.ACTTableName.Contacts.ToString
                                            Dim fldDesc As ContactFieldDescriptor = Gallanex.Common.Classes.Contacts.GetContactFieldDescriptorByColumnName(HostFramework, Column.DataMember.Substring(Column.DataMember.ToString.IndexOf(".") + 1))
                                            If Not fldDesc Is Nothing Then
                                                Column.DataMember = "CONTACT " & fldDesc.DisplayName
                                            End If
                                        Case ACTData.ACTTableName.EntityEDIT.ToString
                                            ' entity of some sort
                                            Dim fldDesc As CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByANYString(Column.DataMember.Substring(Column.DataMember.ToString.IndexOf(".") + 1), EntityManager)
                                            ' The rewritten name starts with sParentEntity, so in
                                            ' the Tag pass below it takes the entity branch.
                                            If Not fldDesc Is Nothing Then
                                                Column.DataMember = sParentEntity & " " & fldDesc.DisplayName
                                            End If
                                        Case ACTData.ACTTableName.Groups.ToString
                                            Dim fldDesc As GroupFieldDescriptor = Gallanex.Common.Classes.Groups.GetGroupFieldDescriptorByColumnName(HostFramework, Column.DataMember.Substring(Column.DataMember.ToString.IndexOf(".") + 1))
                                            If Not fldDesc Is Nothing Then
                                                Column.DataMember = "GROUP " & fldDesc.DisplayName
                                            End If
                                        Case ACTData.ACTTableName.Notes.ToString
                                        Case ACTData.ACTTableName.Histories.ToString
                                        Case ACTData.ACTTableName.Opportunities.ToString
                                        Case ACTData.ACTTableName.EventsCalendar.ToString
                                        ' Any other prefix is dropped; for example "X.Amount",
                                        ' where X is no ACTTableName name, becomes "Amount".
                                        Case Else
                                            ' has a . for some otherr reason idons need it
                                            Column.DataMember = Column.DataMember.Substring(Column.DataMember.ToString.IndexOf(".") + 1)
                                    End Select
                                End If

                                ' Runs after the dot rewrite, so it also catches names that
                                ' rewrite produced. Either spelling, matched case-insensitively,
                                ' is normalised to "GROUP GROUP_Name".
                                If Column.DataMember.ToString.ToUpper = "GROUP NAME" Or Column.DataMember.ToString.ToUpper = "GROUP GROUP NAME" Then
                                    Column.DataMember = "GROUP GROUP_Name"
                                End If
                            Next

                            Try
                                ' FileMode.Create truncates the existing file before the save. Any
                                ' save error is swallowed, which leaves the migrated layout only
                                ' in the grid's memory.
                                Using fsnew As System.IO.FileStream = New System.IO.FileStream(LayoutFileName, System.IO.FileMode.Create, System.IO.FileAccess.ReadWrite, System.IO.FileShare.ReadWrite)
                                    mGridEx.SaveLayoutFile(fsnew)
                                End Using
                            Catch ex As Exception
                            End Try
                        End If
                    End If

                    ' For activity grids this check passes because of the "TEST|" assignment
                    ' above, so the migration runs on each load.
                    If ACTDatabasesType = Gallanex.Common.Classes.ACTData.ACTTableName.Activities Then
                        If mGridEx.RootTable.Tag <> "ImpactV4|" Then
                            mGridEx.RootTable.Tag = "ImpactV4|" ' dont do this again 
                            For Each col As GridEXColumn In mGridEx.RootTable.Columns
                                ' Replace changes every occurrence; for example "TBL_ACTIVITY
                                ' Regarding" becomes "ACTIVITY Regarding". Keys are renamed as
                                ' well, so the "ACTIVITY ..." key lookups below also find columns
                                ' from layouts that used the old prefix.
                                If col.DataMember.StartsWith("TBL_ACTIVITY ") Then
                                    col.DataMember = col.DataMember.Replace("TBL_ACTIVITY ", "ACTIVITY ")
                                End If
                                If col.Key.StartsWith("TBL_ACTIVITY ") Then
                                    col.Key = col.Key.Replace("TBL_ACTIVITY ", "ACTIVITY ")
                                End If
                            Next

                            ' Each flag column below is configured only when the layout contains
                            ' it.
                            Dim fldOccursTime As GridEXColumn = mGridEx.RootTable.Columns("ACTIVITY OccurTime")
                            If Not fldOccursTime Is Nothing Then
                                fldOccursTime.CardCaption = True
                            End If

                            Dim fldIsRecurringEvent As GridEXColumn = mGridEx.RootTable.Columns("ACTIVITY IsRecurringEvent")
                            If Not fldIsRecurringEvent Is Nothing Then
                                fldIsRecurringEvent.CardCaption = True
                                ' Each of the four flag columns becomes an image column through a
                                ' two-item value list. False shows image index 0, and True shows a
                                ' per-flag index: 1 here, then 2, 3 and 6 for attachment, private
                                ' and alarm.
                                fldIsRecurringEvent.HasValueList = True
                                ' Cleared first so that value items stored in the layout are
                                ' replaced rather than added to.
                                fldIsRecurringEvent.ValueList.Clear()
                                fldIsRecurringEvent.ValueList.Add(New Janus.Windows.GridEX.GridEXValueListItem(False, "", 0))
                                fldIsRecurringEvent.ValueList.Add(New Janus.Windows.GridEX.GridEXValueListItem(True, "", 1))
                                fldIsRecurringEvent.ColumnType = ColumnType.Image
                            End If

                            Dim fldHasAttachement As GridEXColumn = mGridEx.RootTable.Columns("ACTIVITY HasAttachment")
                            If Not fldHasAttachement Is Nothing Then
                                fldHasAttachement.CardCaption = True
                                fldHasAttachement.HasValueList = True
                                fldHasAttachement.ValueList.Clear()
                                fldHasAttachement.ValueList.Add(New Janus.Windows.GridEX.GridEXValueListItem(False, "", 0))
                                fldHasAttachement.ValueList.Add(New Janus.Windows.GridEX.GridEXValueListItem(True, "", 2))
                                fldHasAttachement.ColumnType = ColumnType.Image
                            End If

                            Dim fldIsPrivate As GridEXColumn = mGridEx.RootTable.Columns("ACTIVITY IsPrivate")
                            If Not fldIsPrivate Is Nothing Then
                                fldIsPrivate.CardCaption = True
                                fldIsPrivate.HasValueList = True
                                fldIsPrivate.ValueList.Clear()
                                fldIsPrivate.ValueList.Add(New Janus.Windows.GridEX.GridEXValueListItem(False, "", 0))
                                fldIsPrivate.ValueList.Add(New Janus.Windows.GridEX.GridEXValueListItem(True, "", 3))
                                fldIsPrivate.ColumnType = ColumnType.Image
                            End If


                            Dim fldIsAlarmmed As GridEXColumn = mGridEx.RootTable.Columns("ACTIVITY IsAlarmed")
                            If Not fldIsAlarmmed Is Nothing Then
                                fldIsAlarmmed.CardCaption = True
                                fldIsAlarmmed.HasValueList = True
                                fldIsAlarmmed.ValueList.Clear()
                                fldIsAlarmmed.ValueList.Add(New Janus.Windows.GridEX.GridEXValueListItem(False, "", 0))
                                fldIsAlarmmed.ValueList.Add(New Janus.Windows.GridEX.GridEXValueListItem(True, "", 6))
                                fldIsAlarmmed.ColumnType = ColumnType.Image
                                ' Unlike the other flags, the alarm column is also offered in the
                                ' field chooser.
                                fldIsAlarmmed.ShowInFieldChooser = True
                            End If

                        End If
                    End If

                    ' When displayIng opportunity we need to add in various FIELDS that are not part of ACT's standard
                    If ACTDatabasesType = Gallanex.Common.Classes.ACTData.ACTTableName.Opportunities Then
                        'ActiviesLast is a calculated fileld in our SQL so doenst exist in ACTs layouts 
                        ' AND it is wrongly named (ActiviesLast) and not Opportunities_ActivitiesLast
                        Dim fldActiviesLast As GridEXColumn = mGridEx.RootTable.Columns("OPPORTUNITY ActivitiesLast")
                        ' Layouts without this column get it created hidden, as a date shown,
                        ' totalled and grouped by day with the short date format "d".
                        If fldActiviesLast Is Nothing Then
                            fldActiviesLast = New Janus.Windows.GridEX.GridEXColumn()
                            fldActiviesLast.BoundMode = Janus.Windows.GridEX.ColumnBoundMode.UnboundFetch
                            fldActiviesLast.Caption = "Activity Last Date"
                            fldActiviesLast.DataMember = "OPPORTUNITY ActivitiesLast"
                            fldActiviesLast.DataTypeCode = System.TypeCode.DateTime
                            fldActiviesLast.DefaultGroupInterval = Janus.Windows.GridEX.GroupInterval.Day
                            fldActiviesLast.DefaultGroupFormatString = "d"
                            fldActiviesLast.EditType = Janus.Windows.GridEX.EditType.MaskEdit
                            fldActiviesLast.FormatString = "d"
                            fldActiviesLast.Key = "OPPORTUNITY ActivitiesLast"
                            fldActiviesLast.TotalFormatString = "d"
                            fldActiviesLast.Visible = False
                            ' This final assignment leaves the column Bound; the UnboundFetch set
                            ' above does not survive to the Add.
                            fldActiviesLast.BoundMode = Janus.Windows.GridEX.ColumnBoundMode.Bound
                            mGridEx.RootTable.Columns.Add(fldActiviesLast)
                        End If

                        ' Status numbers 0 to 3 are mapped to the framework's preferred Open,
                        ' Pending, Won and Lost texts, so the column shows names instead of
                        ' numbers.
                        Dim fldStatus As GridEXColumn = mGridEx.RootTable.Columns("OPPORTUNITY STATUSNUM")
                        If Not fldStatus Is Nothing Then
                            fldStatus.CardCaption = True
                            fldStatus.HasValueList = True
                            fldStatus.ValueList.Clear()
                            Dim sOptions As String = HostFramework.Opportunities.GetPreferredStatusString(OpportunityStatus.Open)
                            Dim sPending As String = HostFramework.Opportunities.GetPreferredStatusString(OpportunityStatus.Pending)
                            Dim sWon As String = HostFramework.Opportunities.GetPreferredStatusString(OpportunityStatus.Won)
                            Dim sLost As String = HostFramework.Opportunities.GetPreferredStatusString(OpportunityStatus.Lost)
                            fldStatus.ValueList.Add(New Janus.Windows.GridEX.GridEXValueListItem(0, sOptions))
                            fldStatus.ValueList.Add(New Janus.Windows.GridEX.GridEXValueListItem(1, sPending))
                            fldStatus.ValueList.Add(New Janus.Windows.GridEX.GridEXValueListItem(2, sWon))
                            fldStatus.ValueList.Add(New Janus.Windows.GridEX.GridEXValueListItem(3, sLost))
                        End If

                        'If we have an unchanged Opportunity Layout then need to fix up the COLUMNS
                        For Each col As GridEXColumn In mGridEx.RootTable.Columns
                            Dim fldDesc As Act.Framework.MutableEntities.MutableEntityFieldDescriptor
                            ' Each column's opportunity descriptor goes into its Tag. The ID
                            ' column, which has no descriptor, gets a hand-built SmartString
                            ' descriptor, and aliased fields are renamed to "OPPORTUNITY <alias>".
                            ' The descriptor pass below repeats this for OPPORTUNITY columns and
                            ' also applies memo and picture formats.
                            fldDesc = Gallanex.Common.Classes.Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, col.DataMember)
                            If fldDesc Is Nothing And col.DataMember.ToUpper = "OPPORTUNITY OPPORTUNITYID" Then
                                col.Tag = New Act.Framework.Database.FieldDescriptor("OPPORTUNITY", "OPPORTUNITYID", RecordType.Opportunity, FieldDataType.SmartString)
                            Else
                                If Not fldDesc Is Nothing Then
                                    col.Tag = fldDesc
                                    ' not a custom field so beef it up
                                    If Not fldDesc.Alias Is Nothing Then
                                        col.DataMember = "OPPORTUNITY " & fldDesc.Alias
                                    End If
                                End If
                            End If
                        Next
                    End If
                Catch ex As Exception
                    ' Logged only; columns keep whatever changes were made before the failure.
                    LogError.Write(ex, "GridExLoadLayouts:UpdateTAGS")
                End Try

                ' Save all the fields FieldDescriptors into each column for later reference
                For Each col As GridEXColumn In mGridEx.RootTable.Columns
                    ' Runs for every grid type and every column, and each column has its own Try
                    ' so one failed lookup leaves the rest unaffected. Branches are chosen by the
                    ' upper-cased DataMember prefix in a fixed order. An entity whose name equals
                    ' CONTACT, COMPANY, GROUP, OPPORTUNITY, NOTE or HISTORY is therefore handled
                    ' by that fixed branch.
                    Try
                        ' Columns use a stored format when one is available.
                        col.FormatMode = FormatMode.UseIfAvailable
                        If col.DataMember.ToUpper.StartsWith("CONTACT ") Then
                            ' The contact branch sets the pattern used by the company, group and
                            ' opportunity branches. A found descriptor goes into the Tag, and a
                            ' non-null alias replaces the DataMember. Memo fields get the "Memo"
                            ' format, and image fields become bound "Picture" columns without a
                            ' button.
                            Dim fldDesc As ContactFieldDescriptor = Gallanex.Common.Classes.Contacts.GetContactFieldDescriptorByANY(col.DataMember, HostFramework)
                            ' Only the ID column, which has no descriptor, gets a hand-built
                            ' SmartString descriptor; any other unmatched column keeps its
                            ' existing Tag.
                            If fldDesc Is Nothing And col.DataMember.ToUpper = "CONTACT CONTACTID" Then
                                col.Tag = New Act.Framework.Database.FieldDescriptor("CONTACTID", "CONTACTID", RecordType.ContactManagement, FieldDataType.SmartString)
                            Else
                                If Not fldDesc Is Nothing Then
                                    col.Tag = fldDesc
                                    If Not fldDesc.Alias Is Nothing Then
                                        col.DataMember = "CONTACT " & fldDesc.Alias
                                    End If
                                    If fldDesc.ACTFieldType = FieldDataType.Memo Then
                                        col.FormatString = "Memo"
                                    End If
                                    If fldDesc.ACTFieldType = FieldDataType.Image Then
                                        col.FormatString = "Picture"
                                        col.ButtonStyle = Janus.Windows.GridEX.ButtonStyle.NoButton
                                        col.BoundMode = ColumnBoundMode.Bound
                                    End If
                                End If
                            End If
                        ElseIf col.DataMember.ToUpper.StartsWith("COMPANY ") Then
                            ' Same pattern as the contact branch, keyed on the COMPANY prefix and
                            ' the company ID column.
                            Dim fldDesc As CompanyFieldDescriptor = Gallanex.Common.Classes.Companies.GetCompanyFieldDescriptorByANY(col.DataMember, HostFramework)
                            If fldDesc Is Nothing And col.DataMember.ToUpper = "COMPANY COMPANYID" Then
                                col.Tag = New Act.Framework.Database.FieldDescriptor("COMPANY", "COMPANYID", RecordType.Opportunity, FieldDataType.SmartString)
                            Else
                                If Not fldDesc Is Nothing Then
                                    col.Tag = fldDesc
                                    If Not fldDesc.Alias Is Nothing Then
                                        col.DataMember = "COMPANY " & fldDesc.Alias
                                    End If
                                    If fldDesc.ACTFieldType = FieldDataType.Memo Then
                                        col.FormatString = "Memo"
                                    End If
                                    If fldDesc.ACTFieldType = FieldDataType.Image Then
                                        col.FormatString = "Picture"
                                        col.ButtonStyle = Janus.Windows.GridEX.ButtonStyle.NoButton
                                        col.BoundMode = ColumnBoundMode.Bound
                                    End If
                                End If
                            End If
                        ElseIf col.DataMember.ToUpper.StartsWith("GROUP ") Then
                            ' Same pattern as the contact branch, keyed on the GROUP prefix and
                            ' the group ID column.
                            Dim fldDesc As GroupFieldDescriptor = Gallanex.Common.Classes.Groups.GetGroupFieldDescriptorByANY(col.DataMember, HostFramework)
                            If fldDesc Is Nothing And col.DataMember.ToUpper = "GROUP GROUPID" Then
                                col.Tag = New Act.Framework.Database.FieldDescriptor("GROUP", "GROUPID", RecordType.Groups, FieldDataType.SmartString)
                            Else
                                If Not fldDesc Is Nothing Then
                                    col.Tag = fldDesc
                                    If Not fldDesc.Alias Is Nothing Then
                                        col.DataMember = "GROUP " & fldDesc.Alias
                                    End If
                                    If fldDesc.ACTFieldType = FieldDataType.Memo Then
                                        col.FormatString = "Memo"
                                    End If
                                    If fldDesc.ACTFieldType = FieldDataType.Image Then
                                        col.FormatString = "Picture"
                                        col.ButtonStyle = Janus.Windows.GridEX.ButtonStyle.NoButton
                                        col.BoundMode = ColumnBoundMode.Bound
                                    End If
                                End If
                            End If
                        ElseIf col.DataMember.ToUpper.StartsWith("OPPORTUNITY ") Then
                            Dim fldDesc As Act.Framework.MutableEntities.MutableEntityFieldDescriptor
                            ' Same pattern as the contact branch; for opportunity grids this
                            ' repeats the rename done in the fix-up block, which is harmless
                            ' because the alias lookup finds the same field.
                            fldDesc = Gallanex.Common.Classes.Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, col.DataMember)
                            If fldDesc Is Nothing And col.DataMember.ToUpper = "OPPORTUNITY OPPORTUNITYID" Then
                                col.Tag = New Act.Framework.Database.FieldDescriptor("OPPORTUNITY", "OPPORTUNITYID", RecordType.Opportunity, FieldDataType.SmartString)
                            Else
                                If Not fldDesc Is Nothing Then
                                    col.Tag = fldDesc
                                    ' not a custom field so beef it up
                                    If Not fldDesc.Alias Is Nothing Then
                                        col.DataMember = "OPPORTUNITY " & fldDesc.Alias
                                    End If
                                    If fldDesc.ACTFieldType = FieldDataType.Memo Then
                                        col.FormatString = "Memo"
                                    End If
                                    If fldDesc.ACTFieldType = FieldDataType.Image Then
                                        col.FormatString = "Picture"
                                        col.ButtonStyle = Janus.Windows.GridEX.ButtonStyle.NoButton
                                        col.BoundMode = ColumnBoundMode.Bound
                                    End If
                                End If
                            End If
                        ElseIf col.DataMember.ToUpper.StartsWith("NOTE ") Then
                            ' When the direct lookup fails, older column names are retried under
                            ' other names. For example, "NOTE Create_Date" is retried as
                            ' "CREATEDATE" and "NOTE Last_Edited_By" as "Edited By". Each retry
                            ' runs only while nothing has been found, and note columns are never
                            ' renamed to an alias.
                            Dim fldDesc As Act.Framework.Notes.NoteFieldDescriptor = Gallanex.Common.Classes.Notes.GetNoteFieldDescriptorByANY(col.DataMember, HostFramework)
                            If fldDesc Is Nothing And col.DataMember.ToUpper = "NOTE Create_Date".ToUpper Then fldDesc = Gallanex.Common.Classes.Notes.GetNoteFieldDescriptorByANY("CREATEDATE", HostFramework)
                            If fldDesc Is Nothing And col.DataMember.ToUpper = "NOTE EDIT_DATE".ToUpper Then fldDesc = Gallanex.Common.Classes.Notes.GetNoteFieldDescriptorByANY("EDITDATE", HostFramework)
                            If fldDesc Is Nothing And col.DataMember.ToUpper = "NOTE Is_Private".ToUpper Then fldDesc = Gallanex.Common.Classes.Notes.GetNoteFieldDescriptorByANY("Private", HostFramework)
                            If fldDesc Is Nothing And col.DataMember.ToUpper = "NOTE Last_Edited_By".ToUpper Then fldDesc = Gallanex.Common.Classes.Notes.GetNoteFieldDescriptorByANY("Edited By", HostFramework)
                            ' The ID fallback is checked only after all retries have failed.
                            If fldDesc Is Nothing And col.DataMember.ToUpper = "NOTE NOTEID" Then
                                col.Tag = New Act.Framework.Database.FieldDescriptor("NOTE", "NOTEID", RecordType.Opportunity, FieldDataType.SmartString)
                            Else
                                If Not fldDesc Is Nothing Then
                                    col.Tag = fldDesc
                                    If fldDesc.ACTFieldType = FieldDataType.Memo Then
                                        col.FormatString = "Memo"
                                    End If
                                    If fldDesc.ACTFieldType = FieldDataType.Image Then
                                        col.FormatString = "Picture"
                                        col.ButtonStyle = Janus.Windows.GridEX.ButtonStyle.NoButton
                                        col.BoundMode = ColumnBoundMode.Bound
                                    End If
                                Else
                                    ' A note text column with no descriptor is still shown as memo
                                    ' text.
                                    If col.DataMember.ToUpper = "NOTE NOTE".ToUpper Then
                                        col.FormatString = "Memo"
                                    End If
                                End If
                            End If
                        ElseIf col.DataMember.ToUpper.StartsWith("HISTORY ") Then
                            ' The Tag first takes the plain lookup result. A descriptor found by a
                            ' retry replaces it below; if nothing is found and the column is not
                            ' the ID, the Tag stays as this first result.
                            col.Tag = Gallanex.Common.Classes.Histories.GetHistoryFieldDescriptorByANY(col.DataMember, HostFramework)
                            Dim fldDesc As Act.Framework.Histories.HistoryFieldDescriptor = Gallanex.Common.Classes.Histories.GetHistoryFieldDescriptorByANY(col.DataMember, HostFramework)
                            ' Same retry names as the note branch, applied with the HISTORY
                            ' prefix.
                            If fldDesc Is Nothing And col.DataMember.ToUpper = "HISTORY Create_Date".ToUpper Then fldDesc = Gallanex.Common.Classes.Histories.GetHistoryFieldDescriptorByANY("CREATEDATE", HostFramework)
                            If fldDesc Is Nothing And col.DataMember.ToUpper = "HISTORY EDIT_DATE".ToUpper Then fldDesc = Gallanex.Common.Classes.Histories.GetHistoryFieldDescriptorByANY("EDITDATE", HostFramework)
                            If fldDesc Is Nothing And col.DataMember.ToUpper = "HISTORY Is_Private".ToUpper Then fldDesc = Gallanex.Common.Classes.Histories.GetHistoryFieldDescriptorByANY("Private", HostFramework)
                            If fldDesc Is Nothing And col.DataMember.ToUpper = "HISTORY Last_Edited_By".ToUpper Then fldDesc = Gallanex.Common.Classes.Histories.GetHistoryFieldDescriptorByANY("Edited By", HostFramework)
                            If fldDesc Is Nothing And col.DataMember.ToUpper = "HISTORY HISTORYID" Then
                                col.Tag = New Act.Framework.Database.FieldDescriptor("HISTORY", "HISTORYID", RecordType.Opportunity, FieldDataType.SmartString) ' work that by hand 
                            Else
                                If Not fldDesc Is Nothing Then
                                    col.Tag = fldDesc
                                    If fldDesc.ACTFieldType = FieldDataType.Memo Then
                                        col.FormatString = "Memo"
                                    End If
                                    If fldDesc.ACTFieldType = FieldDataType.Image Then
                                        col.FormatString = "Picture"
                                        col.ButtonStyle = Janus.Windows.GridEX.ButtonStyle.NoButton
                                        col.BoundMode = ColumnBoundMode.Bound
                                    End If
                                    ' The history details column is shown as memo text, whatever
                                    ' its field type.
                                    If col.DataMember.ToUpper = "HISTORY DETAILS".ToUpper Then col.FormatString = "Memo"
                                Else
                                    ' Without a descriptor, only the history note column gets the
                                    ' memo format.
                                    If col.DataMember.ToUpper = "HISTORY NOTE".ToUpper Then
                                        col.FormatString = "Memo"
                                    End If
                                End If
                            End If
                        ElseIf col.DataMember.ToUpper.StartsWith(sParentEntity & " ") Then
                            Try
                                ' The lookup uses the passed EntityManager. Tag is an Object, so
                                ' ACTFieldType below is read late-bound from whichever descriptor
                                ' type was stored.
                                col.Tag = CustomSubEntity.GetFieldDescriptorByANYString(col.DataMember, EntityManager)
                                ' The ID column has the form "<ENTITY> <ENTITY>ID"; for an entity
                                ' named PROJECT that is "PROJECT PROJECTID". Only that column gets
                                ' a hand-built descriptor, whose full DataMember serves as both
                                ' table and field name.
                                If col.Tag Is Nothing And col.DataMember.ToUpper = sParentEntity.ToUpper & " " & sParentEntity.ToUpper & "ID" Then
                                    col.Tag = New Act.Framework.Database.FieldDescriptor(col.DataMember.ToUpper, col.DataMember.ToUpper, 9999, FieldDataType.SmartString) ' work that by hand 
                                Else
                                    If Not col.Tag Is Nothing Then
                                        If col.Tag.ACTFieldType = FieldDataType.Memo Then
                                            col.FormatString = "Memo"
                                        End If
                                        If col.Tag.ACTFieldType = FieldDataType.Image Then
                                            col.FormatString = "Picture"
                                            col.ButtonStyle = Janus.Windows.GridEX.ButtonStyle.NoButton
                                            col.BoundMode = ColumnBoundMode.Bound
                                        End If
                                    End If
                                End If
                            Catch ex As Exception
                                LogError.Write(ex, "Load FieldDesriptor into Tags:EntityManager")
                            End Try
                        Else
                            ' Check if its in the parent of this manager
                            Try
                                Dim ECMC As CustomSubEntityManager(Of CustomSubEntityGallanex)
                                ' The entity manager is looked up by the first word of the
                                ' DataMember; for example "ORDERS Amount" looks up "ORDERS". A
                                ' DataMember without a space is used whole.
                                If col.DataMember.Contains(" ") Then
                                    ECMC = CustomSubEntity.GetEntityManager(HostFramework, col.DataMember.Substring(0, col.DataMember.ToString.IndexOf(" ")))
                                Else
                                    ECMC = CustomSubEntity.GetEntityManager(HostFramework, col.DataMember)
                                End If
                                ' When no manager is found, the column's Tag is left unchanged.
                                If Not ECMC Is Nothing Then
                                    col.Tag = CustomSubEntity.GetFieldDescriptorByANYString(col.DataMember, ECMC)
                                    If Not col.Tag Is Nothing Then
                                        If col.Tag.ACTFieldType = FieldDataType.Memo Then
                                            col.FormatString = "Memo"
                                        End If
                                        If col.Tag.ACTFieldType = FieldDataType.Image Then
                                            col.FormatString = "Picture"
                                            col.ButtonStyle = Janus.Windows.GridEX.ButtonStyle.NoButton
                                            col.BoundMode = ColumnBoundMode.Bound
                                        End If
                                    End If
                                End If
                            Catch ex As Exception
                                LogError.Write(ex, "Load FieldDesriptor into Tags:ParentEntityManager")
                            End Try
                        End If
                    Catch ex As Exception
                        ' Logged per column; the loop continues with the next column.
                        LogError.Write(ex, "Load FieldDesriptor into Tags")
                    End Try
                Next
            End If

        Catch ex As Exception
            ' Catches failures outside the inner handlers, including ones raised before or after
            ' the per-column work.
            LogError.Write(ex, "GridExLoadLayouts:FileStream")
        End Try

    End Sub


End Class
