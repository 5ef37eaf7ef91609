' Shared helpers for Act! custom sub-entities: they build sorted lists of merge-source entity
' names, list an entity's fields as merge fields, and turn one DataRow column into display text.
' They also open the dialogs that create a layout file or define an entity, and change an entity's
' display name or description under a schema lock. Both table-list builders read descriptors from
' the framework's CustomEntities and leave out any entity whose upper-cased name contains
' ACTData.GALLANEX_RELATION_ENTITY_NAME. OpenCustomEntityManager overloads can route into
' OpenDefineEntityGallanex, and each of these builds default toolkit preferences from the
' workgroup path and current database when none are passed. The update methods suspend descriptor
' notification and lock the database before the change, then resume, unlock and refresh the
' schema.
Option Explicit On


Imports System.IO
Imports System.Text
Imports Act.Framework
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Data
Imports Act.Framework.CustomEntities

Partial Public Class CustomSubEntity


    ''' <summary>
    ''' Builds the merge-source list: fixed built-in entity names plus one entry per custom
    ''' sub-entity, then sorts the whole list. For a sub-entity named PROJECTS with display name
    ''' Projects, the added entry is ObjectNamed("PROJECTS", "Custom-Projects"), while built-ins use
    ''' the same text for both arguments.
    ''' </summary>
    Public Shared Function GetCustomTableMergeFields(ByVal HostFramework As Act.Framework.ActFramework) As ArrayList
        Try
            ' Declared As Object, so Add and Sort on this list are resolved late-bound at run
            ' time.
            Dim cArrayList As Object = New ArrayList

            cArrayList.Add(New Objects.ObjectNamed("Activity", "Activity"))
            cArrayList.Add(New Objects.ObjectNamed("Association", "Association"))
            cArrayList.Add(New Objects.ObjectNamed("Contact", "Contact"))
            cArrayList.Add(New Objects.ObjectNamed("Company", "Company"))

            For Each Descriptor In HostFramework.CustomEntities.GetCustomSubEntities
                ' The Contains test runs on the upper-cased entity name, so matching entities are
                ' left out of the list whatever their original casing.
                If Descriptor.Name.ToUpper.Contains(ACTData.GALLANEX_RELATION_ENTITY_NAME) Then
                    Continue For
                End If
                cArrayList.Add(New Objects.ObjectNamed(Descriptor.Name, "Custom-" + Descriptor.DisplayName))
            Next

            cArrayList.Add(New Objects.ObjectNamed("Document", "Document"))

            cArrayList.Add(New Objects.ObjectNamed("Group", "Group"))
            cArrayList.Add(New Objects.ObjectNamed("History", "History"))
            cArrayList.Add(New Objects.ObjectNamed("Note", "Note"))
            cArrayList.Add(New Objects.ObjectNamed("My Record", "My Record"))
            cArrayList.Add(New Objects.ObjectNamed("Opportunity", "Opportunity"))

            ' The insertion order above is not kept. Built-in and custom entries interleave
            ' according to ObjectNameSort, which is given the invariant culture and StringSort.
            ' Under StringSort, hyphens and apostrophes sort as ordinary symbols instead of being
            ' nearly ignored.
            Dim ObjectNameSort As New Objects.ObjectNameSort(System.Globalization.CultureInfo.InvariantCulture.CompareInfo, System.Globalization.CompareOptions.StringSort)
            cArrayList.Sort(ObjectNameSort)

            Return cArrayList

        Catch ex As Exception
            ' Any failure is logged and Nothing is returned, not an empty list, so callers must
            ' test for Nothing.
            LogError.Write(ex, "GetCustomTableMergeFields")

        End Try
        Return Nothing

    End Function


    ''' <summary>
    ''' Same filter and sort as GetCustomTableMergeFields, but it lists only custom sub-entities,
    ''' with no built-in names, and passes the descriptor name through Strings.ProperCase before
    ''' using it as the first argument.
    ''' </summary>
    Public Shared Function GetChildTableMergeFields(ByVal ACTFM As Act.Framework.ActFramework) As ArrayList


        Try
            Dim cArrayList As Object = New ArrayList

            For Each Descriptor In ACTFM.CustomEntities.GetCustomSubEntities
                If Descriptor.Name.ToUpper.Contains(ACTData.GALLANEX_RELATION_ENTITY_NAME) Then
                    Continue For
                End If
                cArrayList.Add(New Objects.ObjectNamed(Gallanex.Common.Utilities.Strings.ProperCase(Descriptor.Name), "Custom-" + Descriptor.DisplayName))
            Next

            Dim ObjectNameSort As New Objects.ObjectNameSort(System.Globalization.CultureInfo.InvariantCulture.CompareInfo, System.Globalization.CompareOptions.StringSort)
            cArrayList.Sort(ObjectNameSort)

            Return cArrayList

        Catch ex As Exception
            LogError.Write(ex, "GetChildTableMergeFields")

        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Overload with the framework first; it only forwards to the version below.
    ''' </summary>
    Public Shared Function GetCustomMergeFields(ByVal HostFramework As Act.Framework.ActFramework, ByVal lShowColumnNames As Boolean, sEntityName As String) As ArrayList
        Try
            Return GetCustomMergeFields(lShowColumnNames, sEntityName, HostFramework)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Lists the fields of one entity as merge fields. It looks up the descriptor by name, then
    ''' gets the sub-entity manager typed to CustomSubEntityGallanex. Unlike the table lists,
    ''' failures are thrown rather than logged, and the result is left in the order the manager
    ''' returns the field descriptors.
    ''' </summary>
    Public Shared Function GetCustomMergeFields(lShowColumnNames As Boolean, sEntityName As String, ACTFM As ActFramework) As ArrayList
        Try
            ' Exceptions
            Dim cCustomSubEntityDescriptor As CustomEntityDescriptor = ACTFM.CustomEntities.GetCustomEntityDescriptor(sEntityName)
            ' An unknown entity name raises ACTEntityDescriptorIsNull, with the name appended to
            ' the message right after the colon.
            If cCustomSubEntityDescriptor Is Nothing Then Throw (New ExceptionCustom.ACTEntityDescriptorIsNull("Entity name was not found:" + sEntityName))
            Dim cEntMgrBase As CustomSubEntityManager(Of CustomSubEntityGallanex)
            cEntMgrBase = ACTFM.CustomEntities.GetSubEntityManager(Of CustomSubEntityGallanex)(cCustomSubEntityDescriptor)
            If cEntMgrBase Is Nothing Then Throw (New ExceptionCustom.ACTEntityManagerIsNull("Entity manager was not found:" + sEntityName))
            ' Field Merge
            Dim cArrayList As Object = New ArrayList
            For Each cFieldDescriptor As CustomEntityFieldDescriptor In cEntMgrBase.GetCustomEntityFieldDescriptors
                ' Fields with no display name are skipped entirely.
                If cFieldDescriptor.DisplayName IsNot Nothing Then
                    If lShowColumnNames Then
                        ' With column names shown, the label adds the table and column. Display
                        ' name Budget in table CUST_PROJECTS, column BUDGET, gives "Budget
                        ' [CUST_PROJECTS.BUDGET]". Every other argument is the same in both
                        ' branches.
                        cArrayList.Add(New Objects.ObjectMergeField(cFieldDescriptor.ColumnName, cFieldDescriptor.DisplayName + " [" + cFieldDescriptor.TableName + "." + cFieldDescriptor.ColumnName + "]", cFieldDescriptor.ColumnName, cFieldDescriptor.DisplayName, cFieldDescriptor.Alias, cFieldDescriptor.TableName))
                    Else
                        cArrayList.Add(New Objects.ObjectMergeField(cFieldDescriptor.ColumnName, cFieldDescriptor.DisplayName, cFieldDescriptor.ColumnName, cFieldDescriptor.DisplayName, cFieldDescriptor.Alias, cFieldDescriptor.TableName))
                    End If
                End If
            Next
            Return cArrayList
        Catch ex As Exception
            Throw ex
        End Try

    End Function


    ''' <summary>
    ''' This function just returns the table values not the schema values.  We dont permit custom tables to contain various numbers types.
    ''' </summary>
    ''' <returns>String value</returns>
    ''' <remarks>This value needs to be stored on a MERGE DOCUMENT or TEMPLATE VIEW.  NONE of the other values.</remarks>
    Public Shared Function GetTableValue(ByVal FieldName As String, ByVal cCurrentEntityDataRow As DataRow, ByVal sEmptyReturnStringValue As String) As String

        ' Picks a formatting branch from the column's DataType name, falls back to
        ' sEmptyReturnStringValue when the text is empty, and runs the result through RTF-to-text
        ' conversion. A missing column or any error escaping a branch ends as ACTFieldNotFound.
        Try
            Dim RtnString As String = String.Empty
            Dim StringTest As String
            Dim DDateTest As New Date
            Dim ResultsInt As Integer
            Dim ResultsBool As Boolean

            'GetCurrent Type from field
            Select Case cCurrentEntityDataRow.Table.Columns(FieldName).DataType.ToString

                'Windows Value Types
                Case "System.String"
                    Try
                        ' A DBNull value cannot be assigned to a String. The cast throws, the
                        ' exception is swallowed, and RtnString stays empty, so the caller's empty
                        ' value is used.
                        StringTest = cCurrentEntityDataRow(FieldName)
                        ' In VB, comparing a String to Nothing is also true for "", so both null
                        ' and empty text leave RtnString empty.
                        If StringTest = Nothing Then
                            StringTest = "" 'intentionally empty

                        Else
                            RtnString = StringTest
                        End If
                    Catch ex As Exception

                    End Try

                Case "System.Int32"
                    ' DBNull.ToString gives an empty string, so null integers fall back to the
                    ' empty value. A zero integer still yields "0", unlike the decimal branch.
                    RtnString = cCurrentEntityDataRow(FieldName).ToString
                Case "System.Int16"
                    RtnString = cCurrentEntityDataRow(FieldName).ToString
                Case "System.Int64" 'Long
                    RtnString = cCurrentEntityDataRow(FieldName).ToString

                Case "System.Decimal" 'Currency, money and decimal fields map to system.decimal
                    RtnString = cCurrentEntityDataRow(FieldName).ToString

                    Try
                        ' The Decimal keeps its cents. If the conversion throws, for example
                        ' on DBNull, the exception is swallowed and the raw text from the line
                        ' above is kept.
                        Dim ResultsDec As Decimal = CType(cCurrentEntityDataRow(FieldName), Decimal)
                        ' A zero amount gives an empty string here, so the caller's empty
                        ' value is returned instead.
                        If ResultsDec = 0 Then
                            RtnString = ""
                        Else
                            ' The "c" format uses the current culture's currency pattern, so
                            ' 1234.5 becomes "$1,234.50" under en-US.
                            RtnString = ResultsDec.ToString("c")
                        End If

                    Catch ex As Exception

                    End Try

                Case "System.DateTime"

                    Try
                        ' DBNull cannot convert to Date; that throws and is swallowed, leaving
                        ' RtnString empty.
                        DDateTest = cCurrentEntityDataRow(FieldName)
                        ' A Date equal to Nothing is DateTime.MinValue, which is treated as no
                        ' entry.
                        If DDateTest = Nothing Then
                            RtnString = "" 'intentionally empty

                        Else
                            ' The current culture's long date pattern is used and the time part is
                            ' dropped.
                            RtnString = DDateTest.ToLongDateString

                        End If
                    Catch ex As Exception

                    End Try

                Case "System.Boolean"

                    Try
                        ' True gives "True" and false gives "False"; a DBNull value throws here
                        ' and leaves the result empty.
                        ResultsBool = cCurrentEntityDataRow(FieldName)
                        If ResultsBool Then
                            RtnString = (ResultsBool.ToString)
                        Else
                            RtnString = "False"
                        End If
                    Catch ex As Exception

                    End Try


                Case "System.Byte"
                    RtnString = cCurrentEntityDataRow(FieldName).ToString
                Case "System.Guid"
                    RtnString = cCurrentEntityDataRow(FieldName).ToString
                Case "System.Object"
                    RtnString = cCurrentEntityDataRow(FieldName).ToString


                Case Else
                    ' Types not listed, for example a System.Double or System.Single column, are
                    ' logged rather than thrown. RtnString stays empty, so the caller's empty
                    ' value comes back.
                    Dim results As String = "GetTableValue: " + cCurrentEntityDataRow.Table.Columns(FieldName).DataType.ToString + " unknown data type"
                    LogError.Write(New System.Exception(results), results)
            End Select

            'TEST FOR NO ENTRY OR EMPTY STRING
            If RtnString = String.Empty Then
                ' First fallback, applied before conversion so the caller's empty value is also
                ' run through RTF conversion.
                RtnString = sEmptyReturnStringValue
            End If

            ' Every value passes through RTF conversion, including numbers, dates and the
            ' caller's empty value. A new RichTextBox is created and disposed on each call.
            Using rtfTempBox As New System.Windows.Forms.RichTextBox()
                RtnString = RTF.ConvertMEMOtoASC(RtnString, rtfTempBox)
            End Using
            'AFTER CHANGING TO ASCII TEST FOR NO ENTRY OR EMPTY STRING
            If RtnString = String.Empty Then
                ' Second check, because the conversion can reduce non-empty input to an empty
                ' string.
                RtnString = sEmptyReturnStringValue
            End If
            Return RtnString


        Catch ex As Exception
            ' Any exception from the steps above is replaced by this one. The table label
            ' "CUST_Entity" is fixed, whatever table the row came from.
            Throw New ExceptionCustom.ACTFieldNotFound("ACT field was not found: ", FieldName, "CUST_Entity")
        End Try

    End Function


    ''' <summary>
    ''' Queues up an editor and define custom table environment
    ''' </summary>
    Public Shared Function CreateCustomTableLayout(ByVal HostApplication As Object, ByVal HostFrameWork As Act.Framework.ActFramework, ByVal EntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex), ByVal Preferences As Preferences_Impact, ByVal ShowEditorDialog As Boolean, ByVal extension As String) As String

        ' Asks the user for a file name and builds the full layout path from the shared preference
        ' folder, the name and the extension. It then creates a DesignerShell for that file and
        ' shows it modally only when ShowEditorDialog is set. It returns the path, or Nothing
        ' after a cancel, a blank name or any error.
        Try
            ' Folder is the preference path, a backslash, the support folder, and then the toolkit
            ' subfolder with its trailing backslash.
            Dim ToolkitPreferencePath As String = Gallanex.Common.Utilities.GallanexEnumorators.GetPreferencePath & "\" & Gallanex.Common.Utilities.GallanexEnumorators.GallanexSupportFolder + "Gallanex.UI.Toolkit\"
            Dim workgroupPath As String = HostFrameWork.SupplementalFileManager.Workgroup.Path.ToString
            Dim databaseName As String = HostFrameWork.CurrentDatabase

            Dim Preferences_View As Preferences_View = New Preferences_View(ToolkitPreferencePath, workgroupPath, databaseName, (EntityManager).ManagedEntity.Name, Preferences.SharedPreferences, String.Empty)

            Dim FileNaming As New Gallanex.Common.Views.frmNewFileName(Preferences_View, Preferences_View.PreferenceFolderShared)
            FileNaming.ShowDialog(HostApplication)
            If FileNaming.DialogResult = System.Windows.Forms.DialogResult.OK And FileNaming.GetFileName <> "" Then

                Windows.Forms.Cursor.Current = Cursors.WaitCursor
                ' The extension is joined exactly as given, so it must carry its own leading dot
                ' if one is wanted.
                Dim filenameandpath As String = Preferences_View.PreferenceFolderShared & FileNaming.GetFileName & extension

                Dim EntityItemEdit As New frmSubEntityItemEditGallanex(HostApplication, HostFrameWork, ACTData.ACTTableName.TBL_CUSTOM, Gallanex.Common.Utilities.GallanexEnumorators.EntityViewMode.Add, Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode.Add, EntityManager, Nothing, Nothing, Nothing, Nothing, Nothing, Preferences_View, Preferences, filenameandpath)

                EntityItemEdit = Nothing
                Windows.Forms.Cursor.Current = Cursors.WaitCursor
                Dim CustomEntityDescriptor = GetCustomEntityDescriptor(HostFrameWork, EntityManager.ManagedEntity.Name)
                Dim cDesignerShell As New Gallanex.UI.Designer.DesignerShell(filenameandpath, Nothing, ACTData.ACTTableName.TBL_CUSTOM, EntityManager.ManagedEntity.Name, HostApplication, HostFrameWork, CustomEntityDescriptor, True, True)
                ' When ShowEditorDialog is False the shell is built but never shown, and the path
                ' is still returned.
                If ShowEditorDialog Then
                    cDesignerShell.ShowDialog()
                End If
                Return filenameandpath
            End If

        Catch ex As Exception
            ' Errors are logged under this label and the method falls through to return Nothing.
            Gallanex.Common.Utilities.LogError.Write(ex, "uiBtnAddForm_Click")

        End Try
        Return Nothing

    End Function

    ''' <summary>
    ''' Opens an ACT CustomEntity Manager, note: a workaround to display the Gallanex menus has been added to this function to allow for custom entities to be edited.
    ''' </summary>
    ''' <param name="lShowWizard">If true, shows the Act Wizard in addition to the standard entity manager.</param>
    ''' <param name="Preferences_Toolkit">The Toolkit Preferences object.</param>
    Public Shared Sub OpenCustomEntityManager(ByVal HostApplication As Object, ByVal HostFrameWork As Act.Framework.ActFramework, ByVal lShowWizard As Boolean, ByVal Preferences_Toolkit As Preferences_Impact)
        ' Does nothing unless lShowWizard is True. The wizard lets the user pick a template, which
        ' either loads demo data or opens the entity definition dialog.
        Try

            If lShowWizard = True Then
                'Define some variables
                If Preferences_Toolkit Is Nothing Then
                    ' Default toolkit preferences are built here when the caller passed none.
                    Preferences_Toolkit = New Preferences_Impact(Gallanex.Common.Utilities.GallanexEnumorators.GetPreferencePath & "\" & Gallanex.Common.Utilities.GallanexEnumorators.GallanexSupportFolder & "Gallanex.UI.Toolkit\", HostFrameWork.SupplementalFileManager.Workgroup.Path.ToString, HostFrameWork.CurrentDatabase)
                End If
                Dim AvailView As ModuleOptions.AvailViewsDataTable
                AvailView = New ModuleOptions.AvailViewsDataTable
                AvailView = Preferences_Toolkit.LoadModulesDataSet(HostFrameWork)

                ' Launch the wizard interface
                Dim TemplateSelect As New frmEntityTemplates

                If TemplateSelect.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    ' The location value DEMO_DATA selects the demo-data loader. Any other
                    ' location is passed with the template name to the definition dialog, with no
                    ' entity selected.
                    If TemplateSelect.TemplateLocation = "DEMO_DATA" Then
                        DataSchema.addDemoData(HostFrameWork, HostApplication, TemplateSelect.TemplateName, True, Preferences_Toolkit.CurrentDatabaseFolder, AvailView)
                    Else
                        Call OpenDefineEntityGallanex(HostApplication, HostFrameWork, Nothing, TemplateSelect.TemplateName, TemplateSelect.TemplateLocation, Preferences_Toolkit)
                    End If
                End If

            End If

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "OpenCustomEntityManager")


        End Try
    End Sub

    ''' <summary>
    ''' Opens an ACT Custome Entity Manager, note: a workaround to display the Gallanex menus has been added to this function to allow for custom entities to be edited.
    ''' </summary>
    Public Shared Sub OpenCustomEntityManager(ByVal HostApplication As Object, ByVal HostFrameWork As Act.Framework.ActFramework, ByVal Preferences_Toolkit As Object)
        ' Opens the definition dialog without a wizard. Preferences_Toolkit is typed Object here
        ' and is converted late-bound when passed to the Preferences_Impact parameter.
        Try
            'Define some variables
            If Preferences_Toolkit Is Nothing Then
                Preferences_Toolkit = New Preferences_Impact(Gallanex.Common.Utilities.GallanexEnumorators.GetPreferencePath & "\" & Gallanex.Common.Utilities.GallanexEnumorators.GallanexSupportFolder & "Gallanex.UI.Toolkit\", HostFrameWork.SupplementalFileManager.Workgroup.Path.ToString, HostFrameWork.CurrentDatabase)
            End If
            ' With no sub-entities the dialog opens with no entity selected; otherwise it opens on
            ' the first descriptor in the returned array.
            If HostFrameWork.CustomEntities.GetCustomSubEntities.Length = 0 Then
                Call OpenDefineEntityGallanex(HostApplication, HostFrameWork, Nothing, Nothing, Nothing, Preferences_Toolkit)
            Else
                Call OpenDefineEntityGallanex(HostApplication, HostFrameWork, HostFrameWork.CustomEntities.GetCustomSubEntities()(0).Name, Nothing, Nothing, Preferences_Toolkit)
            End If

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "OpenCustomEntityManager")


        End Try
    End Sub

    ''' <summary>
    ''' Define a custom entity
    ''' </summary>
    Public Shared Sub OpenDefineEntityGallanex(ByVal HostApplication As Object, ByVal HostFrameWork As Act.Framework.ActFramework, ByVal sEntityName As String, ByVal sTemplateName As String, ByVal sTemplateNameandPath As String, ByVal Preferences_Toolkit As Preferences_Impact)
        ' Shows the entity definition wizard only when ACTData.CanUserModifyDatabase allows it.
        ' Otherwise it tells the user whether the block comes from a remote subscriber database or
        ' from missing privileges.
        Try
            'Define some variables
            If Preferences_Toolkit Is Nothing Then
                Preferences_Toolkit = New Preferences_Impact(Gallanex.Common.Utilities.GallanexEnumorators.GetPreferencePath & "\" & Gallanex.Common.Utilities.GallanexEnumorators.GallanexSupportFolder & "Gallanex.UI.Toolkit\", HostFrameWork.SupplementalFileManager.Workgroup.Path.ToString, HostFrameWork.CurrentDatabase)
            End If
            Dim AvailView As ModuleOptions.AvailViewsDataTable
            AvailView = New ModuleOptions.AvailViewsDataTable
            AvailView = Preferences_Toolkit.LoadModulesDataSet(HostFrameWork)
            If ACTData.CanUserModifyDatabase(HostFrameWork) Then
                Dim cEntity As Act.Framework.CustomEntities.CustomEntityDescriptor = Nothing
                If sEntityName IsNot Nothing Then
                    Try
                        ' A failed lookup is swallowed, so the wizard still opens, with cEntity
                        ' left as Nothing.
                        cEntity = GetCustomEntityDescriptor(HostFrameWork, sEntityName)
                    Catch ex As Exception
                    End Try
                End If
                Dim isTemplate As Boolean = False
                ' Template mode needs both values. Because VB treats "" as equal to Nothing, an
                ' empty name or path counts as absent.
                If sTemplateName <> Nothing And sTemplateNameandPath <> Nothing Then
                    isTemplate = True
                End If
                ' The Using block disposes the wizard form once its modal dialog closes.
                Using EntityDefWizard As New frmEntityDefine(HostApplication, HostFrameWork, cEntity, AvailView, sTemplateName, sTemplateNameandPath, isTemplate, Preferences_Toolkit, True)
                    EntityDefWizard.ShowDialog()
                End Using
            Else
                ' Subscriber databases get an information message; all other refusals get a
                ' privileges warning.
                If HostFrameWork.ActDatabase.IsSubscriber = True Then
                    System.Windows.Forms.MessageBox.Show("You cannot make changes to a remote database .", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    System.Windows.Forms.MessageBox.Show("You do not have privileges to make changes to the database .", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
            End If

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "CustomEntityManager")

        End Try
    End Sub


    ''' <summary>
    ''' Updates a database description
    ''' </summary>
    Shared Function UpdateDescription(ByVal HostFramework As Act.Framework.ActFramework,
                                      ByVal Descriptor As Act.Framework.CustomEntities.CustomEntityDescriptor,
                                      ByVal sDescription As String) As Act.Framework.CustomEntities.CustomEntityDescriptor
        ' Changes the entity description under a schema lock and returns the same descriptor
        ' object it was given. Errors from the update itself are rethrown after cleanup, while
        ' errors from unlocking or refreshing are ignored.
        Try
            ' Descriptor notifications are suspended around the change; the Finally below resumes
            ' them on both success and failure.
            Act.Framework.Database.DescriptorBaseManager.SuspendNotification()
            HostFramework.Database.LockDatabase(Act.Framework.DatabaseLockReason.Schema)
            Try
                HostFramework.CustomEntities.UpdateCustomEntityDescription(Descriptor, sDescription)
            Catch
                ' On failure the lock is released here before rethrowing, so the unlock below runs
                ' only after a successful update.
                HostFramework.Database.UnlockDatabase()
                Throw
            Finally
                Act.Framework.Database.DescriptorBaseManager.ResumeNotification()
            End Try
            Try
                HostFramework.Database.UnlockDatabase()
                ' The schema is refreshed after unlocking so the changed description shows up in
                ' the framework's field schema.
                HostFramework.Fields.RefreshSchema()

            Catch ex As Exception
            End Try
            Return Descriptor


        Catch ex As Exception
            Throw
        End Try


    End Function

    ''' <summary>
    ''' Updates a custom entity descriptor; sets display name
    ''' </summary>
    Shared Function UpdateDisplayName(
                                      ByVal HostFramework As Act.Framework.ActFramework,
                                      ByVal Descriptor As Act.Framework.CustomEntities.CustomEntityDescriptor,
                                      ByVal sDisplayname As String) As Act.Framework.CustomEntities.CustomEntityDescriptor

        ' Same lock, suspend, update, resume, unlock and refresh sequence as UpdateDescription,
        ' applied to the display name.
        Try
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
                HostFramework.Database.UnlockDatabase()
                HostFramework.Fields.RefreshSchema()
            Catch ex As Exception
            End Try

            Return Descriptor
        Catch ex As Exception
            Throw
        End Try

    End Function


    ''' <summary>
    ''' Displays a sub table form
    ''' </summary>
    Shared Function SubEntityFieldEdit(ByVal HostFramework As Act.Framework.ActFramework, ByVal cFieldDescriptor As Act.Framework.Database.FieldDescriptor, ByVal cEntityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor) As DialogResult
        ' Shows the field editor for one field. A null field descriptor produces an error message
        ' and returns Cancel without opening the form. If an exception is logged, the function
        ' falls off its end and returns DialogResult.None.
        Try
            If cFieldDescriptor Is Nothing Then
                System.Windows.Forms.MessageBox.Show("Could not edit the field in the current database: " + HostFramework.CurrentDatabase + vbCr + vbCr + "It could be a system field, if not please rebuilds the database schema using the ACTDiag.exe tool.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return DialogResult.Cancel
            End If

            Dim CustomSubEntityFieldEdit As New frmSubEntityFieldsGallanex(HostFramework, cEntityDescriptor, cFieldDescriptor)
            Return CustomSubEntityFieldEdit.ShowDialog
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "UpdateFieldDescription")
        End Try
    End Function


End Class
