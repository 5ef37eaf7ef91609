' Provides shared helpers for Act framework custom sub-entities: sorted entity lists and field
' lists for merge-field pickers, conversion of a custom-entity data row value into plain display
' text, modal dialogs for defining entities and editing fields, schema updates to an entity's
' description or display name, and a user pick list kept in step with the database's users. The
' merge-field builders read descriptors from HostFramework.CustomEntities and wrap them as
' ObjectNamed or ObjectMergeField items, and GetTableValue turns stored values into text,
' stripping RTF and HTML. The dialog openers share one fallback: when no preferences object is
' supplied, they build one from the user's documents folder, the workgroup path and the current
' database, then load the available views from it for the form. Schema edits suspend descriptor
' notifications and lock the database before changing anything, then unlock and refresh the field
' schema afterwards.
#Region " Imports "

Imports Act.Framework
Imports Act.Framework.Containers
Imports Act.Framework.Users
Imports Act.Framework.Database
Imports Act.Framework.PickLists
Imports Act.Framework.CustomEntities
Imports Act.Framework.Schema
Imports ACTDiag
Imports Gallanex.Common.Classes.Objects
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes.Impact_Common.Classes.Objects


#End Region


Partial Public Class CustomSubEntity

#Region " GetCustomTableMergeFields "


    '**********************************************************************************
    ' Name          :   GetCustomTableMergeFields
    '
    ' Modified      :   16/11/2017  Eliminate System Folder name
    '
    '**********************************************************************************
    '
    Public Shared Function GetCustomTableMergeFields(ByVal HostFramework As ActFramework) As ArrayList

        ' Any failure while reading descriptors is logged and the function returns Nothing instead
        ' of a list, so callers must allow for a null result.
        Try

            ' Declared as Object, so Add and Sort are late-bound calls on the ArrayList created
            ' below.
            Dim cMergeFields As Object

            cMergeFields = New ArrayList

            ' Built-in entity types are added with identical name and display text; custom
            ' sub-entities get a "Custom-" prefix on the display side only, and the final sort
            ' decides the order the caller sees.
            cMergeFields.Add(New ObjectNamed("Activity", "Activity"))
            cMergeFields.Add(New ObjectNamed("Association", "Association"))
            cMergeFields.Add(New ObjectNamed("Contact", "Contact"))
            cMergeFields.Add(New ObjectNamed("Company", "Company"))

            For Each Descriptor As Act.Framework.CustomEntities.CustomEntityDescriptor In HostFramework.CustomEntities.GetCustomSubEntities
                ' The name is upper-cased before the Contains test, so the match only works if
                ' ACTData.GALLANEX_RELATION_ENTITY_NAME is itself upper case.
                If Not Descriptor.Name.ToUpper.Contains(ACTData.GALLANEX_RELATION_ENTITY_NAME) Then
                    ' The stored name stays the internal descriptor name for later lookups, while
                    ' the display text, e.g. "Custom-Projects" for a display name "Projects",
                    ' marks the entry as custom.
                    cMergeFields.Add(New ObjectNamed(Descriptor.Name, "Custom-" & Descriptor.DisplayName))
                End If
            Next

            cMergeFields.Add(New ObjectNamed("Document", "Document"))
            cMergeFields.Add(New ObjectNamed("Group", "Group"))
            cMergeFields.Add(New ObjectNamed("History", "History"))
            cMergeFields.Add(New ObjectNamed("Note", "Note"))
            cMergeFields.Add(New ObjectNamed("My Record", "My Record"))
            cMergeFields.Add(New ObjectNamed("Opportunity", "Opportunity"))

            ' Sorting with the invariant culture and StringSort keeps the order independent of the
            ' user's regional settings.
            Dim cSortProvider As New ObjectNameSort(Globalization.CultureInfo.InvariantCulture.CompareInfo, Globalization.CompareOptions.StringSort)

            cMergeFields.Sort(cSortProvider)
            Return cMergeFields

        Catch ex As Exception
            LogError.Write(ex, "GetCustomTableMergeFields")
        End Try
        Return Nothing

    End Function
    '
#End Region

