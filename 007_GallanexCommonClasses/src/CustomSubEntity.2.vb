' Shared helpers for custom sub-entities in an Act! database. They build merge-field lists from a
' custom entity's field descriptors and turn one DataRow column into display text according to the
' column's .NET type. They also open the entity wizard, definition, field-edit and field-security
' dialogs, update a descriptor's description or display name, and seed an "Employees/User" pick
' list. Both OpenCustomEntityManager overloads route to OpenDefineEntityGallanex, or to the
' demo-data loader. Each entry point that takes Preferences_Toolkit builds its own
' Preferences_Impact when handed Nothing, so no state is shared between calls.
Imports Gallanex.Common.Classes.ExceptionCustom
Imports Gallanex.Common.Classes.Objects
Imports Gallanex.Common.Classes.Codeless
Imports Gallanex.Common.Utilities

Imports Act.Framework.CustomEntities
Imports Act.Framework.MutableEntities
Imports Act.Framework.Users
Imports Act.UI
Imports Act.Framework.Database
Imports Act.Framework
Imports Act.Framework.PickLists

Partial Public Class CustomSubEntity

#Region "custom merge fields"


    ''' <summary>
    ''' 6/1/2006
    ''' returns the merge fields of the custom entity
    ''' </summary>
    Public Shared Function GetCustomMergeFields(ByVal lShowColumnNames As Boolean, ByVal sEntityName As String, ByVal ACTFM As Act.Framework.ActFramework) As System.Collections.ArrayList
        ' Any failure here, including the two custom exceptions raised below, is passed on to the
        ' caller rather than logged.
        Try

            Dim CustomEntityDescrip As Act.Framework.CustomEntities.CustomEntityDescriptor
            ' The entity is looked up by its name; an unknown name gives Nothing, which is turned
            ' into ACTEntityDescriptorIsNull instead of failing later on a null reference.
            CustomEntityDescrip = ACTFM.CustomEntities.GetCustomEntityDescriptor(sEntityName)

            If CustomEntityDescrip Is Nothing Then
                Throw New ACTEntityDescriptorIsNull("Entity name was not found:" & sEntityName)
            End If

            ' The manager is typed with CustomSubEntityGallanex, so field descriptors come from
            ' the sub-entity manager for this descriptor.
            Dim mgr As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex) = ACTFM.CustomEntities.GetSubEntityManager(Of CustomSubEntityGallanex)(CustomEntityDescrip)

            If mgr Is Nothing Then
                Throw New ACTEntityManagerIsNull("Entity manager was not found:" & sEntityName)
            End If
            ' The returned ArrayList holds one ObjectMergeField per field that has a display name,
            ' in the order the manager returns the descriptors.
            Dim AL As Object = New ArrayList
            'User definable fields and all system fields too now:)
            For Each fldDescriptor As CustomEntityFieldDescriptor In mgr.GetCustomEntityFieldDescriptors()
                ' Fields with no display name are left out of the list entirely.
                If Not fldDescriptor.DisplayName Is Nothing Then
                    ' Only the second constructor argument differs between the branches. With
                    ' column names shown, a field with display name "Start Date" on table
                    ' "CUST_X", column "START" is labelled "Start Date [CUST_X.START]"; otherwise
                    ' it is labelled just "Start Date".
                    If lShowColumnNames = True Then
                        AL.Add(New ObjectMergeField(fldDescriptor.ColumnName, fldDescriptor.DisplayName & " [" & fldDescriptor.TableName & "." & fldDescriptor.ColumnName & "]", fldDescriptor.ColumnName, fldDescriptor.DisplayName, fldDescriptor.Alias, fldDescriptor.TableName))
                    Else
                        AL.Add(New ObjectMergeField(fldDescriptor.ColumnName, fldDescriptor.DisplayName, fldDescriptor.ColumnName, fldDescriptor.DisplayName, fldDescriptor.Alias, fldDescriptor.TableName))
                    End If
                End If
            Next
            Return AL

        Catch ex As Exception
            Throw ex
        End Try

    End Function


    ''' <summary>
    ''' 1/23/2007
    ''' pass the field name and the Currenct Entity Datarow gets the value of the field
    ''' if the data type is blank returns the default
    ''' </summary>
    Public Shared Function GetTableValue(ByVal FieldName As String, ByVal cCurrentEntityDataRow As System.Data.DataRow, ByVal sEmptyReturnStringValue As String) As String
        Try
            Dim sReturnValue As String = String.Empty
            Dim sTempValue As String = Nothing
            Dim iTempValue As Integer = 0
            Dim dtTempValue As Date
            Dim lTempValue As Boolean = False
            ' The DataColumnCollection indexer returns Nothing for an unknown name, so a missing
            ' column fails here with a null reference. The outer Catch turns that failure into
            ' ACTFieldNotFound.
            Dim sType As String = cCurrentEntityDataRow.Table.Columns(FieldName).DataType.ToString
            ' The branch is chosen by the column's full .NET type name, not by the runtime type of
            ' the stored value.
            Select Case sType
                Case "System.String"
                    Try
                        ' A DBNull value cannot be converted to String and throws here. The inner
                        ' Catch swallows it, so the result stays empty and later becomes the
                        ' caller's default.
                        sTempValue = cCurrentEntityDataRow(FieldName)
                        ' In Visual Basic a String compared with Nothing is also equal to "", so
                        ' both an empty string and a missing string leave sReturnValue empty.
                        If sTempValue = Nothing Then
                            sTempValue = ""
                        Else
                            sReturnValue = sTempValue
                        End If
                    Catch ex As Exception
                        'Case after a System.String field was changed to a Date field and not all records could be changed "0"
                    End Try
                Case "System.Int32"
                    ' DBNull.ToString returns an empty string, so a null value in any of the
                    ' integer, Byte, Guid or Object columns ends up as the default text.
                    sReturnValue = cCurrentEntityDataRow(FieldName).ToString
                Case "System.Int16"
                    sReturnValue = cCurrentEntityDataRow(FieldName).ToString
                Case "System.Int64"
                    sReturnValue = cCurrentEntityDataRow(FieldName).ToString
                Case "System.Decimal"
                    ' This plain ToString result is the fallback: if the Decimal conversion below
                    ' throws, for example on DBNull, it is the value that is kept.
                    sReturnValue = cCurrentEntityDataRow(FieldName).ToString
                    Try
                        ' The value keeps its cents; only a zero amount gives empty text.
                        Dim decTempValue As Decimal = CType(cCurrentEntityDataRow(FieldName), Decimal)
                        If decTempValue = 0 Then
                            sReturnValue = ""
                        Else
                            ' The "c" format uses the current culture's currency symbol and
                            ' grouping; under en-US, 1234.5 becomes "$1,234.50".
                            sReturnValue = decTempValue.ToString("c")
                        End If
                    Catch ex As Exception
                        'Case after a System.String field was changed to a Date field and not all records could be changed "0"
                    End Try
                Case "System.DateTime"
                    ' This conversion sits inside the inner Try, so a DBNull date gives empty
                    ' text.
                    Try
                        dtTempValue = cCurrentEntityDataRow(FieldName)
                        ' Date.MinValue is treated like a missing date and gives empty text.
                        If dtTempValue = Date.MinValue Then
                            sReturnValue = ""
                        Else
                            ' ToLongDateString uses the current culture's long date pattern and
                            ' drops the time part.
                            sReturnValue = dtTempValue.ToLongDateString()
                        End If
                    Catch ex As Exception
                        'Case after a System.String field was changed to a Date field and not all records could be changed "0"
                    End Try
                Case "System.Boolean"
                    Try
                        ' A DBNull value throws on this assignment and is swallowed, giving empty
                        ' text. Any stored Boolean always yields "False" or "True", so a real
                        ' Boolean never falls through to the default.
                        lTempValue = cCurrentEntityDataRow(FieldName)
                        If lTempValue = False Then
                            sReturnValue = "False"
                        Else
                            sReturnValue = lTempValue.ToString
                        End If
                    Catch ex As Exception
                        'Case after a System.String field was changed to a Date field and not all records could be changed "0"
                    End Try
                Case "System.Byte"
                    sReturnValue = cCurrentEntityDataRow(FieldName).ToString
                Case "System.Guid"
                    sReturnValue = cCurrentEntityDataRow(FieldName).ToString
                Case "System.Object" 'table without key or detail claims
                    sReturnValue = cCurrentEntityDataRow(FieldName).ToString
                ' An unhandled type is only logged, not thrown, so the caller still gets the
                ' default text.
                Case Else
                    Dim sMessage As String
                    sMessage = "GetTableValue: " & cCurrentEntityDataRow.Table.Columns(FieldName).DataType.ToString & " unknown data type"
                    LogError.Write(New System.Exception(sMessage), sMessage)
            End Select

            ' The default is applied before the RTF check as well as after it. A default that
            ' starts with "{\rtf" is therefore also converted to plain text.
            If sReturnValue = String.Empty Then
                sReturnValue = sEmptyReturnStringValue
            End If
            ' Check if the field has got RTF formatting, if so need to convert it to load back into the RichTextBox control
            If sReturnValue.Length >= 5 Then
                If sReturnValue.Substring(0, 5) = "{\rtf" Then
                    ' A RichTextBox is used as an RTF-to-plain-text converter; the Using block
                    ' disposes the control. Malformed RTF throws, and the outer Catch reports it
                    ' as ACTFieldNotFound.
                    Using t As New System.Windows.Forms.RichTextBox
                    t.Rtf = sReturnValue
                    sReturnValue = t.Text
                    End Using
                Else
                    sReturnValue = sReturnValue
                End If
            End If

            ' RTF that holds no visible text converts to an empty string, so the default is
            ' applied a second time here.
            If sReturnValue = String.Empty Then
                sReturnValue = sEmptyReturnStringValue
            End If

            Return sReturnValue

        Catch ex As Exception
            ' Every failure that reaches this point is reported as ACTFieldNotFound with the label
            ' "CUST_Entity", whatever the real cause was.
            Throw New ACTFieldNotFound("ACT field was not found: ", FieldName, "CUST_Entity")
        End Try
    End Function
#End Region

#Region "Create new custom entity"

    ''' <summary>
    ''' 12/19/2006
    ''' </summary>
    Public Shared Sub OpenCustomEntityManager(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFrameWork As Act.Framework.ActFramework, ByVal lShowWizard As Boolean, ByVal Preferences_Toolkit As Object)
        ' Errors are only written to the log, so callers get no sign that the wizard failed.
        Try
            ' With lShowWizard False this overload does nothing at all.
            If lShowWizard = True Then
                If Preferences_Toolkit Is Nothing Then
                    ' Preferences_Toolkit is typed Object, so this call and the later calls on it
                    ' are resolved at run time.
                    Preferences_Toolkit = New Preferences_Impact(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\Gallanex Impact V4\" & "\Gallanex.UI.Toolkit\", HostFrameWork.SupplementalFileManager.Workgroup.Path.ToString())
                End If
                Dim pDsEntities As New DataSet
                ' The empty DataSet created on the line above is replaced by the one the
                ' preferences object returns.
                pDsEntities = Preferences_Toolkit.GetSubEntitiesDataSet(HostFrameWork)

                Dim WizardFrm As New frmEntityTemplates
                ' Only an OK result acts; cancelling the wizard leaves the database untouched.
                If WizardFrm.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                    'If the wizard was closed by the user clicking one of the "Install" buttons,
                    ' then open up the entity definition window with a template already chosen

                    ' Use a template to start creating the new entity
                    If WizardFrm.TemplateLocation = "DEMO_DATA" Then
                        ' "DEMO_DATA" is a marker value for TemplateLocation: in that case demo
                        ' data is added instead of opening the definition dialog.
                        DataSchema.addDemoData(HostFrameWork, WizardFrm.TemplateName, True, Preferences_Toolkit.CurrentDatabaseFolder, pDsEntities)
                    Else
                        ' The entity name is passed as Nothing, so no existing entity is looked up
                        ' and the definition dialog starts from the chosen template.
                        OpenDefineEntityGallanex(HostApplication, HostFrameWork, Nothing, WizardFrm.TemplateName, WizardFrm.TemplateLocation, Preferences_Toolkit)
                    End If
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "OpenCustomEntityManager")
        End Try

    End Sub

    ''' <summary>
    ''' 12/18/2006
    ''' </summary>
    Public Shared Sub OpenCustomEntityManager(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFrameWork As Act.Framework.ActFramework, ByVal Preferences_Toolkit As Object)
        Try
            If Preferences_Toolkit Is Nothing Then
                Preferences_Toolkit = New Preferences_Impact(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\Gallanex Impact V4\" & "\Gallanex.UI.Toolkit\", HostFrameWork.SupplementalFileManager.Workgroup.Path.ToString())
            End If

            ' With no sub-entities the definition dialog opens without an entity; otherwise the
            ' first sub-entity the framework returns is the one preselected.
            If HostFrameWork.CustomEntities.GetCustomSubEntities.Length = 0 Then
                OpenDefineEntityGallanex(HostApplication, HostFrameWork, Nothing, Nothing, Nothing, Preferences_Toolkit)
            Else
                OpenDefineEntityGallanex(HostApplication, HostFrameWork, HostFrameWork.CustomEntities.GetCustomSubEntities()(0).Name, Nothing, Nothing, Preferences_Toolkit)
            End If
        Catch ex As Exception
            LogError.Write(ex, "OpenCustomEntityManager")
        End Try


    End Sub

    ''' <summary>
    ''' 4/4/2005
    ''' opens up frmentityDefine with the displayname and the namespacename in tact, from a template if one was selected
    ''' 6/1/2006
    ''' 1/9/2007
    ''' </summary>
    Public Shared Sub OpenDefineEntityGallanex(ByVal HostApplication As Act.UI.ActApplication, _
                                        ByVal HostFrameWork As Act.Framework.ActFramework, _
                                        ByVal sEntityName As String, _
                                        ByVal sTemplateName As String, _
                                        ByVal sTemplateNameandPath As String, _
                                        ByVal Preferences_Toolkit As Object)
        Try
            If Preferences_Toolkit Is Nothing Then
                Preferences_Toolkit = New Preferences_Impact(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\Gallanex Impact V4\" & "\Gallanex.UI.Toolkit\", HostFrameWork.SupplementalFileManager.Workgroup.Path.ToString())
            End If

            Dim pDsEntities As New DataSet
            ' The entity DataSet is fetched before the permission check, so it is loaded even when
            ' the user is then refused.
            pDsEntities = Preferences_Toolkit.GetSubEntitiesDataSet(HostFrameWork)


            ' Only users allowed to modify the database get the definition dialog; everyone else
            ' gets one of the two messages below.
            If ACTData.CanUserModifyDatabase(HostFrameWork) Then


                Dim CustomEntityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor = Nothing
                If Not sEntityName Is Nothing Then
                    Try
                        ' A name that cannot be found is swallowed, and the descriptor stays
                        ' Nothing when it is passed to the form.
                        CustomEntityDescriptor = GetCustomEntityDescriptor(HostFrameWork, sEntityName)
                    Catch ex As Exception
                        'entity was not found
                    End Try

                End If

                Dim lTemplate As Boolean = False
                ' Visual Basic treats "" as equal to Nothing for strings, so an empty name or path
                ' also leaves lTemplate False. Both values must be non-empty for the template flag
                ' to be set.
                If sTemplateName <> Nothing And sTemplateNameandPath <> Nothing Then
                    lTemplate = True
                End If

                ' The form is shown modally, and the Using block disposes it once the dialog
                ' closes.
                Using ui As New frmEntityDefine(HostApplication, HostFrameWork, CustomEntityDescriptor, pDsEntities, sTemplateName, sTemplateNameandPath, lTemplate, Preferences_Toolkit, True)
                ui.ShowDialog()
                End Using


            Else
                ' The refusal message tells a subscriber (remote) database apart from a lack of
                ' privileges.
                If HostFrameWork.ActDatabase.IsSubscriber Then
                    MessageBox.Show("You cannot make changes to a remote database .", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    MessageBox.Show("You do not have privileges to make changes to the database .", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If

            End If

        Catch ex As Exception
            LogError.Write(ex, "CustomEntityManager")
        End Try

    End Sub

#End Region

#Region "Updating Properties"

    ''' <summary>
    ''' 1/9/2007
    ''' update the Description of the CustomEntityDescriptor
    ''' </summary>
    Public Shared Function UpdateDescription(ByVal HostFramework As Act.Framework.ActFramework, ByVal Descriptor As Act.Framework.CustomEntities.CustomEntityDescriptor, ByVal sDescription As String) As Act.Framework.CustomEntities.CustomEntityDescriptor
        Try
            ' Order matters: notifications are suspended and the database is locked before the
            ' update. On failure the Catch unlocks and rethrows, while Finally resumes
            ' notifications on both paths.
            DescriptorBaseManager.SuspendNotification()
            HostFramework.Database.LockDatabase(DatabaseLockReason.Other)
            Try
                HostFramework.CustomEntities.UpdateCustomEntityDescription(Descriptor, sDescription)
            Catch
                HostFramework.Database.UnlockDatabase()
                Throw
            Finally
                DescriptorBaseManager.ResumeNotification()
            End Try

            ' On success the unlock happens only after notifications have resumed. The schema is
            ' then refreshed. A failure in either step is swallowed, so a failed unlock also skips
            ' RefreshSchema without telling the caller.
            Try
                HostFramework.Database.UnlockDatabase()
                HostFramework.Fields.RefreshSchema()
            Catch ex As Exception

            End Try


            ' The same descriptor object that was passed in is returned; the function does not
            ' fetch it again.
            Return Descriptor
        Catch ex As Exception
            Throw
        End Try
    End Function


    ''' <summary>
    ''' 1/9/2007
    ''' update the DisplayName of the CustomEntityDescriptor
    ''' </summary>
    Public Shared Function UpdateDisplayName(ByVal HostFramework As Act.Framework.ActFramework, ByVal Descriptor As Act.Framework.CustomEntities.CustomEntityDescriptor, ByVal sDisplayname As String) As Act.Framework.CustomEntities.CustomEntityDescriptor
        Try
            ' Same suspend, lock, update, unlock and refresh sequence as UpdateDescription,
            ' applied to the display name instead.
            DescriptorBaseManager.SuspendNotification()
            HostFramework.Database.LockDatabase(DatabaseLockReason.Other)
            Try
                HostFramework.CustomEntities.UpdateCustomEntityDisplayName(Descriptor, sDisplayname)
            Catch
                HostFramework.Database.UnlockDatabase()
                Throw
            Finally
                DescriptorBaseManager.ResumeNotification()
            End Try
            Try
                HostFramework.Database.UnlockDatabase()
                HostFramework.Fields.RefreshSchema()
            Catch ex As Exception

            End Try

            Return Descriptor
        Catch ex As Exception
            Throw
        End Try
    End Function
#End Region

#Region "Fields"

    ''' <summary>
    ''' 1/9/2007
    ''' </summary>
    Public Shared Function SubEntityFieldEdit(ByVal HostFramework As Act.Framework.ActFramework, ByVal cFieldDescriptor As Act.Framework.Database.FieldDescriptor, ByVal cEntityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor) As System.Windows.Forms.DialogResult
        Try
            ' A field without a descriptor, such as a system field, gets an error message and
            ' returns Cancel without opening the form.
            If cFieldDescriptor Is Nothing Then
                MessageBox.Show("Could not edit the field in the current database: " & HostFramework.CurrentDatabase & _
                    ControlChars.Cr & ControlChars.Cr & "It could be a system field, if not please rebuilds the database schema using the ACTDiag.exe tool.", _
                    "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return DialogResult.Cancel
            End If


            Dim ui As New frmSubEntityFieldsGallanex(HostFramework, cEntityDescriptor, cFieldDescriptor)
            ' The dialog's own result is returned. If an exception is logged instead, the function
            ' ends without a Return and yields DialogResult.None, the default value of the enum.
            Return ui.ShowDialog()
        Catch ex As Exception
            LogError.Write(ex, "UpdateFieldDescription")
        End Try
    End Function

    Public Shared Function SubEntityFieldSecurity(ByVal HostFramework As Act.Framework.ActFramework, ByVal cFieldDescriptor As Act.Framework.Database.FieldDescriptor) As System.Windows.Forms.DialogResult
        Try
            If cFieldDescriptor Is Nothing Then
                MessageBox.Show("Could not edit the field in the current database: " & HostFramework.CurrentDatabase & _
                    ControlChars.Cr & ControlChars.Cr & "It could be a system field, if not please rebuilds the database schema using the ACTDiag.exe tool.", _
                    "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return DialogResult.Cancel
            End If
            ' The security form receives a FieldDescriptorManager built for this framework
            ' together with the field to edit.
            Dim DescriptorManager As New FieldDescriptorManager(HostFramework)
            Dim ui As New frmSubEntityFieldsSecurityGallanex(HostFramework, DescriptorManager, cFieldDescriptor)
            ' As with SubEntityFieldEdit, a logged exception leaves this function returning
            ' DialogResult.None.
            Return ui.ShowDialog()
        Catch ex As Exception
            LogError.Write(ex, "SubEntityFieldSecurity")
        End Try
    End Function
#End Region

#Region "Additional Setup"

    ''' <summary>
    ''' Creates the default picklists
    ''' </summary>
    Public Shared Sub CreateDefaultPickLists(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework)

        ' The application argument plays no part; the work is done by the overload that takes only
        ' the framework.
        CreateDefaultPickLists(HostFramework)

    End Sub


    ''' <summary>
    ''' Create a default picklist: Employees/User
    ''' </summary>
    Public Shared Sub CreateDefaultPickLists(ByVal HostFramework As Act.Framework.ActFramework)
        Dim pktable As PickList

        ' The pick list is created only when no list with this name exists. An existing list is
        ' left as it is and is not refreshed with users added later.
        pktable = HostFramework.PickLists.GetPickList("Employees/User")

        If pktable Is Nothing Then
            pktable = HostFramework.PickLists.CreatePickList(PickListType.UserDefined, "Employees/User", "Employees/User", False, False)

            ' One item is added per framework user, with the user's display name used for both
            ' PickListItem arguments.
            For Each objUser As Act.Framework.Users.User In HostFramework.Users.Users
                pktable.Items.Add(New PickListItem(objUser.DisplayName, objUser.DisplayName))
            Next
            ' Items added to the new list are saved only by this UpdatePickList call.
            HostFramework.PickLists.UpdatePickList(pktable)
        End If
    End Sub
#End Region

End Class
