' Shared helpers around Act.Framework custom sub-entities: they build sorted name lists and field
' lists for merge-field pickers, turn a DataRow column into display text, open the entity,
' template and field dialogs, apply description and display-name changes to the schema, and keep
' the "Employees/User" pick list matched to the database users. No state is shared between the
' methods; each one takes the framework it works on as an argument. The two schema updates follow
' a fixed order: suspend descriptor notifications, lock the database, apply the change, resume
' notifications, unlock, then refresh the schema. The table-list builders and dialog openers log
' exceptions and return Nothing or a default, while the field-list and value methods throw.
Imports Act.Framework
Imports Act.Framework.Utility
Imports System.Windows.Forms
Imports Act.Framework.CustomEntities
Imports Gallanex.Common.Classes.ExceptionCustom

Partial Public Class CustomSubEntity

    ''' <summary>
    ''' Builds the table list: fixed built-in names plus one entry per custom sub-entity, then sorts
    ''' everything together. Each custom entry keeps the entity Name as its value and shows
    ''' "Custom-" plus the DisplayName. Any failure is logged and Nothing is returned, so callers
    ''' must handle Nothing as well as a list.
    ''' </summary>
    Public Shared Function GetCustomTableMergeFields(ByVal HostFramework As ActFramework) As ArrayList

        Try
            ' r is typed As Object, so the Add and Sort calls are late bound and only compile with
            ' Option Strict Off.
            Dim r As Object = New ArrayList()
            r.Add(New Gallanex.Common.Classes.Objects.ObjectNamed("Activity", "Activity"))
            r.Add(New Gallanex.Common.Classes.Objects.ObjectNamed("Association", "Association"))
            r.Add(New Gallanex.Common.Classes.Objects.ObjectNamed("Contact", "Contact"))
            r.Add(New Gallanex.Common.Classes.Objects.ObjectNamed("Company", "Company"))
            ' Entities whose upper-cased Name contains the relation-entity constant are skipped.
            ' Because only the name is upper-cased, the test can match only if that constant is
            ' itself upper case.
            For Each item As Act.Framework.CustomEntities.CustomEntityDescriptor In HostFramework.CustomEntities.GetCustomSubEntities

                'exlude the relationship table
                If item.Name.ToUpper.Contains(ACTData.GALLANEX_RELATION_ENTITY_NAME) Then Continue For
                ' For example, an entity whose DisplayName is "Projects" is listed as
                ' "Custom-Projects".
                r.Add(New Gallanex.Common.Classes.Objects.ObjectNamed(item.Name, "Custom-" & item.DisplayName))

            Next
            r.Add(New Gallanex.Common.Classes.Objects.ObjectNamed("Document", "Document"))
            r.Add(New Gallanex.Common.Classes.Objects.ObjectNamed("Group", "Group"))

            r.Add(New Gallanex.Common.Classes.Objects.ObjectNamed("History", "History"))

            r.Add(New Gallanex.Common.Classes.Objects.ObjectNamed("Note", "Note"))
            r.Add(New Gallanex.Common.Classes.Objects.ObjectNamed("My Record", "My Record"))
            r.Add(New Gallanex.Common.Classes.Objects.ObjectNamed("Opportunity", "Opportunity"))

            ' Sorting happens after all adds, so the custom entries end up interleaved with the
            ' built-in names rather than grouped between Company and Document. The comparer uses
            ' an invariant-culture string sort, so the order is the same on every machine locale.
            Dim ObjectNameSort As New Gallanex.Common.Classes.Objects.ObjectNameSort(System.Globalization.CultureInfo.InvariantCulture.CompareInfo, System.Globalization.CompareOptions.StringSort)
            r.Sort(ObjectNameSort)

            Return r

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "GetCustomTableMergeFields")

        End Try

        ' Reached only after an exception has been logged above.
        Return Nothing

    End Function


    ''' <summary>
    ''' Same as GetCustomTableMergeFields but lists only the custom sub-entities, with no built-in
    ''' tables, and passes each Name through ProperCase before storing it. Failures are logged and
    ''' Nothing is returned.
    ''' </summary>
    Public Shared Function GetChildTableMergeFields(ByVal ACTFM As ActFramework) As ArrayList

        Try
            Dim r As Object = New ArrayList()

            For Each item As Act.Framework.CustomEntities.CustomEntityDescriptor In ACTFM.CustomEntities.GetCustomSubEntities

                'exlude the relationship table
                If item.Name.ToUpper.Contains(ACTData.GALLANEX_RELATION_ENTITY_NAME) Then Continue For
                r.Add(New Gallanex.Common.Classes.Objects.ObjectNamed(Gallanex.Common.Utilities.Strings.ProperCase(item.Name), "Custom-" & item.DisplayName))

            Next

            Dim ObjectNameSort As New Gallanex.Common.Classes.Objects.ObjectNameSort(System.Globalization.CultureInfo.InvariantCulture.CompareInfo, System.Globalization.CompareOptions.StringSort)
            r.Sort(ObjectNameSort)

            Return r

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "GetChildTableMergeFields")

        End Try

        Return Nothing

    End Function


    ''' <summary>
    ''' Forwards to the overload that takes the framework last; any exception goes on to the caller.
    ''' </summary>
    Public Shared Function GetCustomMergeFields(ByVal HostFramework As ActFramework, ByVal lShowColumnNames As Boolean, ByVal sEntityName As String) As ArrayList

        Try
            Return GetCustomMergeFields(lShowColumnNames, sEntityName, HostFramework)
        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Resolves the entity by name, gets its typed sub-entity manager and turns each field
    ''' descriptor into an ObjectMergeField. A missing descriptor or manager raises its own custom
    ''' exception. Unlike the table-list builders, every failure propagates to the caller.
    ''' </summary>
    Public Shared Function GetCustomMergeFields(ByVal lShowColumnNames As Boolean, ByVal sEntityName As String, ByVal ACTFM As ActFramework) As ArrayList

        Try

            'get descriptor
            Dim cEntityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor = ACTFM.CustomEntities.GetCustomEntityDescriptor(sEntityName)
            If cEntityDescriptor Is Nothing Then
                Throw New Gallanex.Common.Classes.ExceptionCustom.ACTEntityDescriptorIsNull("Entity name was not found:" & sEntityName)
            End If

            'get class
            Dim sc As Act.Framework.CustomEntities.CustomSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex) = ACTFM.CustomEntities.GetSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex)(cEntityDescriptor)
            If sc Is Nothing Then
                Throw New Gallanex.Common.Classes.ExceptionCustom.ACTEntityManagerIsNull("Entity manager was not found:" & sEntityName)
            End If

            'get and set entity details
            Dim alSubEntityFields As Object = New ArrayList

            Dim cEntityFieldDescriptor As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
            For Each cEntityFieldDescriptor In sc.GetCustomEntityFieldDescriptors

                ' Fields with no DisplayName are left out of the list entirely.
                If Not cEntityFieldDescriptor.DisplayName Is Nothing Then
                    If lShowColumnNames Then
                        ' With column names shown, the display text gains the qualified column.
                        ' For example, DisplayName "Start Date", table "CUST_X" and column
                        ' "STARTDATE" give "Start Date [CUST_X.STARTDATE]".
                        alSubEntityFields.Add(New Gallanex.Common.Classes.Objects.ObjectMergeField(cEntityFieldDescriptor.ColumnName, cEntityFieldDescriptor.DisplayName & " [" & cEntityFieldDescriptor.TableName + "." + cEntityFieldDescriptor.ColumnName & "]", cEntityFieldDescriptor.ColumnName, cEntityFieldDescriptor.DisplayName, cEntityFieldDescriptor.Alias, cEntityFieldDescriptor.TableName))
                    Else
                        alSubEntityFields.Add(New Gallanex.Common.Classes.Objects.ObjectMergeField(cEntityFieldDescriptor.ColumnName, cEntityFieldDescriptor.DisplayName, cEntityFieldDescriptor.ColumnName, cEntityFieldDescriptor.DisplayName, cEntityFieldDescriptor.Alias, cEntityFieldDescriptor.TableName))
                    End If
                End If
            Next

            'this method loops through descriptors
            Return CType(alSubEntityFields, ArrayList)

        Catch ex As Exception
            Throw ex

        End Try


    End Function

    ''' <summary>
    ''' Picks a formatting rule from the column's DataType full name, then applies
    ''' sEmptyReturnStringValue when the result is empty and reduces RTF text to plain text. Any
    ''' exception, including an unknown FieldName, surfaces as ACTFieldNotFound.
    ''' </summary>
    Public Shared Function GetTableValue(ByVal FieldName As String, ByVal cCurrentEntityDataRow As DataRow, ByVal sEmptyReturnStringValue As String) As String
        Dim r_sVal As String = String.Empty
        Dim lVal As Boolean
        Dim dVal As DateTime
        Dim iVal As Integer
        Dim str As String

        Try

            ' DataColumnCollection returns Nothing for an unknown column name, so .DataType throws
            ' here and the outer Catch turns that into ACTFieldNotFound.
            Dim sDataType As String = cCurrentEntityDataRow.Table.Columns(FieldName).DataType.ToString
            If sDataType = "System.String" Then
                Try
                    ' A cast that fails, such as from DBNull, is swallowed and leaves r_sVal
                    ' empty.
                    str = CType(cCurrentEntityDataRow(FieldName), String)
                    ' In VB, comparing a String with Nothing is also true for "", so both null and
                    ' empty strings leave r_sVal empty.
                    If str = Nothing Then str = "" Else r_sVal = str
                Catch
                End Try
            ElseIf sDataType = "System.Int32" Then
                ' The integer, byte, Guid and Object branches use ToString directly.
                ' DBNull.ToString returns an empty string, so null values fall through to the
                ' empty-value substitution below.
                r_sVal = cCurrentEntityDataRow(FieldName).ToString
            ElseIf sDataType = "System.Int16" Then
                r_sVal = cCurrentEntityDataRow(FieldName).ToString
            ElseIf sDataType = "System.Int64" Then
                r_sVal = cCurrentEntityDataRow(FieldName).ToString
            ElseIf sDataType = "System.Int64" Then
                r_sVal = cCurrentEntityDataRow(FieldName).ToString
            ElseIf sDataType = "System.Decimal" Then
                ' The raw text is set first and kept only if the cast below fails. Zero becomes
                ' empty, so it is replaced by the empty value. Other amounts use the current
                ' culture's currency format, for example 1234.5 gives "$1,234.50" under en-US.
                r_sVal = cCurrentEntityDataRow(FieldName).ToString
                Try
                    Dim decVal As Decimal = CType(cCurrentEntityDataRow(FieldName), Decimal)
                    If decVal = 0 Then r_sVal = "" Else r_sVal = decVal.ToString("c")
                Catch
                End Try

            ElseIf sDataType = "System.DateTime" Then
                ' A DBNull date makes the cast throw inside the inner Try, so a null date gives
                ' the empty value.
                Try
                    dVal = CType(cCurrentEntityDataRow(FieldName), DateTime)
                    ' Comparing a DateTime with Nothing tests for DateTime.MinValue, so that date
                    ' also gives the empty value. Other dates use the current culture's long date
                    ' format.
                    If dVal = Nothing Then r_sVal = "" Else r_sVal = dVal.ToLongDateString
                Catch
                End Try
            ElseIf sDataType = "System.Boolean" Then
                Try
                    lVal = CType(cCurrentEntityDataRow(FieldName), Boolean)
                    ' Both branches produce the same text as Boolean.ToString, "False" or "True".
                    ' Only a failed cast, such as from DBNull, leaves the value empty.
                    If lVal = False Then r_sVal = "False" Else r_sVal = lVal.ToString
                Catch
                End Try
            ElseIf sDataType = "System.Byte" Then
                r_sVal = cCurrentEntityDataRow(FieldName).ToString
            ElseIf sDataType = "System.Guid" Then
                r_sVal = cCurrentEntityDataRow(FieldName).ToString
            ElseIf sDataType = "System.Object" Then
                r_sVal = cCurrentEntityDataRow(FieldName).ToString
            Else
                ' An unsupported type is logged rather than thrown, and the empty result then
                ' becomes sEmptyReturnStringValue.
                Dim msg As String = "GetTableValue: " & cCurrentEntityDataRow.Table.Columns(FieldName).DataType.ToString & " unknown data type"
                Gallanex.Common.Utilities.LogError.Write(New Exception(msg), msg)
            End If

            ' The substitution runs before the RTF check, so a default value that itself starts
            ' with "{\rtf" is also converted.
            If r_sVal = String.Empty Then r_sVal = sEmptyReturnStringValue

            ' Five characters is the length of the "{\rtf" prefix, so shorter strings cannot be
            ' RTF and skip the check.
            If r_sVal.Length >= 5 Then
                If r_sVal.StartsWith("{\rtf") Then
                    ' if this is a RTF formatted string we need a rich text box to get the plain text from it.  

                    'the font is automactially formatted here
                    Using rtb As New System.Windows.Forms.RichTextBox
                    ' Assigning Rtf makes the control parse the markup, and Text then returns only
                    ' the plain characters. The Using block disposes the control afterwards.
                    rtb.Rtf = r_sVal
                    r_sVal = rtb.Text
                    End Using
                Else
                    r_sVal = r_sVal
                End If
            End If

            ' Applied a second time because RTF that contains no text comes back as an empty
            ' string.
            If r_sVal = String.Empty Then r_sVal = sEmptyReturnStringValue

            Return r_sVal

        Catch ex As Exception

            ' Every failure in this method, whatever its cause, is reported as this
            ' field-not-found exception tagged "CUST_Entity".
            Throw New Gallanex.Common.Classes.ExceptionCustom.ACTFieldNotFound("ACT field was not found: ", FieldName, "CUST_Entity")
        End Try

    End Function

    ''' <summary>
    ''' Does nothing unless lShowWizard is True. Otherwise it makes sure a Preferences_Impact
    ''' exists, loads the module views and shows the template picker. On OK, the marker location
    ''' "DEMO_DATA" loads demo data, and any other location opens the entity definition dialog for
    ''' that template with no entity preselected. Errors are logged, not thrown.
    ''' </summary>
    Public Shared Sub OpenCustomEntityManager(ByVal HostApplication As Object, ByVal HostFrameWork As ActFramework, ByVal lShowWizard As Boolean, ByVal Preferences_Toolkit As Preferences_Impact)

        Try

            If lShowWizard Then
                'If we are not passed the toolkit opject from the preferences form.
                If Preferences_Toolkit Is Nothing Then
                    Preferences_Toolkit = New Preferences_Impact(System.Environment.GetFolderPath(System.Environment.SpecialFolder.Personal) & "\\Gallanex Impact V5\Gallanex.UI.Toolkit\", HostFrameWork.SupplementalFileManager.Workgroup.Path.ToString, HostFrameWork.CurrentDatabase)
                End If

                Dim cmoddatset As New ModuleOptions.AvailViewsDataTable()
                cmoddatset = Preferences_Toolkit.LoadModulesDataSet(HostFrameWork)

                Dim frmtemplate As New frmEntityTemplates
                If frmtemplate.ShowDialog = DialogResult.OK Then

                    If frmtemplate.TemplateLocation = "DEMO_DATA" Then

                        DataSchema.addDemoData(HostFrameWork, HostApplication, frmtemplate.TemplateName, True, Preferences_Toolkit.CurrentDatabaseFolder, cmoddatset)

                    Else

                        OpenDefineEntityGallanex(HostApplication, HostFrameWork, Nothing, frmtemplate.TemplateName, frmtemplate.TemplateLocation, Preferences_Toolkit)

                    End If

                End If

            End If

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "OpenCustomEntityManager")

        End Try

    End Sub

    ''' <summary>
    ''' Opens the entity definition dialog directly. With no custom sub-entities it opens with no
    ''' entity; otherwise it preselects the first one returned by GetCustomSubEntities. The relation
    ''' entity is not filtered out here, unlike in the table lists. Preferences_Toolkit is typed As
    ''' Object, so passing it on relies on late conversion.
    ''' </summary>
    Public Shared Sub OpenCustomEntityManager(ByVal HostApplication As Object, ByVal HostFrameWork As ActFramework, ByVal Preferences_Toolkit As Object)

        Try
            'If we are not passed the toolkit opject from the preferences form.
            If Preferences_Toolkit Is Nothing Then
                Preferences_Toolkit = New Preferences_Impact(System.Environment.GetFolderPath(System.Environment.SpecialFolder.Personal) & "\\Gallanex Impact V5\Gallanex.UI.Toolkit\", HostFrameWork.SupplementalFileManager.Workgroup.Path.ToString, HostFrameWork.CurrentDatabase)
            End If
            If HostFrameWork.CustomEntities.GetCustomSubEntities.Length = 0 Then
                OpenDefineEntityGallanex(HostApplication, HostFrameWork, Nothing, Nothing, Nothing, Preferences_Toolkit)
            Else
                OpenDefineEntityGallanex(HostApplication, HostFrameWork, HostFrameWork.CustomEntities.GetCustomSubEntities(0).Name, Nothing, Nothing, Preferences_Toolkit)
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "OpenCustomEntityManager")

        End Try

    End Sub

    ''' <summary>
    ''' Shows frmEntityDefine modally only when the user may modify the database. Otherwise it
    ''' explains why not, with a separate message for a subscriber (remote) database and for missing
    ''' privileges. All exceptions are logged.
    ''' </summary>
    Public Shared Sub OpenDefineEntityGallanex(ByVal HostApplication As Object, ByVal HostFrameWork As ActFramework, ByVal sEntityName As String, ByVal sTemplateName As String, ByVal sTemplateNameandPath As String, ByVal Preferences_Toolkit As Preferences_Impact)

        Try
            'If we are not passed the toolkit opject from the preferences form.
            If Preferences_Toolkit Is Nothing Then
                Preferences_Toolkit = New Preferences_Impact(System.Environment.GetFolderPath(System.Environment.SpecialFolder.Personal) & "\\Gallanex Impact V5\Gallanex.UI.Toolkit\", HostFrameWork.SupplementalFileManager.Workgroup.Path.ToString, HostFrameWork.CurrentDatabase)
            End If

            Dim cmoddatset As New ModuleOptions.AvailViewsDataTable()
            cmoddatset = Preferences_Toolkit.LoadModulesDataSet(HostFrameWork)

            If ACTData.CanUserModifyDatabase(HostFrameWork) Then
                Dim cCurrentEntityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor = Nothing

                If Not sEntityName Is Nothing Then
                    Try
                        ' A lookup failure is ignored and the descriptor stays Nothing, so the
                        ' dialog still opens without an entity.
                        cCurrentEntityDescriptor = Gallanex.Common.Classes.CustomSubEntity.GetCustomEntityDescriptor(HostFrameWork, sEntityName)
                    Catch ex As System.Exception
                        'do nothing 
                    End Try
                End If

                Dim lIsTemplate As Boolean = False
                ' VB string comparison with Nothing treats "" the same as Nothing, so the template
                ' mode needs both the template name and the path to be non-empty.
                If sTemplateName <> Nothing And sTemplateNameandPath <> Nothing Then lIsTemplate = True

                Using ee As New frmEntityDefine(HostApplication, HostFrameWork, cCurrentEntityDescriptor, cmoddatset, sTemplateName, sTemplateNameandPath, lIsTemplate, Preferences_Toolkit, True)
                ee.ShowDialog()
                End Using

            Else
                If HostFrameWork.ActDatabase.IsSubscriber Then
                    MessageBox.Show("You cannot make changes to a remote database .", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    MessageBox.Show("You do not have privileges to make changes to the database .", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            End If

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "CustomEntityManager")

        End Try


    End Sub

    ''' <summary>
    ''' Changes the entity description inside a schema lock while descriptor notifications are
    ''' suspended, then refreshes the schema. It returns the same descriptor object it was given,
    ''' not a re-read one.
    ''' </summary>
    Public Shared Function UpdateDescription(ByVal HostFramework As ActFramework, ByVal Descriptor As Act.Framework.CustomEntities.CustomEntityDescriptor, ByVal sDescription As String) As Act.Framework.CustomEntities.CustomEntityDescriptor
        Try
            'stop ACT from refreshing defintions 
            Act.Framework.Database.DescriptorBaseManager.SuspendNotification()

            HostFramework.Database.LockDatabase(Act.Framework.DatabaseLockReason.SchemaChange)
            Try
                HostFramework.CustomEntities.UpdateCustomEntityDescription(Descriptor, sDescription)
            Catch
                ' The unlock below is skipped when the update throws, so the lock is released here
                ' before the exception is rethrown.
                HostFramework.Database.UnlockDatabase()
                Throw
            Finally
                ' Runs on both success and failure, so notifications resume before the database is
                ' unlocked.
                Act.Framework.Database.DescriptorBaseManager.ResumeNotification()
            End Try

            Try
                ' Errors from the unlock or the refresh are swallowed, so the caller still gets
                ' the descriptor back.
                HostFramework.Database.UnlockDatabase()

                'refresh the core schema ( tables,feilds and entitiy definitions )
                HostFramework.Fields.RefreshSchema()
            Catch ex As System.Exception
                'nothing to do here - just stops ACT 6.0 from crashing when we update field defintions
            End Try

            Return Descriptor

        Catch ex As Exception
            Throw
        End Try


    End Function

    ''' <summary>
    ''' Same lock, suspend, update, resume, unlock and refresh sequence as UpdateDescription,
    ''' applied to the display name.
    ''' </summary>
    Public Shared Function UpdateDisplayName(ByVal HostFramework As ActFramework, ByVal Descriptor As Act.Framework.CustomEntities.CustomEntityDescriptor, ByVal sDisplayname As String) As Act.Framework.CustomEntities.CustomEntityDescriptor
        Try

            'stop ACT from refreshing defintions 
            Act.Framework.Database.DescriptorBaseManager.SuspendNotification()

            HostFramework.Database.LockDatabase(Act.Framework.DatabaseLockReason.SchemaChange)
            Try
                HostFramework.CustomEntities.UpdateCustomEntityDisplayName(Descriptor, sDisplayname)
            Catch
                HostFramework.Database.UnlockDatabase()
                Throw
            Finally
                Act.Framework.Database.DescriptorBaseManager.ResumeNotification()
            End Try

            Try
                HostFramework.Database.UnlockDatabase()

                'refresh the core schema ( tables,feilds and entitiy definitions )
                HostFramework.Fields.RefreshSchema()
            Catch ex As System.Exception
                'nothing to do here - just stops ACT 6.0 from crashing when we update field defintions
            End Try

            Return Descriptor

        Catch ex As Exception
            Throw
        End Try


    End Function

    ''' <summary>
    ''' With no field descriptor, shows an error and returns Cancel. Otherwise it returns the result
    ''' of the modal field editor. If an exception is logged, the uninitialized dlgResult is
    ''' returned, which is DialogResult.None.
    ''' </summary>
    Public Shared Function SubEntityFieldEdit(ByVal HostFramework As Act.Framework.ActFramework, ByVal cFieldDescriptor As Act.Framework.Database.FieldDescriptor, ByVal cEntityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor) As System.Windows.Forms.DialogResult
        Dim dlgResult As DialogResult
        Try

            If cFieldDescriptor Is Nothing Then
                MessageBox.Show("Could not edit the field in the current database: " & HostFramework.CurrentDatabase & vbCr & vbCr & "It could be a system field, if not please rebuilds the database schema using the ACTDiag.exe tool.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return DialogResult.Cancel
            End If
            Dim DefinesForm As New frmSubEntityFieldsGallanex(HostFramework, cEntityDescriptor, cFieldDescriptor)
            dlgResult = DefinesForm.ShowDialog

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "UpdateFieldDescription")
        End Try
        Return dlgResult
    End Function

    ''' <summary>
    ''' Same guard and return rules as SubEntityFieldEdit, but opens the security form with a new
    ''' FieldDescriptorManager built for this framework.
    ''' </summary>
    Public Shared Function SubEntityFieldSecurity(ByVal HostFramework As Act.Framework.ActFramework, ByVal cFieldDescriptor As Act.Framework.Database.FieldDescriptor) As System.Windows.Forms.DialogResult
        Dim dlgResult As DialogResult
        Try
            If cFieldDescriptor Is Nothing Then
                MessageBox.Show("Could not edit the field in the current database: " & HostFramework.CurrentDatabase & vbCr & vbCr & "It could be a system field, if not please rebuilds the database schema using the ACTDiag.exe tool.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return DialogResult.Cancel
            End If
            Dim cFieldDescriptorManager As New Act.Framework.Database.FieldDescriptorManager(HostFramework)
            Dim DefinesForm As New frmSubEntityFieldsSecurityGallanex(HostFramework, cFieldDescriptorManager, cFieldDescriptor)
            dlgResult = DefinesForm.ShowDialog

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "SubEntityFieldSecurity")
        End Try
        Return dlgResult
    End Function

#Region " Pick lists "

    ''' <summary>
    ''' HostApplication is not used; this simply forwards to the framework-only overload.
    ''' </summary>
    Public Shared Sub CreateDefaultPickLists(ByVal HostApplication As Object, ByVal HostFramework As ActFramework)

        CreateDefaultPickLists(HostFramework)

    End Sub

    ''' <summary>
    ''' Ensures the user-type "Employees/User" pick list exists, with one item per user holding the
    ''' DisplayName as both value and text. No exceptions are caught here.
    ''' </summary>
    Public Shared Sub CreateDefaultPickLists(ByVal HostFramework As ActFramework)

        ' check for pick lists
        Dim PickList As Act.Framework.PickLists.PickList = HostFramework.PickLists.GetPickList("Employees/User")
        Dim User As Act.Framework.Users.User

        If PickList Is Nothing Then
            ' add some default state items
            PickList = HostFramework.PickLists.CreatePickList(Act.Framework.PickLists.PickListType.User, "Employees/User", "Employees/User", False, False)
            For Each User In HostFramework.Users.Users
                PickList.Items.Add(New Act.Framework.PickLists.PickListItem(CType(User.DisplayName, Object), User.DisplayName))
            Next
            HostFramework.PickLists.UpdatePickList(PickList)
        Else
            ' An existing list is rebuilt only when its item count differs from the number of
            ' users and the database is not a subscriber. For example, 3 items and 4 users
            ' triggers a rebuild, while a renamed user with an unchanged count does not. And
            ' evaluates both operands.
            If PickList.Items.Count <> HostFramework.Users.Users.GetLength(0) And Not HostFramework.ActDatabase.IsSubscriber Then
                PickList.Items.Clear()
                For Each User In HostFramework.Users.Users
                    PickList.Items.Add(New Act.Framework.PickLists.PickListItem(CType(User.DisplayName, Object), User.DisplayName))
                Next
                HostFramework.PickLists.UpdatePickList(PickList)
            End If
        End If

    End Sub
#End Region

End Class