#Region " GetChildTableMergeFields"
    '**********************************************************************************
    ' Name          :   GetChildTableMergeFields
    '
    '**********************************************************************************
    '
    Public Shared Function GetChildTableMergeFields(ACTFM As Act.Framework.ActFramework) As ArrayList

        ' Same error contract as GetCustomTableMergeFields: the exception is logged and Nothing is
        ' returned.
        Try
            Dim cMergeFields As Object

            cMergeFields = New ArrayList

            ' Only custom sub-entities are listed here, with no built-in entity types, and the
            ' same relation-entity exclusion as the table list.
            For Each Descriptor As Act.Framework.CustomEntities.CustomEntityDescriptor In ACTFM.CustomEntities.GetCustomSubEntities
                If Not Descriptor.Name.ToUpper.Contains(ACTData.GALLANEX_RELATION_ENTITY_NAME) Then
                    ' Unlike GetCustomTableMergeFields, the stored name goes through
                    ' Strings.ProperCase first, so the two lists can hold different name text for
                    ' the same entity.
                    cMergeFields.Add(New ObjectNamed(Strings.ProperCase(Descriptor.Name), "Custom-" & Descriptor.DisplayName))
                End If
            Next


            Dim cSortProvider As New ObjectNameSort(Globalization.CultureInfo.InvariantCulture.CompareInfo, Globalization.CompareOptions.StringSort)

            cMergeFields.Sort(cSortProvider)
            Return cMergeFields

        Catch ex As Exception
            LogError.Write(ex, "GetChildTableMergeFields")
        End Try
        Return Nothing

    End Function
    '
#End Region

#Region " GetCustomMergeFields ( 2 Overloads )"

    '**********************************************************************************
    ' Name          :   GetCustomMergeFields
    '
    ' Notes         :   public function is to support older versions of the toolkit.
    '
    '**********************************************************************************
    '
    Public Overloads Shared Function GetCustomMergeFields(ByVal HostFramework As Act.Framework.ActFramework, ByVal lShowColumnNames As Boolean, ByVal sEntityName As String) As ArrayList
        Try
            ' Only reorders the arguments for the second overload; any exception from it reaches
            ' the caller.
            Return GetCustomMergeFields(lShowColumnNames, sEntityName, HostFramework)
        Catch ex As Exception
            Throw ex
        End Try

    End Function
    '
    ''' <summary> Get Merge Fields </summary>
    ''' <param name="lShowColumnNames"></param>
    ''' <param name="sEntityName"></param>
    ''' <returns></returns>
    Public Overloads Shared Function GetCustomMergeFields(lShowColumnNames As Boolean, sEntityName As String, ACTFM As Act.Framework.ActFramework) As ArrayList

        Try

            Dim CurrentDescriptorEntity As CustomEntityDescriptor
            ' An unknown entity name raises a dedicated exception rather than returning an empty
            ' list, so callers can tell an unknown entity apart from an entity with no fields.
            CurrentDescriptorEntity = ACTFM.CustomEntities.GetCustomEntityDescriptor(sEntityName)
            If CurrentDescriptorEntity Is Nothing Then

                Throw New ExceptionCustom.ACTEntityDescriptorIsNull("Entity name was not found:" & sEntityName)

            End If

            Dim CursubEntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
            ' The sub-entity manager is typed to this project's sub-entity class; a null manager
            ' is turned into its own exception below.
            CursubEntityManager = ACTFM.CustomEntities.GetSubEntityManager(Of CustomSubEntityGallanex)(CurrentDescriptorEntity)

            If CursubEntityManager Is Nothing Then

                Throw New ExceptionCustom.ACTEntityManagerIsNull("Entity manager was not found:" & sEntityName)

            End If

            Dim cMergeFields As Object = New ArrayList

            ' Items keep the order in which the manager returns its field descriptors; unlike the
            ' entity lists, this list is not sorted.
            For Each Descriptor As CustomEntityFieldDescriptor In CursubEntityManager.GetCustomEntityFieldDescriptors()


                ' Descriptors without a display name are skipped, so they are never offered as
                ' merge fields.
                If Descriptor.DisplayName IsNot Nothing Then

                    ' Only the display text differs between the branches; key, column, display
                    ' name, alias and table are passed the same way. For DisplayName "Due Date",
                    ' TableName "TBL_TASK" and ColumnName "DUEDATE", column-name mode shows "Due
                    ' Date [TBL_TASK.DUEDATE]" and the other mode shows "Due Date".
                    If lShowColumnNames Then

                        ' If User wants to fins by ColumnName, then we populate it with TableName.ColumnName

                        cMergeFields.Add(New ObjectMergeField(Descriptor.ColumnName, Descriptor.DisplayName & " [" & Descriptor.TableName & "." & Descriptor.ColumnName & "]", Descriptor.ColumnName, Descriptor.DisplayName, Descriptor.Alias, Descriptor.TableName))

                    Else

                        ' If User wants to find using the fieldname, then we will use FieldNames for searches.

                        cMergeFields.Add(New ObjectMergeField(Descriptor.ColumnName, Descriptor.DisplayName, Descriptor.ColumnName, Descriptor.DisplayName, Descriptor.Alias, Descriptor.TableName))

                    End If

                End If

            Next

            Return cMergeFields

        Catch ex As Exception
            Throw ex
        End Try

    End Function
    '
