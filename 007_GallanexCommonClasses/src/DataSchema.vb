' Keeps the custom sub-entity tables of an ACT database in the shape the plug-in needs, creates an
' Automobiles demo table, and builds DataSets that describe field schemas. UpdateSchema and
' CheckForRequiredFields test tables with RequiredFieldsExists. When fields are missing and the
' user may change the database, they call AddRequiredFields between SuspendNotification and
' ResumeNotification, then release its lock with UnlockDatabase and refresh the field schema.
' Schema DataSets are filled in code, from ACT field descriptors through PopulateAttributes, or
' from an XML template, and PopulateDataSetfromTemplate chooses among these. Most failures are
' logged and become False or Nothing.
#Region "Imports"
Imports Act.Shared.Collections
Imports Act.Framework
Imports Act.Framework.Filters.FilterServer
Imports Act.Framework.DesignerComponents
Imports Gallanex.Common.Utilities
Imports Act.Framework.CustomEntities
Imports Act.Framework.Attributes
Imports System.Xml
Imports System.Data.SqlClient
Imports Act.Framework.ComponentModel
#End Region

''' <summary>
''' Every member is Shared or a constant, so the class holds no state of its own. Where a method
''' does not take the running application or framework as an argument, it uses CommonPlugin.ACTAPP
''' or CommonPlugin.ACTFM.
''' </summary>
Public Class DataSchema
    ''' <summary>
    ''' Acts as a key in two places: PopulateDemoData branches on it to build the Automobiles table,
    ''' and PopulateSchemaInCode branches on it to return that table's fourteen field definitions.
    ''' PopulateDemoData passes the same text as a literal rather than this constant, so the two
    ''' must stay identical.
    ''' </summary>
    Public Const AutoDemo1 As String = "Automobiles - with 3 demo records added onto MyRecord"
    ''' <summary>
    ''' Selects the ten email-campaign field definitions in PopulateSchemaInCode. PopulateDemoData
    ''' returns True for it without touching the database.
    ''' </summary>
    Public Const EmailCampaign1 As String = "Email Campaign Manager"
    Public Const GallanexRelations As String = "Gallanex Relation Table"
    ''' <summary>
    ''' Selects five extended activity fields in PopulateSchemaInCode: one decimal, two yes/no flags
    ''' and two date-times.
    ''' </summary>
    Public Const GallanexExtendedActivity As String = "Gallanex Extened Activities fields"
    Public Const GallanexExtendedOpportunity As String = "Gallanex Extened Opportunities fields"
#Region "Database"
    ''' <summary>
    ''' Shows the backup dialog with a suggested path and, on OK, runs a full, maximally compressed
    ''' backup through the framework. Returns True only when the user confirmed and BackupDatabase
    ''' returned without throwing. A cancelled dialog and a logged exception both return False, so
    ''' callers cannot tell them apart.
    ''' </summary>
    Public Shared Function BackUpDatabase()
        Dim v As System.Version
        Dim m As System.Reflection.Assembly = Nothing
        ' GetEntryAssembly is Nothing when the process was started from unmanaged code. In that
        ' case the calling assembly's version supplies the major number for the folder.
        If System.Reflection.Assembly.GetEntryAssembly Is Nothing Then
            m = System.Reflection.Assembly.GetCallingAssembly
        Else
            m = System.Reflection.Assembly.GetEntryAssembly
        End If
        v = m.GetName.Version
        Try
            Using frm As New frmBackUpDatabase
            ' Only the major version goes into the default folder. For example, version 20.1 gives
            ' "...\ACT\ACT for Windows 20\Backup\GALLANEX <database>.zip". The user can edit this
            ' path before confirming.
            frm.txtFileName.Text = System.Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\ACT\ACT for Windows " & v.Major.ToString & "\Backup\GALLANEX " & CommonPlugin.ACTFM.CurrentDatabase & ".zip"
            ' Only OK continues. Any other result leaves the Using block, which disposes the form,
            ' and the method returns False.
            If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
                Dim sFileName As String = frm.txtFileName.Text
                Dim sPassword As String = String.Empty
                ' An unchecked box sends an empty password. A checked one sends the first password
                ' box trimmed, so leading and trailing spaces are not part of the password.
                If frm.chkPassWordProtectFile.CheckState = CheckState.Checked Then
                    sPassword = frm.txtPassword1.Text.Trim()
                End If
                Dim type As Act.Framework.SupplementalFiles.CompressionType = Act.Framework.SupplementalFiles.CompressionType.Maximum
                Dim backupType As Act.Framework.Database.DatabaseBackupType = Act.Framework.Database.DatabaseBackupType.Full
                ' BackupProgressBarUpdate is passed as the progress callback. Returning from
                ' inside Using still disposes the dialog before the caller resumes.
                CommonPlugin.ACTAPP.ActFramework.BackupDatabase(sFileName, sPassword, type, AddressOf BackupProgressBarUpdate, backupType)
                Return True
            End If
            End Using
        Catch ex As Exception
            LogError.Write(ex, "DataSchema:BackUpDatabase")
        End Try
        Return False
    End Function
    ''' <summary>
    ''' Progress callback handed to BackupDatabase by AddressOf. Its single ProgressInfoEventArgs
    ''' parameter must keep matching the delegate the framework expects.
    ''' </summary>
    Friend Shared Sub BackupProgressBarUpdate(ByVal e As Act.Framework.SupplementalFiles.ProgressInfoEventArgs)
        Dim sMessage As String = String.Empty
    End Sub
    ''' <summary>
    ''' Convenience overload that passes the application's ActFramework to the framework overload,
    ''' with the same result rules.
    ''' </summary>
    Public Shared Function UpdateSchema(ByVal HostApplication As Act.UI.ActApplication, ByVal lPromptForBackup As Boolean) As Boolean
        Return UpdateSchema(HostApplication.ActFramework, lPromptForBackup)
    End Function
    ''' <summary>
    ''' Scans every custom sub-entity for the five required fields. If any table lacks them, it adds
    ''' them to all tables after an optional backup prompt. Returns True when no table needed work
    ''' or the update finished. Returns False when work was needed but the backup failed, the user
    ''' lacked rights, or an exception was logged. Example: with two tables where the second lacks
    ''' ChildEntityName, the scan stops at the second; with rights, both tables are updated and the
    ''' result is True.
    ''' </summary>
    Public Shared Function UpdateSchema(ByVal HostFramework As ActFramework, ByVal lPromptForBackup As Boolean) As Boolean
        Dim lNeedtoUpdateSchema As Boolean = False
        'If update is needed find it here. This resets lNeedtoUpdateSchema to True
        Try
            ' The loop exits at the first table missing a field, so one incomplete table is enough
            ' to trigger the update.
            Dim cEntityDescriptors As Act.Framework.CustomEntities.CustomEntityDescriptor() = HostFramework.CustomEntities.GetCustomSubEntities()
            Dim cEntityDescriptor As CustomEntityDescriptor
            For i As Integer = 0 To cEntityDescriptors.Length - 1
                cEntityDescriptor = cEntityDescriptors(i)
                Dim cEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex) = Nothing
                ' Tries the typed manager first. When the framework returns Nothing for this
                ' descriptor, it falls back to CustomSubEntity.GetEntityManager by table name.
                cEntityManager = HostFramework.CustomEntities.GetSubEntityManager(Of CustomSubEntityGallanex)(cEntityDescriptor)
                If cEntityManager Is Nothing Then
                    cEntityManager = CustomSubEntity.GetEntityManager(HostFramework, cEntityDescriptor.Name)
                End If
                Try
                    If cEntityManager IsNot Nothing Then
                        ' The flag is overwritten for each table, but the loop exits as soon as it
                        ' becomes True, so it is always False when the next table is reached.
                        lNeedtoUpdateSchema = Not RequiredFieldsExists(cEntityManager)
                    Else
                        ' A table with no manager counts as needing nothing. The thrown exception
                        ' only logs that table in the catch below, after which the scan moves on.
                        lNeedtoUpdateSchema = False
                        Throw New Exception("cEntitymanager is nothing")
                    End If
                Catch ex As Exception
                    ' If RequiredFieldsExists throws, the assignment above never happens and the
                    ' flag keeps its earlier False, so a table that cannot be read never triggers
                    ' the update by itself.
                    LogError.Write(ex, "UpdateSchema:lNeedtoUpdateSchema=RequiredFieldsExists")
                End Try
                If lNeedtoUpdateSchema Then
                    Exit For
                End If
            Next
        Catch ex As Exception
            LogError.Write(ex, "UpdateSchema:set::lNeedtoUpdateSchema")
        End Try
        If lNeedtoUpdateSchema Then
            Try
                ' Rights are checked before the backup prompt, so a user without rights sees only
                ' the explanatory message and gets False.
                If ACTData.CanUserModifyDatabase(HostFramework) Then
                    If lPromptForBackup Then
                        If MessageBox.Show("The toolkit needs to update the custom tables for new features." & vbCr & vbCr & " Do you want to do a backup your database first?", "Toolkit", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = System.Windows.Forms.DialogResult.Yes Then
                            ' A failed or cancelled backup stops before any schema change and
                            ' returns False. Answering No to the prompt skips the backup and goes
                            ' on to the update.
                            If Not DataSchema.BackUpDatabase() Then Return False
                            MessageBox.Show("Backup completed.", "Gallanex.UI.Impact.v4", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If
                    End If
                    ' Notifications are suspended around the field additions and resumed
                    ' afterwards. An exception in between jumps to the catch, so
                    ' ResumeNotification, UnlockDatabase and RefreshSchema run only on the success
                    ' path.
                    Act.Framework.Database.DescriptorBaseManager.SuspendNotification()
                    Dim cEntityDescriptors As Act.Framework.CustomEntities.CustomEntityDescriptor() = HostFramework.CustomEntities.GetCustomSubEntities()
                    Dim cEntityDescriptor As CustomEntityDescriptor
                    ' Fields are added to every sub-entity, including tables the scan found
                    ' complete or never reached.
                    For i As Integer = 0 To cEntityDescriptors.Length - 1
                        cEntityDescriptor = cEntityDescriptors(i)
                        DataSchema.AddRequiredFields(HostFramework, cEntityDescriptor)
                    Next
                    ' AddRequiredFields locks the database on each call and never unlocks it. This
                    ' single call after the loop is the only unlock on this path.
                    HostFramework.Database.UnlockDatabase()
                    Act.Framework.Database.DescriptorBaseManager.ResumeNotification()
                    ' Refreshes the framework's field schema after the additions. The Return True
                    ' that follows is reached only when every step before it completed.
                    HostFramework.Fields.RefreshSchema()
                    Return True
                Else
                    ' A subscriber database is sent to the master for the update. Any other
                    ' refusal is reported as missing administrator rights.
                    If HostFramework.ActDatabase.IsSubscriber Then
                        MessageBox.Show("The toolkit needs to update the database schema on the master database. Please log on to the master to perform the update. After the update please resync this remote datebase.", "Toolkit", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Else
                        MessageBox.Show("The toolkit needs to update the database schema. Please log on as 'Administrator' to perform the update.", "Toolkit", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                End If
            Catch ex As Exception
                LogError.Write(ex, "UpdateSchema:HostFramework")
            End Try
        End If
        ' Reached when no update ran. Gives True when every scanned table was complete, and False
        ' when an update was needed but was refused or failed.
        Return Not lNeedtoUpdateSchema
    End Function
    ''' <summary>
    ''' Locks the database for administration, then creates the five bookkeeping fields on the given
    ''' sub-entity. Each field has the same text as name and alias, so RequiredFieldsExists can find
    ''' it by alias. It never unlocks, so callers must call UnlockDatabase afterwards. Returns True
    ''' after all five calls. An exception is logged and the function ends without a Return, giving
    ''' False, and fields created before the failure stay in place.
    ''' </summary>
    Public Shared Function AddRequiredFields(ByVal HostFramework As ActFramework, ByVal cEntityDescriptor As CustomEntityDescriptor) As Boolean
        Try
            HostFramework.Database.LockDatabase(Act.Framework.DatabaseLockReason.Administration)
            ' The yes/no flag has length 1, the two ID fields 36 characters and the two name
            ' fields 56 characters. Changing an alias here requires the same change in
            ' RequiredFieldsExists.
            CustomSubEntity.SubEntityFieldCreate(HostFramework, cEntityDescriptor, "Completed", "Completed", Act.Framework.Database.FieldDataType.YesNo, 1, 0, 0, True, False, "", Nothing, Nothing)
            CustomSubEntity.SubEntityFieldCreate(HostFramework, cEntityDescriptor, "ParentEntityID", "ParentEntityID", Act.Framework.Database.FieldDataType.Char, 36, 0, 0, True, False, "", Nothing, Nothing)
            CustomSubEntity.SubEntityFieldCreate(HostFramework, cEntityDescriptor, "ParentEntityName", "ParentEntityName", Act.Framework.Database.FieldDataType.Char, 56, 0, 0, True, False, "", Nothing, Nothing)
            CustomSubEntity.SubEntityFieldCreate(HostFramework, cEntityDescriptor, "ChildEntityID", "ChildEntityID", Act.Framework.Database.FieldDataType.Char, 36, 0, 0, True, False, "", Nothing, Nothing)
            CustomSubEntity.SubEntityFieldCreate(HostFramework, cEntityDescriptor, "ChildEntityName", "ChildEntityName", Act.Framework.Database.FieldDataType.Char, 56, 0, 0, True, False, "", Nothing, Nothing)
            Return True
        Catch ex As Exception
            LogError.Write(ex, "AddRequiredFields:cEntityDescriptor")
        End Try
    End Function
    ''' <summary>
    ''' Returns True only when all five aliases resolve to field descriptors, and returns False at
    ''' the first one that is missing. A Nothing manager shows a message box and returns False by
    ''' falling off the end. Exceptions from the lookups are rethrown, so callers such as
    ''' UpdateSchema wrap the call in their own Try.
    ''' </summary>
    Public Shared Function RequiredFieldsExists(ByVal cEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)) As Boolean
        Try
            If cEntityManager Is Nothing Then
                MessageBox.Show("cEntityManager can not be nothing.", "Impact", MessageBoxButtons.OK)
            Else
                Dim fieldDescriptor As CustomEntityFieldDescriptor
                fieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias("Completed", cEntityManager)
                If fieldDescriptor Is Nothing Then Return False
                fieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityID", cEntityManager)
                If fieldDescriptor Is Nothing Then Return False
                fieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityName", cEntityManager)
                If fieldDescriptor Is Nothing Then Return False
                fieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias("ChildEntityID", cEntityManager)
                If fieldDescriptor Is Nothing Then Return False
                fieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias("ChildEntityName", cEntityManager)
                If fieldDescriptor Is Nothing Then Return False
                Return True
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Makes sure one named sub-entity has the five required fields and adds them when missing.
    ''' Returns False when the table does not exist, the user declines, rights are lacking, the
    ''' fields are still absent after adding, or an exception is logged. Returns True when the
    ''' fields were present or are present after the add.
    ''' </summary>
    Public Shared Function CheckForRequiredFields(ByVal HostFramework As ActFramework, ByVal sEntityName As String, ByVal lDisplayMessage As Boolean) As Boolean
        Try
            Dim cEntityDescriptor As CustomEntityDescriptor = Nothing
            Dim cEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex) = Nothing

            'first check to make sure table exists
            cEntityDescriptor = CustomSubEntity.GetCustomEntityDescriptor(HostFramework, sEntityName)
            ' A missing table ends the check with False and no message, even when lDisplayMessage
            ' is True.
            If cEntityDescriptor Is Nothing Then
                Return False
            End If
            'now check to see if the required fields have been added
            cEntityManager = HostFramework.CustomEntities.GetSubEntityManager(Of CustomSubEntityGallanex)(cEntityDescriptor)
            If RequiredFieldsExists(cEntityManager) Then
                Return True
            Else
                'fields do not exist Add them.
                Dim blRet As Boolean = True
                ' With lDisplayMessage False nothing is asked and blRet stays True, so the fields
                ' are added without a prompt when rights allow.
                If lDisplayMessage Then
                    ' The default button is Button2, which is No, so pressing Enter declines.
                    If MessageBox.Show("The toolkit needs to add the required fields into the " & sEntityName & " table." & vbCr & vbCr & "Add the 'parent/child' field now?", "Gallanex.UI.Impact.v4", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.Yes Then
                        blRet = True
                    Else
                        blRet = False
                    End If
                End If
                If blRet Then
                    'adds the required fields to the table
                    If ACTData.CanUserModifyDatabase(HostFramework) Then
                        ' Uses the same suspend, add, unlock, resume order as UpdateSchema. A user
                        ' without rights skips this block silently, and the re-check below reports
                        ' the outcome.
                        Act.Framework.Database.DescriptorBaseManager.SuspendNotification()
                        DataSchema.AddRequiredFields(HostFramework, cEntityDescriptor)
                        HostFramework.Database.UnlockDatabase()
                        Act.Framework.Database.DescriptorBaseManager.ResumeNotification()
                        ' The schema refresh goes through the shared CommonPlugin.ACTFM rather
                        ' than through HostFramework.
                        CommonPlugin.ACTFM.Fields.RefreshSchema()
                    End If
                End If
                ' This second check decides the result. Declining or lacking rights still ends
                ' here, shows the NOT updated message when messages are on, and returns False.
                If RequiredFieldsExists(cEntityManager) Then
                    If lDisplayMessage Then
                        MessageBox.Show("The " & sEntityName & " table was updated and will be added to the layout.", "Gallanex.UI.Impact.v4", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                    Return True
                Else
                    If lDisplayMessage Then
                        MessageBox.Show("ERROR: The " & sEntityName & " table was NOT updated.", "Gallanex.UI.Impact.v4", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If
                    Return False
                End If
            End If
        Catch ex As Exception
            ' Any exception, including one rethrown by RequiredFieldsExists, is logged and the
            ' method returns False.
            LogError.Write(ex, "frmEntitySelect:CheckForRequiredFields")
        End Try
        Return False
    End Function
#End Region
#Region "Demo Data"
    ''' <summary>
    ''' Wrapper over PopulateDemoData that supplies CommonPlugin.ACTAPP. Its argument order differs
    ''' from PopulateDemoData's: here the demo name comes before the folder, there the folder comes
    ''' first. DoEvents after success lets the UI process pending messages before the caller
    ''' continues.
    ''' </summary>
    Public Shared Function addDemoData(ByVal HostFramework As ActFramework, ByVal sDemoDataName As String, ByVal lAskUser As Boolean, ByVal sAppDataFolder As String, ByVal dsSubEntities As DataSet) As Boolean
        Try
            If DataSchema.PopulateDemoData(HostFramework, sAppDataFolder, sDemoDataName, dsSubEntities, CommonPlugin.ACTAPP, lAskUser) Then
                System.Windows.Forms.Application.DoEvents()
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            LogError.Write(ex, "addDemoData")
        End Try
        Return False
    End Function
    ''' <summary>
    ''' Creates the demo table named by sDemoName after an optional OK/Cancel prompt and a rights
    ''' check. For AutoDemo1 it builds the Automobiles sub-entity under Contacts, registers a view
    ''' row in dsSubEntities, writes missing support files, and adds three records linked to My
    ''' Record. EmailCampaign1 and any unknown name return True without changes. Cancel, an existing
    ''' Automobiles table, missing rights, or an exception return False.
    ''' </summary>
    Public Shared Function PopulateDemoData(ByVal HostFramework As ActFramework, ByVal sAppDataFolder As String, ByVal sDemoName As String, ByVal dsSubEntities As DataSet, ByVal ACTAPP As Act.UI.ActApplication, ByVal lAskUser As Boolean) As Boolean
        Try
            ' Starts as OK so that, when lAskUser is False, the prompt is skipped and the method
            ' goes straight on.
            Dim result As DialogResult = DialogResult.OK
            If lAskUser = True Then
                Dim sMessage As String = "The Gallanex Toolkit would like to add a demo table. This table only holds three records and can be removed at any time." & vbCr & vbCr & "Click 'OK' to create the demo table."
                result = MessageBox.Show(sMessage, "Gallanex.UI.Impact.v4", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
            End If
            ' Cancel skips the whole block and reaches the final Return False.
            If (result = Windows.Forms.DialogResult.OK) Then
                If ACTData.CanUserModifyDatabase(HostFramework) Then
                    Dim CustomEntityDescriptor As CustomEntityDescriptor
                    Dim schemaDataSet As DataSet
                    Dim dsSchema As DataSet
                    Dim dr As DataRow
                    Dim sDefaultBitmapPath As String
                    Dim sDefaultScriptFilePath As String
                    Dim sDefaultListViewLayout As String
                    Dim sDefaultContactViewLayout As String
                    Dim CustomEntity As CustomSubEntityGallanex
                    Dim sTableName As String
                    Dim sDisplayName As String
                    Dim sDescription As String
                    Dim xmlIcon As System.Drawing.Bitmap
                    Dim cEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
                    Dim numericPrice As Decimal
                    Dim entitySource As Object
                    Dim CustomEntityList As CustomEntityList(Of CustomSubEntityGallanex)
                    Select Case sDemoName
                        ' Makes no database change and reports success.
                        Case EmailCampaign1
                            'start up some variables
                            schemaDataSet = dsSubEntities
                            Return True
                        Case AutoDemo1

                            sTableName = "Automobiles"
                            sDisplayName = "Automobiles"
                            sDescription = "Demo custom table for Automobiles"

                            'Make Sure the view name does not exists
                            Dim ceTesting As CustomEntityDescriptor = CustomSubEntity.GetCustomEntityDescriptor(HostFramework, sTableName)
                            If Not ceTesting Is Nothing Then
                                MessageBox.Show("View name of '" & sTableName & "' already exist! Can not add demo data to an existing custom table.", "Gallanex.UI.Impact.v4", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                Return False
                            End If

                            ' The wait cursor covers only building the schema and creating the
                            ' table. The previous cursor is restored right after NewSubEntity
                            ' returns.
                            Dim myCursor As Cursor = System.Windows.Forms.Cursor.Current
                            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
                            ' The DEMO_DATA route builds the fourteen Automobiles field rows in
                            ' code through PopulateSchemaInCode. If that returns Nothing after a
                            ' logged error, the next line throws and the outer catch returns
                            ' False.
                            dsSchema = DataSchema.PopulateDataSetfromTemplate("Automobiles - with 3 demo records added onto MyRecord", "DEMO_DATA")
                            ' Creates the table as a sub-entity of Contacts from the Schema table,
                            ' using the same text for table name and display name.
                            CustomEntityDescriptor = CustomSubEntity.NewSubEntity(HostFramework, sTableName, sDisplayName, Act.Framework.CustomEntities.ParentEntity.Contacts, True, sDescription, dsSchema.Tables("Schema"))
                            System.Windows.Forms.Cursor.Current = myCursor
                            'Add a view for the custom table just created
                            dr = dsSubEntities.Tables("CustomViews").NewRow()
                            dr("ID") = System.Guid.NewGuid()
                            dsSubEntities.Tables("CustomViews").Rows.Add(dr)
                            ' The icon and bitmap are read from embedded resources and stored as
                            ' byte arrays.
                            dr("icon") = Gallanex.Common.Utilities.Images.ConvertIconToBytes(Gallanex.Common.Utilities.Images.GetEmbeddedIcon("Gallanex.UI.Toolkit.Automobiles.ico"))
                            dr("bitmap") = Gallanex.Common.Utilities.Images.ConvertImageToBytes(Gallanex.Common.Utilities.Images.GetEmbeddedBitmap("Gallanex.UI.Toolkit.Automobiles.bmp"), System.Drawing.Imaging.ImageFormat.Bmp)
                            dr("DisplayName") = sDisplayName
                            dr("Name") = sTableName
                            dr("Description") = String.Empty
                            dr("Tab") = True
                            dr("Menu") = True
                            dr("View") = True
                            ' AcceptChanges marks the new row Unchanged, so it no longer appears
                            ' in GetChanges or as an insert for a data adapter. Code that saves
                            ' CustomViews cannot rely on the row's Added state.
                            dsSubEntities.Tables("CustomViews").AcceptChanges()
                            ' Support files live under the workgroup supplemental folder in
                            ' Gallanex\Toolkit. A file already there is kept. A missing one is
                            ' written from an embedded resource.
                            sDefaultBitmapPath = ACTAPP.ActFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Gallanex\Toolkit\" & "AUTOMOBILES" & ".bmp"
                            sDefaultScriptFilePath = ACTAPP.ActFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Gallanex\Toolkit\" & "AUTOMOBILES" & ".dly"
                            sDefaultContactViewLayout = ACTAPP.ActFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Gallanex\Toolkit\" & "AUTOMOBILES.AUTOMOBILES ContactView.Layout"
                            sDefaultListViewLayout = ACTAPP.ActFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Gallanex\Toolkit\" & "AUTOMOBILES.AUTOMOBILES ListView.Layout"
                            ' If the toolkit folder under the workgroup path does not exist, each
                            ' Save below fails and its empty catch leaves that file absent without
                            ' any message.
                            If Not System.IO.File.Exists(sDefaultBitmapPath) Then
                                Try
                                    xmlIcon = Gallanex.Common.Utilities.Images.GetEmbeddedBitmap("AUTOMOBILES.bmp")
                                    xmlIcon.Save(sDefaultBitmapPath)
                                    xmlIcon.Dispose()
                                Catch ex As Exception
                                End Try
                            End If
                            If Not System.IO.File.Exists(sDefaultScriptFilePath) Then
                                Try
                                    ' The script file and both layouts are embedded XML documents,
                                    ' saved as they are under their target names.
                                    Dim doc As System.Xml.XmlDocument = XMLFiles.GetEmbeddedXML("AUTOMOBILES.dly")
                                    doc.Save(sDefaultScriptFilePath)
                                Catch ex As Exception
                                End Try
                            End If
                            If Not System.IO.File.Exists(sDefaultContactViewLayout) Then
                                Try
                                    Dim doc As System.Xml.XmlDocument = XMLFiles.GetEmbeddedXML("Auto_BaseLayout.Layout")
                                    doc.Save(sDefaultContactViewLayout)
                                Catch ex As Exception
                                End Try
                            End If
                            If Not System.IO.File.Exists(sDefaultListViewLayout) Then
                                Try
                                    Dim doc As System.Xml.XmlDocument = XMLFiles.GetEmbeddedXML("AutoList_BaseLayout.Layout")
                                    doc.Save(sDefaultListViewLayout)
                                Catch ex As Exception
                                End Try
                            End If
                            ' Falls back to a lookup by name when NewSubEntity returned Nothing.
                            If CustomEntityDescriptor Is Nothing Then CustomEntityDescriptor = CustomSubEntity.GetCustomEntityDescriptor(HostFramework, sTableName)
                            ' The manager comes from ACTAPP's framework while the contacts below
                            ' come from HostFramework. The two must refer to the same database for
                            ' the records to land in the new table.
                            cEntityManager = ACTAPP.ActFramework.CustomEntities.GetSubEntityManager(Of CustomSubEntityGallanex)(CustomEntityDescriptor)

                            ' Declared As Object, so DataSource and AddNew are late-bound calls
                            ' here, which compile only with Option Strict Off. AddNew's result is
                            ' converted to the typed entity class when it is assigned.
                            entitySource = New BindingSource
                            'Here's where the records are added to the table.
                            ' This record is added for the myRecord contact
                            CustomEntityList = CustomSubEntity.GetEntityList(cEntityManager, HostFramework.Contacts.GetMyRecord, Nothing, Nothing)
                            entitySource.DataSource = CustomEntityList
                            CustomEntity = entitySource.AddNew()
                            ' Each record is linked to My Record before its fields are filled.
                            CustomEntity.SetContacts(HostFramework.Contacts.GetContactAsContactList(HostFramework.Contacts.GetMyRecord))
                            ' Fields are found by alias. An alias missing from the AutoDemo1
                            ' schema yields Nothing, so the SetValue call throws and the outer
                            ' catch returns False, with earlier records already saved. These
                            ' aliases must match those in PopulateSchemaInCode.
                            CustomSubEntity.GetFieldDescriptorByAlias("VIN", cEntityManager).SetValue(CustomEntity, "VIN Number")
                            CustomSubEntity.GetFieldDescriptorByAlias("Make", cEntityManager).SetValue(CustomEntity, "Chevy")
                            CustomSubEntity.GetFieldDescriptorByAlias("Model", cEntityManager).SetValue(CustomEntity, "Corvette")
                            CustomSubEntity.GetFieldDescriptorByAlias("Manufacturer", cEntityManager).SetValue(CustomEntity, "Chevrolet")
                            CustomSubEntity.GetFieldDescriptorByAlias("Body Color", cEntityManager).SetValue(CustomEntity, "Roman Red")
                            CustomSubEntity.GetFieldDescriptorByAlias("Interior Color", cEntityManager).SetValue(CustomEntity, "Black")
                            CustomSubEntity.GetFieldDescriptorByAlias("SalesPerson", cEntityManager).SetValue(CustomEntity, "Sam Rivers")
                            ' Odometer is a Number field, typed System.Decimal in the schema, and
                            ' receives an Integer value.
                            CustomSubEntity.GetFieldDescriptorByAlias("Odometer", cEntityManager).SetValue(CustomEntity, 40000)
                            CustomSubEntity.GetFieldDescriptorByAlias("Year", cEntityManager).SetValue(CustomEntity, "1970")
                            ' Price is set through a Decimal variable because it is a Currency
                            ' field with precision 10, 2.
                            numericPrice = 75000
                            CustomSubEntity.GetFieldDescriptorByAlias("Price", cEntityManager).SetValue(CustomEntity, numericPrice)
                            CustomSubEntity.GetFieldDescriptorByAlias("Description", cEntityManager).SetValue(CustomEntity, "Convertible, 4-speed")
                            CustomSubEntity.GetFieldDescriptorByAlias("Notes Internal", cEntityManager).SetValue(CustomEntity, "1959 Corvette with ALL THE NUMBERS AND DATES CODES matching. The complete drive train and all the engine components are correct! If you do find one as numbers matching as this, it’s probably a trailer queen and priced in six figures. Not this Roman Red chariot. It recently received a body off restoration and has been driven (enjoyed) for 2,500 miles. The condition remains excellent and showing only a little driver quality patina. The owner states this 1959 Corvette would still qualify as a NCRS Flight Candidate. Now for the good stuff! The fully numbers matching engine is the rare and very desirable DUAL QUAD/283. That’s 245 classic horsepower fed by two numbers matching and date code correct Carter four-barrel carburetors! The overall condition of this Corvette is a strong #2 with number one being the top rating. If you are looking for an original Roman Red on Black driver/show quality Corvette, with a real 283/245, call me today. You don’t want to miss out on this one. The Vette Net is very experienced working with our fellow Corvette enthusiasts worldwide. Don’t hesitate to inquire no matter where you live. Delivery to anywhere can be arranged at reasonable cost.")
                            ' Picture receives a Bitmap loaded from an embedded resource.
                            CustomSubEntity.GetFieldDescriptorByAlias("Picture", cEntityManager).SetValue(CustomEntity, Gallanex.Common.Utilities.Images.GetEmbeddedBitmap("chevy_corvette.jpg"))
                            ' Update saves this record before the next AddNew starts another one.
                            CustomEntity.Update()

                            ' Second record, built the same way and also linked to My Record.
                            CustomEntity = entitySource.AddNew()
                            CustomEntity.SetContacts(HostFramework.Contacts.GetContactAsContactList(HostFramework.Contacts.GetMyRecord))
                            CustomSubEntity.GetFieldDescriptorByAlias("VIN", cEntityManager).SetValue(CustomEntity, "VIN Number")
                            CustomSubEntity.GetFieldDescriptorByAlias("Make", cEntityManager).SetValue(CustomEntity, "Ferrari")
                            CustomSubEntity.GetFieldDescriptorByAlias("Model", cEntityManager).SetValue(CustomEntity, "250 GT")
                            CustomSubEntity.GetFieldDescriptorByAlias("Manufacturer", cEntityManager).SetValue(CustomEntity, "Ferrari")
                            CustomSubEntity.GetFieldDescriptorByAlias("Body Color", cEntityManager).SetValue(CustomEntity, "Bordeaux")
                            CustomSubEntity.GetFieldDescriptorByAlias("Interior Color", cEntityManager).SetValue(CustomEntity, "Anthracite")
                            CustomSubEntity.GetFieldDescriptorByAlias("SalesPerson", cEntityManager).SetValue(CustomEntity, "Sam Rivers")
                            CustomSubEntity.GetFieldDescriptorByAlias("Odometer", cEntityManager).SetValue(CustomEntity, 40000)
                            CustomSubEntity.GetFieldDescriptorByAlias("Year", cEntityManager).SetValue(CustomEntity, "1960")
                            numericPrice = 140000
                            CustomSubEntity.GetFieldDescriptorByAlias("Price", cEntityManager).SetValue(CustomEntity, numericPrice)
                            CustomSubEntity.GetFieldDescriptorByAlias("Description", cEntityManager).SetValue(CustomEntity, "Description")
                            CustomSubEntity.GetFieldDescriptorByAlias("Notes Internal", cEntityManager).SetValue(CustomEntity, "We are pleased to offer 1960 Ferrari 250 GT Pinin Farina Coupe s/n 1637 GT. This is an amazingly well documented 250 PF Coupe with the first owner for a staggering forty–one years! Finished in a very nice near–new silver paint on an excellent body with a very high quality new dark red leather interior, new black carpets and new headliner. Excellent original chrome and rubber. 1637 GT is a late model 250 GT Pinin Farina Coupe with the outside plug engine, and disc brakes. The late model 250 GT PF Coupes are the fastest, best stopping and best handling of the 250 GT PF Coupes.")
                            CustomSubEntity.GetFieldDescriptorByAlias("Picture", cEntityManager).SetValue(CustomEntity, Gallanex.Common.Utilities.Images.GetEmbeddedBitmap("Ferrari_250_GTO.jpg"))
                            CustomEntity.Update()

                            'This record is added for the myRecord contact
                            CustomEntity = entitySource.AddNew()
                            CustomEntity.SetContacts(HostFramework.Contacts.GetContactAsContactList(HostFramework.Contacts.GetMyRecord))
                            CustomSubEntity.GetFieldDescriptorByAlias("VIN", cEntityManager).SetValue(CustomEntity, "VIN Number")
                            CustomSubEntity.GetFieldDescriptorByAlias("Make", cEntityManager).SetValue(CustomEntity, "Triumph")
                            CustomSubEntity.GetFieldDescriptorByAlias("Model", cEntityManager).SetValue(CustomEntity, "TR6")
                            CustomSubEntity.GetFieldDescriptorByAlias("Manufacturer", cEntityManager).SetValue(CustomEntity, "Triumph")
                            CustomSubEntity.GetFieldDescriptorByAlias("Body Color", cEntityManager).SetValue(CustomEntity, "Red")
                            CustomSubEntity.GetFieldDescriptorByAlias("Interior Color", cEntityManager).SetValue(CustomEntity, "White")
                            CustomSubEntity.GetFieldDescriptorByAlias("SalesPerson", cEntityManager).SetValue(CustomEntity, "Sam Rivers")
                            CustomSubEntity.GetFieldDescriptorByAlias("Odometer", cEntityManager).SetValue(CustomEntity, 90000)
                            CustomSubEntity.GetFieldDescriptorByAlias("Year", cEntityManager).SetValue(CustomEntity, "1970")
                            numericPrice = 18000
                            CustomSubEntity.GetFieldDescriptorByAlias("Price", cEntityManager).SetValue(CustomEntity, numericPrice)
                            CustomSubEntity.GetFieldDescriptorByAlias("Description", cEntityManager).SetValue(CustomEntity, "Description")
                            CustomSubEntity.GetFieldDescriptorByAlias("Notes Internal", cEntityManager).SetValue(CustomEntity, "The Triumph TR6 was introduced in 1969 as a replacement for the TR5/TR250.  The TR6 featured similar running gear components and chassis as its predecessor but incorporated new external styling.  The updated styling, courtesy of Karmann of Germany, allowed for more cargo capacity")
                            CustomSubEntity.GetFieldDescriptorByAlias("Picture", cEntityManager).SetValue(CustomEntity, Gallanex.Common.Utilities.Images.GetEmbeddedBitmap("Triumph_tr6.jpg"))
                            ' Third Update. After it the method reports success.
                            CustomEntity.Update()

                            Return True
                        ' Names other than the two demo constants make no change and report
                        ' success.
                        Case Else
                            Return True
                    End Select
                Else
                    ' The refusal message uses the shared CommonPlugin.ACTFM to tell a subscriber
                    ' database apart from missing privileges.
                    If CommonPlugin.ACTFM.ActDatabase.IsSubscriber = True Then
                        MessageBox.Show("You cannot make changes to a remote database .", "Gallanex.UI.Impact.v4", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Else
                        MessageBox.Show("You do not have privileges to make changes to the database .", "Gallanex.UI.Impact.v4", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End If
                    Return False
                End If
            End If
        Catch ex As Exception
            ' A failure after NewSubEntity leaves the created table, the view row and any saved
            ' records in place. Only the False result reports it.
            LogError.Write(ex, "DemoData:PopulateDemoData")
        End Try
        Return False
    End Function
#End Region
#Region "Schema"
    ''' <summary>
    ''' Builds an empty DataSet with one table, Schema, of 29 columns: an auto-increment Int32 id,
    ''' the Boolean IsRestricted, two Object columns for descriptor instances, and 25 String columns
    ''' for field attributes. Other schema builders start from this and add rows, and callers look
    ''' the table up by the name Schema.
    ''' </summary>
    Public Shared Function CreateDataSetforSchema() As DataSet
        Try
            Dim c As DataColumn
            Dim newDataSet As New DataSet
            Dim schemaDataTable As New DataTable("Schema")

            'Schema Attributes
            c = schemaDataTable.Columns.Add("id", System.Type.GetType("System.Int32"))
            ' With the default seed and step, rows get ids 0, 1, 2 and so on, in insertion order.
            c.AutoIncrement = True
            schemaDataTable.Columns.Add("Alias", System.Type.GetType("System.String"))
            ' ACTFieldType, PropertyType and the other String columns store whatever
            ' PopulateAttributes assigns, such as enum values or numbers, as text.
            schemaDataTable.Columns.Add("ACTFieldType", System.Type.GetType("System.String"))
            schemaDataTable.Columns.Add("PropertyName", System.Type.GetType("System.String"))
            schemaDataTable.Columns.Add("PropertyType", System.Type.GetType("System.String"))
            schemaDataTable.Columns.Add("IsRestricted", System.Type.GetType("System.Boolean"))
            schemaDataTable.Columns.Add("StringFormatAttribute", System.Type.GetType("System.String"))
            schemaDataTable.Columns.Add("FieldEventsAttribute", System.Type.GetType("System.String"))
            schemaDataTable.Columns.Add("CalculatedExpression", System.Type.GetType("System.String"))
            schemaDataTable.Columns.Add("ChangeTrigger", System.Type.GetType("System.String"))
            ' The precision columns are strings, so PopulateAttributes can join them with + into
            ' Length. Left 12 and Right 2 give "12, 2".
            schemaDataTable.Columns.Add("DecimalPrecisionLeft", System.Type.GetType("System.String"))
            schemaDataTable.Columns.Add("DecimalPrecisionRight", System.Type.GetType("System.String"))
            schemaDataTable.Columns.Add("DefaultValue", System.Type.GetType("System.String"))
            schemaDataTable.Columns.Add("FocusTrigger", System.Type.GetType("System.String"))
            schemaDataTable.Columns.Add("Length", System.Type.GetType("System.String"))
            schemaDataTable.Columns.Add("LostFocusTrigger", System.Type.GetType("System.String"))
            schemaDataTable.Columns.Add("Mask", System.Type.GetType("System.String"))
            schemaDataTable.Columns.Add("PickList", System.Type.GetType("System.String"))
            schemaDataTable.Columns.Add("PickList_IsBound", System.Type.GetType("System.String"))
            schemaDataTable.Columns.Add("PickList_IsLimitToList", System.Type.GetType("System.String"))
            schemaDataTable.Columns.Add("PickList_IsMultiSelect", System.Type.GetType("System.String"))
            schemaDataTable.Columns.Add("PickList_IsTypeAhead", System.Type.GetType("System.String"))
            schemaDataTable.Columns.Add("PickList_PickListID", System.Type.GetType("System.String"))
            schemaDataTable.Columns.Add("PickList_ShowDescription", System.Type.GetType("System.String"))
            schemaDataTable.Columns.Add("PickList_PickListType", System.Type.GetType("System.String"))
            schemaDataTable.Columns.Add("PickList_TypeId", System.Type.GetType("System.String"))
            schemaDataTable.Columns.Add("AllowEmpty", System.Type.GetType("System.String"))
            ' FieldDescriptor and SecurityFieldDescriptor hold descriptor objects themselves. The
            ' PopulateSchemaFromCustomEntity overloads set them.
            schemaDataTable.Columns.Add("FieldDescriptor", System.Type.GetType("System.Object"))
            schemaDataTable.Columns.Add("SecurityFieldDescriptor", System.Type.GetType("System.Object"))

            ' Add the table to a DataSet
            newDataSet.Tables.Add(schemaDataTable)

            Return newDataSet
        Catch ex As Exception
            ' Throw without an argument rethrows the exception with its original stack trace.
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Chooses the schema source from the second argument. DEMO_DATA and "ACTIVITY " (with its
    ''' trailing space) build rows in code from the template name, ACT_INTERNAL reads an ACT
    ''' entity's fields, and anything else is taken as a file path. A Nothing template name, a blank
    ''' name or a missing file gives an empty Schema table.
    ''' </summary>
    Public Shared Function PopulateDataSetfromTemplate(ByVal sTemplateName As String, ByVal sTemplateNameandPath As String) As DataSet
        Try
            If sTemplateName Is Nothing Then
                Return DataSchema.CreateDataSetforSchema
            Else
                Select Case sTemplateNameandPath
                    Case "DEMO_DATA"
                        Return DataSchema.PopulateSchemaInCode(sTemplateName)
                    Case "ACT_INTERNAL"
                        Return DataSchema.PopulateSchemaFromACT(sTemplateName)
                    ' The match is exact, so "ACTIVITY" without the trailing space falls to Case
                    ' Else and is treated as a file path.
                    Case "ACTIVITY "
                        Return DataSchema.PopulateSchemaInCode(sTemplateName)

                    Case Else
                        ' Blank names match regardless of case, so "(Blank)" and "_blank" both
                        ' give an empty table even when a file path is supplied.
                        If sTemplateName.ToUpper = "_BLANK" Or sTemplateName.ToUpper = "(BLANK)" Then
                            Return DataSchema.CreateDataSetforSchema
                        ElseIf System.IO.File.Exists(sTemplateNameandPath) Then
                            Return DataSchema.PopulateSchemaFromTemplate(sTemplateNameandPath)
                        Else
                            ' A missing file warns the user but still returns a usable empty
                            ' schema rather than Nothing.
                            MessageBox.Show("File does not exists: " & sTemplateNameandPath, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            Return DataSchema.CreateDataSetforSchema
                        End If

                End Select
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Builds schema rows for a custom entity from the framework's database field descriptors.
    ''' PopulateAttributes gets no attribute collection here, so only the per-type defaults apply.
    ''' Each row also gets IsRestricted, the security descriptor and the matching custom-entity
    ''' field descriptor.
    ''' </summary>
    Public Shared Function PopulateSchemaFromCustomEntity(ByVal HostFramework As ActFramework, ByVal FieldDescriptorManager As Act.Framework.Database.FieldDescriptorManager, ByVal CustomEntityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor) As DataSet
        Dim schemaDataSet As DataSet
        Dim myRow As DataRow
        Dim ACTFieldDescriptor As Act.Framework.Database.FieldDescriptor

        Try
            schemaDataSet = DataSchema.CreateDataSetforSchema

            For Each ACTFieldDescriptor In FieldDescriptorManager.GetFields(CustomEntityDescriptor)

                myRow = schemaDataSet.Tables("Schema").NewRow()
                DataSchema.PopulateAttributes(ACTFieldDescriptor.Alias, myRow, Nothing,
                                                ACTFieldDescriptor.FieldDataType,
                                                ACTFieldDescriptor)
                ' The database field descriptor itself is kept as the security descriptor.
                myRow("SecurityFieldDescriptor") = ACTFieldDescriptor
                myRow("IsRestricted") = ACTFieldDescriptor.IsRestricted
                ' The matching custom-entity descriptor is found by the field's Name, through a
                ' manager fetched anew for each field.
                myRow("FieldDescriptor") = CustomSubEntity.GetFieldDescriptorByANYString(ACTFieldDescriptor.Name, CustomSubEntity.GetEntityManager(HostFramework, CustomEntityDescriptor.Name))
                schemaDataSet.Tables("Schema").Rows.Add(myRow)

            Next

            Return schemaDataSet
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Builds schema rows from a sub-entity manager's field descriptors, using each DisplayName as
    ''' the alias. It passes the attributes, so sizes, masks, triggers and defaults are filled in.
    ''' Each row keeps its descriptor in FieldDescriptor, while IsRestricted and
    ''' SecurityFieldDescriptor stay empty.
    ''' </summary>
    Public Shared Function PopulateSchemaFromCustomEntity(ByVal HostFramework As ActFramework, ByVal manager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex), ByVal EntityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor) As DataSet
        Dim schemaDataSet As DataSet
        Dim myRow As DataRow
        Dim ACTFieldDescriptor As Act.Framework.CustomEntities.CustomEntityFieldDescriptor

        Try
            schemaDataSet = DataSchema.CreateDataSetforSchema

            For Each ACTFieldDescriptor In manager.GetCustomEntityFieldDescriptors

                myRow = schemaDataSet.Tables("Schema").NewRow()
                DataSchema.PopulateAttributes(ACTFieldDescriptor.DisplayName, myRow, ACTFieldDescriptor.Attributes,
                                                ACTFieldDescriptor.ACTFieldType,
                                                ACTFieldDescriptor)
                myRow("FieldDescriptor") = ACTFieldDescriptor
                schemaDataSet.Tables("Schema").Rows.Add(myRow)

            Next

            Return schemaDataSet
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Returns hard-coded field rows for the three demo names: five for the extended-activity
    ''' constant, ten for EmailCampaign1 and fourteen for AutoDemo1. Any other name gives an empty
    ''' Schema table, and an exception is logged and returns Nothing. Only Alias, ACTFieldType,
    ''' PropertyType, Length and sometimes Mask are set, with the type names written as strings.
    ''' </summary>
    Public Shared Function PopulateSchemaInCode(ByVal sDemoData As String) As DataSet
        Dim schemaDataSet As DataSet
        Dim myRow As DataRow
        Try
            schemaDataSet = DataSchema.CreateDataSetforSchema

            Select Case sDemoData
                Case GallanexExtendedActivity
                    myRow = schemaDataSet.Tables("Schema").NewRow()
                    myRow("Alias") = "Activity Billable Increment"
                    myRow("ACTFieldType") = "Decimal"
                    myRow("PropertyType") = "System.Decimal"
                    ' Length encodes size by type: a character count such as 60, left and right
                    ' decimal precision such as 12,2, 1 for yes/no, or the words memo and number.
                    myRow("Length") = "12,2"
                    myRow("Mask") = ""
                    schemaDataSet.Tables("Schema").Rows.Add(myRow)

                    myRow = schemaDataSet.Tables("Schema").NewRow()
                    myRow("Alias") = "QBPostedInvoice"
                    myRow("ACTFieldType") = "YesNo"
                    myRow("PropertyType") = "System.Boolean"
                    myRow("Length") = "1"
                    schemaDataSet.Tables("Schema").Rows.Add(myRow)

                    myRow = schemaDataSet.Tables("Schema").NewRow()
                    myRow("Alias") = "QBPostedEstimate"
                    myRow("ACTFieldType") = "YesNo"
                    myRow("PropertyType") = "System.Boolean"
                    myRow("Length") = "1"
                    schemaDataSet.Tables("Schema").Rows.Add(myRow)

                    myRow = schemaDataSet.Tables("Schema").NewRow()
                    myRow("Alias") = "QBPostedInvoiceDateTime"
                    myRow("ACTFieldType") = "DateTime"
                    myRow("PropertyType") = "System.DateTime"
                    myRow("Length") = "60"
                    schemaDataSet.Tables("Schema").Rows.Add(myRow)

                    myRow = schemaDataSet.Tables("Schema").NewRow()
                    myRow("Alias") = "QBPostedEstimateDateTime"
                    myRow("ACTFieldType") = "DateTime"
                    myRow("PropertyType") = "System.DateTime"
                    myRow("Length") = "60"
                    schemaDataSet.Tables("Schema").Rows.Add(myRow)
                Case EmailCampaign1
                    myRow = schemaDataSet.Tables("Schema").NewRow()
                    myRow("Alias") = "ToEmail"
                    myRow("ACTFieldType") = "Character"
                    myRow("PropertyType") = "System.String"
                    myRow("Length") = "60"
                    schemaDataSet.Tables("Schema").Rows.Add(myRow)

                    myRow = schemaDataSet.Tables("Schema").NewRow()
                    myRow("Alias") = "Subject"
                    myRow("ACTFieldType") = "Character"
                    myRow("PropertyType") = "System.String"
                    myRow("Length") = "60"
                    schemaDataSet.Tables("Schema").Rows.Add(myRow)

                    myRow = schemaDataSet.Tables("Schema").NewRow()
                    myRow("Alias") = "Triggers"
                    myRow("ACTFieldType") = "Character"
                    myRow("PropertyType") = "System.String"
                    myRow("Length") = "60"
                    schemaDataSet.Tables("Schema").Rows.Add(myRow)

                    myRow = schemaDataSet.Tables("Schema").NewRow()
                    myRow("Alias") = "SendDate"
                    myRow("ACTFieldType") = "DateTime"
                    myRow("PropertyType") = "System.DateTime"
                    myRow("Length") = "60"
                    schemaDataSet.Tables("Schema").Rows.Add(myRow)

                    myRow = schemaDataSet.Tables("Schema").NewRow()
                    myRow("Alias") = "EmailTemplate"
                    myRow("ACTFieldType") = "Character"
                    myRow("PropertyType") = "System.String"
                    myRow("Length") = "60"
                    schemaDataSet.Tables("Schema").Rows.Add(myRow)

                    myRow = schemaDataSet.Tables("Schema").NewRow()
                    myRow("Alias") = "EmailSent"
                    myRow("ACTFieldType") = "YesNo"
                    myRow("PropertyType") = "System.Boolean"
                    myRow("Length") = "60"
                    schemaDataSet.Tables("Schema").Rows.Add(myRow)

                    myRow = schemaDataSet.Tables("Schema").NewRow()
                    myRow("Alias") = "EmailName"
                    myRow("ACTFieldType") = "Character"
                    myRow("PropertyType") = "System.String"
                    myRow("Length") = "60"
                    schemaDataSet.Tables("Schema").Rows.Add(myRow)

                    myRow = schemaDataSet.Tables("Schema").NewRow()
                    myRow("Alias") = "ProductSKUs"
                    myRow("ACTFieldType") = "Character"
                    myRow("PropertyType") = "System.String"
                    myRow("Length") = "60"
                    schemaDataSet.Tables("Schema").Rows.Add(myRow)

                    myRow = schemaDataSet.Tables("Schema").NewRow()
                    myRow("Alias") = "ProductNames"
                    myRow("ACTFieldType") = "Character"
                    myRow("PropertyType") = "System.String"
                    myRow("Length") = "60"
                    schemaDataSet.Tables("Schema").Rows.Add(myRow)

                    myRow = schemaDataSet.Tables("Schema").NewRow()
                    myRow("Alias") = "ContactName"
                    myRow("ACTFieldType") = "Character"
                    myRow("PropertyType") = "System.String"
                    myRow("Length") = "60"
                    schemaDataSet.Tables("Schema").Rows.Add(myRow)


                Case AutoDemo1
                    myRow = schemaDataSet.Tables("Schema").NewRow()
                    myRow("Alias") = "VIN"
                    myRow("ACTFieldType") = "Character"
                    myRow("PropertyType") = "System.String"
                    myRow("Length") = "60"
                    schemaDataSet.Tables("Schema").Rows.Add(myRow)

                    myRow = schemaDataSet.Tables("Schema").NewRow()
                    myRow("Alias") = "Make"
                    myRow("ACTFieldType") = "Character"
                    myRow("PropertyType") = "System.String"
                    myRow("Length") = "60"
                    schemaDataSet.Tables("Schema").Rows.Add(myRow)

                    myRow = schemaDataSet.Tables("Schema").NewRow()
                    myRow("Alias") = "Model"
                    myRow("ACTFieldType") = "Character"
                    myRow("PropertyType") = "System.String"
                    myRow("Length") = "60"
                    schemaDataSet.Tables("Schema").Rows.Add(myRow)

                    myRow = schemaDataSet.Tables("Schema").NewRow()
                    myRow("Alias") = "Manufacturer"
                    myRow("ACTFieldType") = "Character"
                    myRow("PropertyType") = "System.String"
                    myRow("Length") = "60"
                    schemaDataSet.Tables("Schema").Rows.Add(myRow)

                    myRow = schemaDataSet.Tables("Schema").NewRow()
                    myRow("Alias") = "Body Color"
                    myRow("ACTFieldType") = "Character"
                    myRow("PropertyType") = "System.String"
                    myRow("Length") = "60"
                    schemaDataSet.Tables("Schema").Rows.Add(myRow)

                    myRow = schemaDataSet.Tables("Schema").NewRow()
                    myRow("Alias") = "Interior Color"
                    myRow("ACTFieldType") = "Character"
                    myRow("PropertyType") = "System.String"
                    myRow("Length") = "60"
                    schemaDataSet.Tables("Schema").Rows.Add(myRow)

                    myRow = schemaDataSet.Tables("Schema").NewRow()
                    myRow("Alias") = "SalesPerson"
                    myRow("ACTFieldType") = "Character"
                    myRow("PropertyType") = "System.String"
                    myRow("Length") = "60"
                    schemaDataSet.Tables("Schema").Rows.Add(myRow)

                    myRow = schemaDataSet.Tables("Schema").NewRow()
                    myRow("Alias") = "Odometer"
                    myRow("ACTFieldType") = "Number"
                    myRow("PropertyType") = "System.Decimal"
                    ' Number fields store the word number as their Length, the same value
                    ' PopulateAttributes writes for Number fields.
                    myRow("Length") = "number"
                    schemaDataSet.Tables("Schema").Rows.Add(myRow)

                    myRow = schemaDataSet.Tables("Schema").NewRow()
                    myRow("Alias") = "Year"
                    myRow("ACTFieldType") = "Character"
                    myRow("PropertyType") = "System.String"
                    myRow("Length") = "60"
                    schemaDataSet.Tables("Schema").Rows.Add(myRow)

                    myRow = schemaDataSet.Tables("Schema").NewRow()
                    myRow("Alias") = "Price"
                    myRow("ACTFieldType") = "Currency"
                    myRow("PropertyType") = "System.Decimal"
                    ' Currency precision is written as "10, 2", the same form PopulateAttributes
                    ' builds from a DecimalPrecisionAttribute.
                    myRow("Length") = "10, 2"
                    schemaDataSet.Tables("Schema").Rows.Add(myRow)

                    myRow = schemaDataSet.Tables("Schema").NewRow()
                    myRow("Alias") = "Description"
                    myRow("ACTFieldType") = "Memo"
                    myRow("PropertyType") = "System.String"
                    myRow("Length") = "memo"
                    schemaDataSet.Tables("Schema").Rows.Add(myRow)

                    myRow = schemaDataSet.Tables("Schema").NewRow()
                    myRow("Alias") = "Notes"
                    myRow("ACTFieldType") = "Memo"
                    myRow("PropertyType") = "System.String"
                    myRow("Length") = "memo"
                    schemaDataSet.Tables("Schema").Rows.Add(myRow)

                    myRow = schemaDataSet.Tables("Schema").NewRow()
                    myRow("Alias") = "Notes Internal"
                    myRow("ACTFieldType") = "Memo"
                    myRow("PropertyType") = "System.String"
                    myRow("Length") = "memo"
                    schemaDataSet.Tables("Schema").Rows.Add(myRow)

                    ' Picture sets no Length, so that column stays DBNull for this row.
                    myRow = schemaDataSet.Tables("Schema").NewRow()
                    myRow("Alias") = "Picture"
                    myRow("ACTFieldType") = "Picture"
                    myRow("PropertyType") = "System.Drawing.Image"
                    schemaDataSet.Tables("Schema").Rows.Add(myRow)
            End Select

            Return schemaDataSet
        Catch ex As Exception
            LogError.Write(ex, "PopulateSchemaFromDemoData")
        End Try
        Return Nothing
    End Function
    ''' <summary>
    ''' Lists the writable fields of one built-in ACT entity from CommonPlugin.ACTFM, skipping
    ''' read-only descriptors. The name is matched regardless of case against ACTIVITY, CONTACTS,
    ''' COMPANY, GROUPS, HISTORY, NOTES and OPPORTUNITY. Any other name returns an empty Schema
    ''' table, and exceptions are rethrown.
    ''' </summary>
    Public Shared Function PopulateSchemaFromACT(ByVal ACTTable As String) As DataSet
        Dim schemaDataSet As DataSet
        Dim actFieldDescriptor As Act.Framework.Activities.ActivityFieldDescriptor
        Dim myActivityRow As DataRow
        Dim ContactFieldDescriptor As Act.Framework.Contacts.ContactFieldDescriptor
        Dim myContactRow As DataRow
        Dim CompanyFieldDescriptor As Act.Framework.Companies.CompanyFieldDescriptor
        Dim myCompanyRow As DataRow
        Dim GroupFieldDescriptor As Act.Framework.Groups.GroupFieldDescriptor
        Dim myGroupRow As DataRow
        Dim HistoryFieldDescriptor As Act.Framework.Histories.HistoryFieldDescriptor
        Dim myHistoryRow As DataRow
        Dim NoteFieldDescriptor As Act.Framework.Notes.NoteFieldDescriptor
        Dim myNoteRow As DataRow
        Dim OpportunityFieldDescriptor As Act.Framework.Opportunities.OpportunityFieldDescriptor
        Dim myOpportunityRow As DataRow
        Try

            ' Upper-casing lets "contacts" and "Contacts" both match the CONTACTS case below.
            ACTTable = ACTTable.ToUpper
            schemaDataSet = DataSchema.CreateDataSetforSchema

            Select Case ACTTable
                Case "Activity".ToUpper
                    ' Activity, history, note and opportunity rows use DisplayName as the alias,
                    ' while contact, company and group rows use the descriptor's Alias.
                    For Each actFieldDescriptor In CommonPlugin.ACTFM.Activities.GetFieldDescriptors

                        If Not actFieldDescriptor.IsReadOnly Then
                            myActivityRow = schemaDataSet.Tables("Schema").NewRow()
                            DataSchema.PopulateAttributes(actFieldDescriptor.DisplayName, myActivityRow, actFieldDescriptor.Attributes,
                                                            actFieldDescriptor.ACTFieldType,
                                                    actFieldDescriptor)
                            schemaDataSet.Tables("Schema").Rows.Add(myActivityRow)
                        End If
                    Next

                Case "Contacts".ToUpper
                    ' Contacts, companies, groups and opportunities are cast to their concrete
                    ' manager types to reach GetFieldDescriptors.
                    For Each ContactFieldDescriptor In DirectCast(CommonPlugin.ACTFM.Contacts, Act.Framework.Contacts.ContactManager).GetFieldDescriptors()

                        If Not ContactFieldDescriptor.IsReadOnly Then
                            myContactRow = schemaDataSet.Tables("Schema").NewRow()
                            DataSchema.PopulateAttributes(ContactFieldDescriptor.Alias, myContactRow, ContactFieldDescriptor.Attributes,
                                                            ContactFieldDescriptor.ACTFieldType,
                                                    ContactFieldDescriptor)
                            schemaDataSet.Tables("Schema").Rows.Add(myContactRow)
                        End If
                    Next


                Case "Company".ToUpper
                    For Each CompanyFieldDescriptor In DirectCast(CommonPlugin.ACTFM.Companies, Act.Framework.Companies.CompanyManager).GetFieldDescriptors()

                        If Not CompanyFieldDescriptor.IsReadOnly Then
                            myCompanyRow = schemaDataSet.Tables("Schema").NewRow()
                            DataSchema.PopulateAttributes(CompanyFieldDescriptor.Alias, myCompanyRow, CompanyFieldDescriptor.Attributes,
                                                            CompanyFieldDescriptor.ACTFieldType,
                                                    CompanyFieldDescriptor)
                            schemaDataSet.Tables("Schema").Rows.Add(myCompanyRow)
                        End If
                    Next

                Case "Groups".ToUpper
                    For Each GroupFieldDescriptor In DirectCast(CommonPlugin.ACTFM.Groups, Act.Framework.Groups.GroupManager).GetFieldDescriptors()

                        If Not GroupFieldDescriptor.IsReadOnly Then
                            myGroupRow = schemaDataSet.Tables("Schema").NewRow()
                            DataSchema.PopulateAttributes(GroupFieldDescriptor.Alias, myGroupRow, GroupFieldDescriptor.Attributes,
                                                            GroupFieldDescriptor.ACTFieldType,
                                                    GroupFieldDescriptor)
                            schemaDataSet.Tables("Schema").Rows.Add(myGroupRow)
                        End If
                    Next

                Case "History".ToUpper
                    For Each HistoryFieldDescriptor In CommonPlugin.ACTFM.Histories.GetFieldDescriptors()

                        If Not HistoryFieldDescriptor.IsReadOnly Then
                            myHistoryRow = schemaDataSet.Tables("Schema").NewRow()
                            DataSchema.PopulateAttributes(HistoryFieldDescriptor.DisplayName, myHistoryRow, HistoryFieldDescriptor.Attributes,
                                                            HistoryFieldDescriptor.ACTFieldType,
                                                    HistoryFieldDescriptor)
                            schemaDataSet.Tables("Schema").Rows.Add(myHistoryRow)
                        End If
                    Next

                Case "Notes".ToUpper
                    For Each NoteFieldDescriptor In CommonPlugin.ACTFM.Notes.GetFieldDescriptors()

                        If Not NoteFieldDescriptor.IsReadOnly Then
                            myNoteRow = schemaDataSet.Tables("Schema").NewRow()
                            DataSchema.PopulateAttributes(NoteFieldDescriptor.DisplayName, myNoteRow, NoteFieldDescriptor.Attributes,
                                                            NoteFieldDescriptor.ACTFieldType,
                                                    NoteFieldDescriptor)
                            schemaDataSet.Tables("Schema").Rows.Add(myNoteRow)
                        End If
                    Next

                Case "Opportunity".ToUpper
                    For Each OpportunityFieldDescriptor In DirectCast(CommonPlugin.ACTFM.Opportunities, Act.Framework.Opportunities.OpportunityManager).GetFieldDescriptors()

                        If Not OpportunityFieldDescriptor.IsReadOnly Then
                            myOpportunityRow = schemaDataSet.Tables("Schema").NewRow()
                            DataSchema.PopulateAttributes(OpportunityFieldDescriptor.DisplayName, myOpportunityRow, OpportunityFieldDescriptor.Attributes,
                                                            OpportunityFieldDescriptor.ACTFieldType,
                                                    OpportunityFieldDescriptor)
                            schemaDataSet.Tables("Schema").Rows.Add(myOpportunityRow)
                        End If
                    Next
            End Select


            ' Reached whether or not a case matched, so a successful call returns a Schema table.
            Return schemaDataSet
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Reads a DataSet, inline schema included, from an XML template file. A missing file returns
    ''' Nothing. An XmlException shows the path and the error, then also returns Nothing by falling
    ''' off the end. Other exceptions are rethrown.
    ''' </summary>
    Public Shared Function PopulateSchemaFromTemplate(ByVal TemplatePath As String) As DataSet
        Try
            'check to see if it exists
            If System.IO.File.Exists(TemplatePath) = False Then
                Return Nothing
            End If
            Dim NewDataSet As New DataSet

            Dim settings As New XmlReaderSettings()
            ' Ignoring DTDs skips a DOCTYPE instead of failing on it. The Nothing resolver stops
            ' external entities and schemas from being fetched.
            settings.DtdProcessing = DtdProcessing.Ignore
            settings.XmlResolver = Nothing
            Using reader As XmlReader = XmlReader.Create(TemplatePath, settings)
                ' ReadSchema mode reads the inline XSD first, so tables and column types come from
                ' the file rather than from CreateDataSetforSchema.
                NewDataSet.ReadXml(reader, XmlReadMode.ReadSchema)
            End Using

            Return NewDataSet
        Catch ex As XmlException
            MessageBox.Show("There was a problem reading the template file." & vbCr & vbCr & "ERROR: " & ex.Message & vbCr & vbCr & "Please replace the file and try again." & vbCr & vbCr & "PATH: " & TemplatePath, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Fills one Schema row from a component-model field descriptor. It sets the alias and the ACT
    ''' and .NET type names, applies per-type mask and length defaults, then overrides them from the
    ''' attributes, names the pick list and applies a final Length fallback. Attributes must not be
    ''' Nothing, since the attribute loop has no guard. The ACTFieldType argument drives the type
    ''' defaults, while the stored type comes from the descriptor.
    ''' </summary>
    Public Shared Sub PopulateAttributes(ByVal sAlias As String, ByVal row As DataRow, ByVal Attributes As System.ComponentModel.AttributeCollection, ByVal ACTFieldType As Act.Framework.Database.FieldDataType, ByVal ACTFieldDescriptor As Act.Framework.ComponentModel.DBFieldDescriptor)
        Try
            ' The alias is sAlias, else DisplayName, else ColumnName. A failure here is logged and
            ' the row continues without an alias.
            If Not sAlias Is Nothing Then
                row("Alias") = sAlias
            Else
                If ACTFieldDescriptor.DisplayName Is Nothing Then
                    row("Alias") = ACTFieldDescriptor.ColumnName
                Else
                    row("Alias") = ACTFieldDescriptor.DisplayName
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "PopulateAttributes")
        End Try

        row("ACTFieldType") = ACTFieldDescriptor.ACTFieldType
        row("PropertyType") = ACTFieldDescriptor.PropertyType
        Select Case ACTFieldType
            ' FieldDataType values 10 and 12 get the same date mask and length as DateTime. The
            ' date mask has eight blank positions, matching Length 8.
            Case CType(10, Act.Framework.Database.FieldDataType), CType(12, Act.Framework.Database.FieldDataType), Act.Framework.Database.FieldDataType.DateTime
                row("Mask") = "  /  /    "
                row("Length") = "8"
            Case Act.Framework.Database.FieldDataType.Time
                row("Mask") = "  :  :  am"
                row("Length") = "8"
            Case Act.Framework.Database.FieldDataType.Memo
                row("Length") = "memo"
            Case Act.Framework.Database.FieldDataType.Number
                row("Length") = "number"
            Case Act.Framework.Database.FieldDataType.Currency
                ' Takes the current culture's currency text for zero and removes the zeros. In
                ' en-US, "$0.00" becomes "$.". Currency sets no Length, so a
                ' DecimalPrecisionAttribute or the final fallback fills it.
                row("Mask") = Trim(Replace(FormatCurrency(0), "0", ""))
            Case Act.Framework.Database.FieldDataType.YesNo
                row("Length") = "1"
        End Select

        ' Attributes are matched by their upper-cased type name. Each match overwrites what the
        ' type defaults set, and when several attributes set Length, the last one in the
        ' collection wins.
        For Each attribute As Attribute In Attributes
            Dim sName As String = attribute.GetType.Name.ToUpper
            If sName = "AllowEmptyFieldAttribute".ToUpper Then
                row("AllowEmpty") = CType(attribute, Act.Framework.MutableEntities.AllowEmptyFieldAttribute).AllowEmpty
            ElseIf sName = "DecimalPrecisionAttribute".ToUpper Then
                row("DecimalPrecisionLeft") = CType(attribute, Act.Framework.MutableEntities.DecimalPrecisionAttribute).Left
                row("DecimalPrecisionRight") = CType(attribute, Act.Framework.MutableEntities.DecimalPrecisionAttribute).Right
                ' Both sides are strings read from the String columns, so + concatenates them:
                ' Left 10 and Right 2 give "10, 2".
                row("Length") = row("DecimalPrecisionLeft") + ", " + row("DecimalPrecisionRight")
            ElseIf sName = "STRINGSIZEATTRIBUTE".ToUpper Then
                ' StringSizeAttribute's Size is stored as text, so 60 becomes "60".
                row("Length") = CType(attribute, Act.Framework.MutableEntities.StringSizeAttribute).Size
            ElseIf sName = "STRINGFORMATATTRIBUTE".ToUpper Then
                ' DateTime fields keep the fixed date mask whatever format the attribute carries.
                Select Case ACTFieldType
                    Case Act.Framework.Database.FieldDataType.DateTime
                        row("Mask") = "  /  /    "
                    Case Else
                        row("Mask") = CType(attribute, Act.Framework.MutableEntities.StringFormatAttribute).Mask
                End Select
            ElseIf sName = "FIELDEVENTSATTRIBUTE".ToUpper Then
                row("LostFocusTrigger") = CType(attribute, Act.Framework.MutableEntities.FieldEventsAttribute).FieldLeave
                row("FocusTrigger") = CType(attribute, Act.Framework.MutableEntities.FieldEventsAttribute).FieldEnter
                row("ChangeTrigger") = CType(attribute, Act.Framework.MutableEntities.FieldEventsAttribute).FieldChange
            ElseIf sName = "DEFAULTFIELDVALUEATTRIBUTE".ToUpper Then
                row("DefaultValue") = CType(attribute, Act.Framework.MutableEntities.DefaultFieldValueAttribute).DefaultValue
            ElseIf sName = "LENGTHATTRIBUTE".ToUpper Then
                row("Length") = CType(attribute, Act.Framework.Database.LengthAttribute).Length.ToString
            ElseIf sName = "PICKLISTATTRIBUTE".ToUpper Then
                ' This lookup is outside any Try, so an exception here reaches the caller. The
                ' same lookup after the loop swallows its exceptions.
                If Not CommonPlugin.ACTFM.PickLists.GetPickLists().Item(ACTFieldDescriptor) Is Nothing Then
                    row("PickList") = CommonPlugin.ACTFM.PickLists.GetPickLists.Item(ACTFieldDescriptor).Name
                End If
            End If
        Next

        Try
            ' Runs for every field, so a pick list is named even without a PickListAttribute.
            ' Failures are ignored and PickList keeps its earlier value.
            If Not CommonPlugin.ACTFM.PickLists.GetPickLists.Item(ACTFieldDescriptor) Is Nothing Then
                row("PickList") = CommonPlugin.ACTFM.PickLists.GetPickLists.Item(ACTFieldDescriptor).Name
            End If
        Catch ex As Exception
        End Try

        ' Fallback when no type case or attribute set a Length: the property type's short name is
        ' used. For example, a Currency field of type System.Decimal with no precision attribute
        ' gets "Decimal".
        If row("Length") Is DBNull.Value Then row("Length") = ACTFieldDescriptor.PropertyType.Name
    End Sub
    ''' <summary>
    ''' Counterpart for database field descriptors. The alias falls back to Name and then
    ''' ColumnName, both type columns receive FieldDataType, and Attributes may be Nothing, in which
    ''' case only the type defaults apply. There is no pick list lookup and no Length fallback, so a
    ''' Char field passed without attributes ends with a DBNull Length.
    ''' </summary>
    Public Shared Sub PopulateAttributes(ByVal sAlias As String, ByVal row As DataRow, ByVal Attributes As System.ComponentModel.AttributeCollection, ByVal ACTFieldType As Act.Framework.Database.FieldDataType, ByVal ACTFieldDescriptor As Act.Framework.Database.FieldDescriptor)
        Try
            If Not sAlias Is Nothing Then
                row("Alias") = sAlias
            Else
                If ACTFieldDescriptor.Name Is Nothing Then
                    row("Alias") = ACTFieldDescriptor.ColumnName
                Else
                    row("Alias") = ACTFieldDescriptor.Name
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "PopulateAttributes")
        End Try

        row("ACTFieldType") = ACTFieldDescriptor.FieldDataType
        ' PropertyType also receives FieldDataType, so rows built here hold the ACT type in that
        ' column rather than a .NET type name.
        row("PropertyType") = ACTFieldDescriptor.FieldDataType
        Select Case ACTFieldType
            Case CType(10, Act.Framework.Database.FieldDataType), CType(12, Act.Framework.Database.FieldDataType), Act.Framework.Database.FieldDataType.DateTime
                row("Mask") = "  /  /    "
                row("Length") = "8"
            Case Act.Framework.Database.FieldDataType.Time
                row("Mask") = "  :  :  am"
                row("Length") = "8"
            Case Act.Framework.Database.FieldDataType.Memo
                row("Length") = "memo"
            Case Act.Framework.Database.FieldDataType.Number
                row("Length") = "number"
            Case Act.Framework.Database.FieldDataType.Currency
                row("Mask") = Trim(Replace(FormatCurrency(0), "0", ""))
            Case Act.Framework.Database.FieldDataType.YesNo
                row("Length") = "1"
        End Select
        ' The guard is needed because one PopulateSchemaFromCustomEntity overload passes Nothing
        ' for Attributes.
        If Not Attributes Is Nothing Then
            For Each attribute As Attribute In Attributes
                Dim sName As String = attribute.GetType.Name.ToUpper
                If sName = "AllowEmptyFieldAttribute".ToUpper Then
                    row("AllowEmpty") = CType(attribute, Act.Framework.MutableEntities.AllowEmptyFieldAttribute).AllowEmpty
                ElseIf sName = "DecimalPrecisionAttribute".ToUpper Then
                    row("DecimalPrecisionLeft") = CType(attribute, Act.Framework.MutableEntities.DecimalPrecisionAttribute).Left
                    row("DecimalPrecisionRight") = CType(attribute, Act.Framework.MutableEntities.DecimalPrecisionAttribute).Right
                    row("Length") = row("DecimalPrecisionLeft") + ", " + row("DecimalPrecisionRight")
                ElseIf sName = "STRINGSIZEATTRIBUTE".ToUpper Then
                    row("Length") = CType(attribute, Act.Framework.MutableEntities.StringSizeAttribute).Size
                ElseIf sName = "STRINGFORMATATTRIBUTE".ToUpper Then
                    Select Case ACTFieldType
                        Case Act.Framework.Database.FieldDataType.DateTime
                            row("Mask") = "  /  /    "
                        Case Else
                            row("Mask") = CType(attribute, Act.Framework.MutableEntities.StringFormatAttribute).Mask
                    End Select
                ElseIf sName = "FIELDEVENTSATTRIBUTE".ToUpper Then
                    row("LostFocusTrigger") = CType(attribute, Act.Framework.MutableEntities.FieldEventsAttribute).FieldLeave
                    row("FocusTrigger") = CType(attribute, Act.Framework.MutableEntities.FieldEventsAttribute).FieldEnter
                    row("ChangeTrigger") = CType(attribute, Act.Framework.MutableEntities.FieldEventsAttribute).FieldChange
                ElseIf sName = "DEFAULTFIELDVALUEATTRIBUTE".ToUpper Then
                    row("DefaultValue") = CType(attribute, Act.Framework.MutableEntities.DefaultFieldValueAttribute).DefaultValue
                ElseIf sName = "LENGTHATTRIBUTE".ToUpper Then
                    row("Length") = CType(attribute, Act.Framework.Database.LengthAttribute).Length.ToString
                End If
            Next
        End If
    End Sub
#End Region


End Class