#End Region


    '**********************************************************************************
    ' Name          :   GetTableValue
    '
    ' Description   :   Return table dictionary value
    '
    ' Arguments     :   Fieldname, Custom Entity Datarow.  Not used for ACT fields
    '
    ' Output        :   String
    ' Modifications :   1 Sep 2017

    Public Shared Function GetTableValue(ByVal FieldName As String, ByVal cCurrentEntityDataRow As DataRow, ByVal sEmptyReturnStringValue As String) As String

        ' Any exception not handled inside a per-type block, such as FieldName not being a column
        ' of the row's table, is replaced by an ACTFieldNotFound exception, so the original cause
        ' does not reach the caller.
        Try

            Dim sValue As String = String.Empty
            Dim strValue As String = Nothing
            Dim DateValue As Date = Nothing
            Dim intValue As Integer = Nothing
            Dim boolValue As Boolean = Nothing

            ' The branch is chosen from the column's declared .NET type name, not from the runtime
            ' type of the stored value.
            Select Case cCurrentEntityDataRow.Table.Columns(FieldName).DataType.ToString
                Case "System.String"

                    ' If the cast throws, the error is swallowed and sValue stays empty, so the
                    ' caller's placeholder is returned below.
                    Try
                        strValue = CType(cCurrentEntityDataRow(FieldName), String)

                        ' A Nothing or empty string leaves sValue empty; strValue itself is not
                        ' used afterwards.
                        If strValue = Nothing Then
                            strValue = ""
                        Else
                            sValue = strValue
                        End If

                    Catch ex As Exception

                    End Try
                Case "System.Int32"
                    sValue = cCurrentEntityDataRow(FieldName).ToString
                Case "System.Int16"
                    sValue = cCurrentEntityDataRow(FieldName).ToString
                Case "System.Int64"
                    sValue = cCurrentEntityDataRow(FieldName).ToString
                Case "System.Decimal"
                    ' This raw text is kept only if the typed conversion below throws; otherwise
                    ' it is overwritten.
                    sValue = cCurrentEntityDataRow(FieldName).ToString

                    Try
                        Dim decValue As Decimal = CType(cCurrentEntityDataRow(FieldName), Decimal)

                        ' Zero counts as no value: 0 becomes empty and then the placeholder, while
                        ' 12.5 is formatted with the current culture's currency format, for
                        ' example "$12.50" under en-US.
                        If decValue = 0 Then
                            sValue = ""
                        Else
                            sValue = decValue.ToString("c")
                        End If

                    Catch ex As Exception

                    End Try

                Case "System.DateTime"

                    Try
                        DateValue = CDate(cCurrentEntityDataRow(FieldName))

                        ' Comparing a Date with Nothing tests for Date.MinValue, so an unset date
                        ' yields the placeholder; other dates use the current culture's long date
                        ' pattern.
                        If DateValue = Nothing Then
                            sValue = ""
                        Else
                            sValue = DateValue.ToLongDateString
                        End If

                    Catch ex As Exception

                    End Try

                Case "System.Boolean"

                    Try
                        boolValue = CType(cCurrentEntityDataRow(FieldName), Boolean)

                        ' Comparing a Boolean with Nothing tests for False, so the result is
                        ' "False" or "True" and never the placeholder unless the cast fails.
                        If boolValue = Nothing Then
                            sValue = "False"
                        Else
                            sValue = boolValue.ToString
                        End If

                    Catch ex As Exception

                    End Try


                Case "System.Byte"
                    sValue = cCurrentEntityDataRow(FieldName).ToString
                Case "System.Guid"
                    sValue = cCurrentEntityDataRow(FieldName).ToString
                Case "System.Object"
                    sValue = cCurrentEntityDataRow(FieldName).ToString
                ' Any other column type, for example Double or Single, is logged with its type
                ' name and yields the placeholder rather than an error.
                Case Else
                    Dim sError As String = "GetTableValue: " & cCurrentEntityDataRow.Table.Columns(FieldName).DataType.ToString & " unknown data type"
                    LogError.Write(New Exception(sError), sError)

            End Select

            ' Substituting the placeholder before the markup checks means a placeholder that
            ' itself holds RTF or HTML is converted too.
            If sValue = String.Empty Then
                sValue = sEmptyReturnStringValue
            End If

            ' Values of four characters or fewer cannot carry the markers tested below and are
            ' returned unchanged.
            If sValue.Length > 4 Then


                ' Check to see if dictionary field content is not just plain text

                If sValue.StartsWith("{\rtf") Then

                    ' Convert Contect

                    Using rtfTempBox As New RichTextBox
                    ' Loading the RTF into a RichTextBox that is never displayed and reading Text
                    ' back strips all formatting; the Using block disposes the control.
                    rtfTempBox.Rtf = sValue

                    sValue = rtfTempBox.Text
                    End Using

                ElseIf sValue.StartsWith("<!DOCTYPE html") Then

                    ' HTML is recognised only by a leading "<!DOCTYPE html" declaration, compared
                    ' case-sensitively; text merely containing a closing span tag goes to the next
                    ' branch instead.
                    sValue = RTF.ConvertHTMLtoTXT(sValue)

                ElseIf sValue.ToString.Contains("</span>") Then

                    sValue = RTF.ConvertSpantoTXT(sValue)

                Else

                    sValue = sValue

                End If

            End If


            ' A second check covers conversions that produce empty text, such as RTF with no
            ' visible characters.
            If sValue = String.Empty Then
                sValue = sEmptyReturnStringValue
            End If

            Return sValue

        Catch ex As Exception

            Throw New ExceptionCustom.ACTFieldNotFound("ACT field was not found: ", FieldName, "CUST_Entity")

        End Try

    End Function
    '
    '
    Public Shared Sub OpenCustomEntityManager(ByVal HostApplication As Object, ByVal HostFrameWork As ActFramework, ByVal lShowWizard As Boolean, Optional ByVal Preferences_Toolkit As Preferences_Impact = Nothing)

        Try

            ' When lShowWizard is False the method does nothing.
            If lShowWizard Then

                If Preferences_Toolkit Is Nothing Then
                    ' Fallback preferences are built from the user's documents folder, the
                    ' workgroup path and the current database; the same construction is repeated
                    ' in the other entry points below.
                    Preferences_Toolkit = New Preferences_Impact(Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\\Gallanex Impact V11\Gallanex.UI.Toolkit\", HostFrameWork.SupplementalFileManager.Workgroup.Path.ToString(), HostFrameWork.CurrentDatabase)
                End If

                Dim cAvailViews As New ModuleOptions.AvailViewsDataTable()
                ' The available views loaded from the preferences are passed on to whichever path
                ' is taken next.
                cAvailViews = Preferences_Toolkit.LoadModulesDataSet(HostFrameWork)

                Dim cSelectTemplate As New frmEntityTemplates
                ' Cancelling the template dialog leaves the database untouched.
                If cSelectTemplate.ShowDialog() = Windows.Forms.DialogResult.OK Then

                    ' The "DEMO_DATA" location loads demo data through DataSchema.addDemoData; any
                    ' other location opens the define dialog with both template name and location
                    ' set, which turns on auto-generation there.
                    If cSelectTemplate.TemplateLocation = "DEMO_DATA" Then
                        DataSchema.addDemoData(HostFrameWork, HostApplication, cSelectTemplate.TemplateName, True, Preferences_Toolkit.CurrentDatabaseFolder, cAvailViews)
                    Else

                        OpenDefineEntityGallanex(HostApplication, HostFrameWork, Nothing, cSelectTemplate.TemplateName, cSelectTemplate.TemplateLocation, Preferences_Toolkit)
                    End If

                End If
            End If
            '
        Catch ex As Exception
            ' Errors are only logged; the caller gets no indication of failure.
            LogError.Write(ex, "OpenCustomEntityManager")
        End Try

    End Sub

    ''' <summary>
    ''' Preferences arrive as Object here and are passed on to OpenDefineEntityGallanex, whose
    ''' parameter is typed Preferences_Impact.
    ''' </summary>
    Public Shared Sub OpenCustomEntityManager(ByVal HostApplication As Object, ByVal HostFrameWork As ActFramework, ByVal Preferences_Toolkit As Object)
        ' Legacy Procedure
        Try

            If Preferences_Toolkit Is Nothing Then
                Preferences_Toolkit = New Preferences_Impact(Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\\Gallanex Impact V11\Gallanex.UI.Toolkit\", HostFrameWork.SupplementalFileManager.Workgroup.Path.ToString(), HostFrameWork.CurrentDatabase)
            End If


            ' With no custom sub-entities the define dialog opens with no entity; otherwise it
            ' opens on the first sub-entity the framework returns.
            If HostFrameWork.CustomEntities.GetCustomSubEntities.Length = 0 Then

                OpenDefineEntityGallanex(HostApplication, HostFrameWork, Nothing, Nothing, Nothing, Preferences_Toolkit)

            Else

                OpenDefineEntityGallanex(HostApplication, HostFrameWork, HostFrameWork.CustomEntities.GetCustomSubEntities()(0).Name, Nothing, Nothing, Preferences_Toolkit)

            End If

            '
        Catch ex As Exception
            LogError.Write(ex, "OpenCustomEntityManager")
        End Try

    End Sub
    '
    Public Shared Sub OpenDefineEntityGallanex(ByVal HostApplication As Object, ByVal HostFrameWork As Act.Framework.ActFramework, ByVal sEntityName As String, ByVal sTemplateName As String, ByVal sTemplateNameandPath As String, ByVal Preferences_Toolkit As Preferences_Impact)

        Try


            If Preferences_Toolkit Is Nothing Then
                Preferences_Toolkit = New Preferences_Impact(Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\\Gallanex Impact V11\Gallanex.UI.Toolkit\", HostFrameWork.SupplementalFileManager.Workgroup.Path.ToString(), HostFrameWork.CurrentDatabase)
            End If


            Dim cAvailViews As New ModuleOptions.AvailViewsDataTable()
            cAvailViews = Preferences_Toolkit.LoadModulesDataSet(HostFrameWork)



            ' The define dialog is offered only when ACTData.CanUserModifyDatabase allows it;
            ' otherwise the user gets a message explaining why.
            If ACTData.CanUserModifyDatabase(HostFrameWork) Then

                Dim cDescriptor As CustomEntityDescriptor = Nothing
                If sEntityName IsNot Nothing Then
                    ' A failed lookup is ignored, so an unknown entity name opens the dialog with
                    ' no descriptor, as if no name were given.
                    Try
                        cDescriptor = GetCustomEntityDescriptor(HostFrameWork, sEntityName)

                    Catch ex As Exception
                    End Try
                End If
                Dim lAutoGenerate As Boolean = False

                ' In Visual Basic a string compared with Nothing is compared with the empty
                ' string, so auto-generation is on only when both template name and path are
                ' non-empty.
                If sTemplateName <> Nothing And sTemplateNameandPath <> Nothing Then
                    lAutoGenerate = True
                End If


                ' The form is shown modally and disposed by the Using block once it closes.
                Using EntityDefineFrm As New frmEntityDefine(HostApplication, HostFrameWork, cDescriptor, cAvailViews, sTemplateName, sTemplateNameandPath, lAutoGenerate, Preferences_Toolkit, True)


                    EntityDefineFrm.ShowDialog()
                End Using

            Else
                ' A subscriber database gets an information message about being remote; any other
                ' denial is reported as lacking privileges.
                If HostFrameWork.ActDatabase.IsSubscriber = True Then
                    MessageBox.Show("You cannot make changes to a remote database .", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    MessageBox.Show("You do not have privileges to make changes to the database .", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If


                Exit Sub
            End If

        Catch ex As Exception
            LogError.Write(ex, "CustomEntityManager")
        End Try

    End Sub

    Public Shared Function UpdateDescription(ByVal HostFramework As Act.Framework.ActFramework, ByVal Descriptor As Act.Framework.CustomEntities.CustomEntityDescriptor, ByVal sDescription As String) As Act.Framework.CustomEntities.CustomEntityDescriptor

        Try

            ' Notifications are suspended before locking so descriptor listeners are not triggered
            ' mid-change; the Finally below resumes them whether the update succeeds or fails.
            Act.Framework.Database.DescriptorBaseManager.SuspendNotification()
            HostFramework.Database.LockDatabase(Act.Framework.DatabaseLockReason.Schema)
            Try
                HostFramework.CustomEntities.UpdateCustomEntityDescription(Descriptor, sDescription)
            Catch
                HostFramework.Database.UnlockDatabase()
                Throw
            Finally
                Act.Framework.Database.DescriptorBaseManager.ResumeNotification()
            End Try


            ' Errors from unlocking or refreshing the schema are swallowed, so the caller sees
            ' success once the description itself has been written.
            Try
                ' Make shure database is unlocked

                HostFramework.Database.UnlockDatabase()
                HostFramework.Fields.RefreshSchema()

            Catch ex As Exception

            End Try


            ' The descriptor object passed in is returned as is; no fresh descriptor is fetched
            ' after the schema refresh.
            Return Descriptor

        Catch ex As Exception
            Throw

        End Try

    End Function
    '
    Public Shared Function UpdateDisplayName(ByVal HostFramework As Act.Framework.ActFramework, ByVal Descriptor As Act.Framework.CustomEntities.CustomEntityDescriptor, ByVal sDisplayname As String) As Act.Framework.CustomEntities.CustomEntityDescriptor

        Try

            ' Follows the same suspend, lock, update, resume, unlock and refresh sequence as
            ' UpdateDescription, with the same error handling.
            Act.Framework.Database.DescriptorBaseManager.SuspendNotification()
            HostFramework.Database.LockDatabase(Act.Framework.DatabaseLockReason.Schema)
            Try
                HostFramework.CustomEntities.UpdateCustomEntityDisplayName(Descriptor, sDisplayname)
            Catch
                HostFramework.Database.UnlockDatabase()
                Throw
            Finally
                Act.Framework.Database.DescriptorBaseManager.ResumeNotification()
            End Try

            Try
                ' Make shure database is unlocked


                HostFramework.Database.UnlockDatabase()
                HostFramework.Fields.RefreshSchema()


            Catch ex As Exception

            End Try


            ' As in UpdateDescription, the caller's own descriptor instance is handed back.
            Return Descriptor

        Catch ex As Exception
            Throw

        End Try
    End Function
    '
    '
    Public Shared Function SubEntityFieldEdit(ByVal HostFramework As Act.Framework.ActFramework, ByVal cFieldDescriptor As Act.Framework.Database.FieldDescriptor, ByVal cEntityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor) As System.Windows.Forms.DialogResult

        Try

            ' A null field descriptor is reported to the user and returned as Cancel, the same
            ' result as a user cancelling the form.
            If cFieldDescriptor Is Nothing Then
                MessageBox.Show("Could not edit the field in the current database: " & HostFramework.CurrentDatabase & ControlChars.Cr & ControlChars.Cr & "It could be a system field, if not please rebuilds the database schema using the ACTDiag.exe tool.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return DialogResult.Cancel
            End If

            Dim cSubEntityFieldEditForm As New frmSubEntityFieldsGallanex(HostFramework, cEntityDescriptor, cFieldDescriptor)
            Return cSubEntityFieldEditForm.ShowDialog
        Catch ex As Exception
            LogError.Write(ex, "UpdateFieldDescription")
        End Try
        ' Reached only after a logged exception; None lets callers tell an error apart from
        ' Cancel.
        Return DialogResult.None

    End Function
    '
    '
    Public Shared Function SubEntityFieldSecurity(ByVal HostFramework As Act.Framework.ActFramework, ByVal cFieldDescriptor As Act.Framework.Database.FieldDescriptor) As System.Windows.Forms.DialogResult

        Try

            If cFieldDescriptor Is Nothing Then
                MessageBox.Show("Could not edit the field in the current database: " & HostFramework.CurrentDatabase & ControlChars.Cr & ControlChars.Cr & "It could be a system field, if not please rebuilds the database schema using the ACTDiag.exe tool.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return DialogResult.Cancel
            End If

            ' A new FieldDescriptorManager is built for the framework and handed to the security
            ' form together with the field descriptor.
            Dim cFieldDescriptorManager As New Act.Framework.Database.FieldDescriptorManager(HostFramework)

            Dim cSubEntityFieldEditForm As New frmSubEntityFieldsSecurityGallanex(HostFramework, cFieldDescriptorManager, cFieldDescriptor)
            Return cSubEntityFieldEditForm.ShowDialog
        Catch ex As Exception
            LogError.Write(ex, "SubEntityFieldSecurity")
        End Try
        ' As in SubEntityFieldEdit, None marks a logged failure and Cancel a null descriptor.
        Return DialogResult.None

    End Function
    ''' <summary>
    ''' The host application argument is ignored; the call is forwarded to the single-argument
    ''' overload.
    ''' </summary>
    Public Shared Sub CreateDefaultPickLists(HostApplication As Object, HostFramework As Act.Framework.ActFramework)
        CreateDefaultPickLists(HostFramework)
    End Sub

    '
    Public Shared Sub CreateDefaultPickLists(ByVal HostFramework As Act.Framework.ActFramework)

        ' There is no Try block here, so framework errors from reading, creating or saving the
        ' pick list reach the caller.
        Dim cPickList As PickList

        cPickList = HostFramework.PickLists.GetPickList("Employees/User")
        ' Create department pick list if it doesnt exist

        If cPickList Is Nothing Then

            ' The new user-type list gets one item per framework user, with the display name as
            ' both item values, and is saved once after all items are added.
            cPickList = HostFramework.PickLists.CreatePickList(PickListType.UserList, "Employees/User", "Employees/User", False, False)

            ' Add default users into list

            For Each CurrentUser In HostFramework.Users.Users

                cPickList.Items.Add(New PickListItem(CurrentUser.DisplayName, CurrentUser.DisplayName))

            Next

            HostFramework.PickLists.UpdatePickList(cPickList)

        Else
            'Update Pick List .

            If cPickList.Items.Count <> HostFramework.Users.Users.GetLength(0) And Not HostFramework.ActDatabase.IsSubscriber Then

                ' Rebuilding happens only when the item count differs from the number of users and
                ' the database is not a subscriber: 5 items and 6 users means clearing and
                ' refilling with 6 items, but 6 items whose names differ from the 6 current users
                ' are left as they are.
                cPickList.Items.Clear()


                For Each CurrentUser In HostFramework.Users.Users
                    ' A user whose item cannot be added is skipped, so one failure does not stop
                    ' the rest of the list being rebuilt and saved.
                    Try
                        cPickList.Items.Add(New PickListItem(CurrentUser.DisplayName, CurrentUser.DisplayName))
                    Catch ex As Exception
                    End Try
                Next

                ' Saving happens only on the rebuild path; when the counts match, nothing is
                ' written.
                HostFramework.PickLists.UpdatePickList(cPickList)

            End If
        End If

    End Sub


End Class
