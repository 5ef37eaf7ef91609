' Keeps the toolkit's custom sub-entity tables in the shape it expects and builds DataSet
' descriptions of table schemas. UpdateSchema and CheckForRequiredFields test each sub-entity for
' five relation fields through RequiredFieldsExists. When the user may change the database, they
' add those fields with AddRequiredFields between a notification suspend and a schema refresh, and
' UpdateSchema can offer BackUpDatabase first. PopulateDemoData creates a demo table from a schema
' built in code, writes its layout files and adds three records to the user's own contact. The
' Populate* schema builders all start from the table shape made by CreateDataSetforSchema and fill
' one row per field through the PopulateAttributes family.
Option Explicit On
Imports System.Xml
Imports Gallanex.Common.UI
Imports Gallanex.Common.Utilities
Imports System.Reflection
''' <summary>
''' Every method is Shared and the class has no fields besides constants, so nothing carries over
''' from one call to the next and callers pass the framework, application or descriptors in each
''' time.
''' </summary>
Public Class DataSchema
    '****************************************************
    '****************************************************
    Public Const AutoDemo1 As String = "Automobiles - with 3 demo records added onto MyRecord"
    ''' <summary>
    ''' These constant names are used as keys in the Select Case blocks of PopulateDemoData and
    ''' PopulateSchemaInCode, so changing a constant's text changes which passed names reach which
    ''' branch. EmailCampaign1 makes PopulateDemoData return True without creating anything, while
    ''' PopulateSchemaInCode gives it a ten-field schema.
    ''' </summary>
    Public Const EmailCampaign1 As String = "Email Campaign Manager"
    Public Const GallanexRelations As String = "Gallanex Relation Table"
    Public Const GallanexExtendedActivity As String = "Gallanex Extened Activities fields"
    Public Const GallanexExtendedOpportunity As String = "Gallanex Extened Opportunities fields"

    '****************************************************
    '****************************************************
    Public Shared Function BackUpDatabase(ByVal HostFramework As Act.Framework.ActFramework)
        ' Shows the backup dialog with a suggested zip path. On OK it asks the host framework to
        ' back up the current database to the chosen file at best compression, with a password if
        ' one was requested. It returns True only after BackupDatabase comes back without an
        ' exception. Cancel returns False, and any exception is logged and also gives False.
        ' UpdateSchema uses that False to stop before touching the schema. The version for the
        ' path comes from the entry assembly, or from the assembly that called this method when
        ' GetEntryAssembly gives Nothing, as it does when the process was not started from a
        ' managed executable.
        Dim assy As Assembly = Nothing
        If Assembly.GetEntryAssembly() Is Nothing Then
            assy = Assembly.GetCallingAssembly
        Else
            assy = Assembly.GetEntryAssembly
        End If
        Dim assyName As AssemblyName = assy.GetName()
        ' Only Major is used in the path below, so the suggested backup folder does not change
        ' across minor or build changes of the assembly version.
        Dim dblVersion As Version = assyName.Version
        Try
            'File name to save as
            Using BackUpForm As New frmBackUpDatabase
            ' The suggested file is the preference folder, then ACT\ACT for Windows with only the
            ' major version number, then a Backup folder, then GALLANEX, a space, the current
            ' database name and .zip. With a Major of 9 and a database named Sales it ends in
            ' \ACT\ACT for Windows 9\Backup\GALLANEX Sales.zip. The user may edit the box before
            ' pressing OK, and the edited text is what is read back below.
            BackUpForm.txtFileName.Text = Common.Utilities.GallanexEnumorators.GetPreferencePath() & "\ACT\ACT for Windows " & dblVersion.Major.ToString & "\Backup\" & "GALLANEX " & HostFramework.CurrentDatabase & ".zip"
            ' The Using block disposes the form on every way out, including the Return True inside
            ' it and an exception caught below.
            If BackUpForm.ShowDialog = Windows.Forms.DialogResult.OK Then
                Dim sBackupFile As String = BackUpForm.txtFileName.text
                Dim passWord As String = String.Empty
                Dim Compress As Act.Framework.SupplementalFiles.CompressionType

                ' The password is read only when the protect box is checked, and it is trimmed, so
                ' spaces typed before or after it are not part of the password given to the
                ' backup.
                If BackUpForm.chkPassWordProtectFile.CheckState = CheckState.Checked Then
                    passWord = BackUpForm.txtPassword1.Text.Trim
                End If

                Compress = Act.Framework.SupplementalFiles.CompressionType.BestCompression
                Dim BackupType As Act.Framework.Database.DatabaseBackupType

                If BackUpForm.chkIncludeAttachments.CheckState = CheckState.Checked Then
                Else
                End If
                ' Progress events from the backup are routed to BackupProgressBarUpdate through a
                ' ProgressEventHandler delegate. True is returned only after this call returns. An
                ' exception from it goes to the Catch, is logged, and the method returns False.
                HostFramework.BackupDatabase(sBackupFile, passWord, Compress, New Act.Framework.SupplementalFiles.SupplementalFileManager.ProgressEventHandler(AddressOf DataSchema.BackupProgressBarUpdate), BackupType)
                Return True
            End If
            End Using
        Catch ex As Exception
            LogError.Write(ex, "DataSchema:BackUpDatabase")
        End Try
        Return False
    End Function

    ''' <summary>
    ''' This is the progress callback handed to BackupDatabase. Its single ProgressInfoEventArgs
    ''' parameter must keep matching the SupplementalFileManager.ProgressEventHandler delegate, or
    ''' the AddressOf in BackUpDatabase will not compile. It is Friend, so only this assembly can
    ''' reference it.
    ''' </summary>
    Friend Shared Sub BackupProgressBarUpdate(ByVal e As Act.Framework.SupplementalFiles.ProgressInfoEventArgs)
        Dim Status As String = String.Empty
    End Sub
    ''' <summary>
    ''' Overload for UI callers: it takes the framework from the application and forwards both
    ''' arguments unchanged, so both entry points behave the same.
    ''' </summary>
    Public Shared Function UpdateSchema(ByVal HostApplication As Act.UI.ActApplication, ByVal lPromptForBackup As Boolean) As Boolean
        Return UpdateSchema(HostApplication.ActFramework, lPromptForBackup)
    End Function
    ''' <summary>
    ''' Brings every custom sub-entity up to the five relation fields. The first pass walks the
    ''' sub-entities and stops at the first one whose manager lacks any of them. If none lacks them,
    ''' or there are no sub-entities, nothing changes and True is returned. Otherwise, when the user
    ''' may modify the database, it may offer a backup and then adds the fields to every sub-entity,
    ''' not only the one found. Without rights it only tells the user where the update must be done
    ''' and still returns True. Any exception is logged and gives False.
    ''' </summary>
    Public Shared Function UpdateSchema(ByVal HostFramework As Act.Framework.ActFramework, ByVal lPromptForBackup As Boolean) As Boolean
        Try
            Dim lLoadFields As Boolean = False

            For Each cEntityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor In HostFramework.CustomEntities.GetCustomSubEntities()
                Dim cEntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex) = Nothing
                cEntityManager = HostFramework.CustomEntities.GetSubEntityManager(Of CustomSubEntityGallanex)(cEntityDescriptor)

                ' lLoadFields becomes True as soon as one table is missing a field. Exit For stops
                ' testing the rest, because the second loop visits every sub-entity anyway.
                lLoadFields = Not RequiredFieldsExists(cEntityManager)
                If lLoadFields Then Exit For
            Next
            'Now check to see if new fields have to be added for new version
            If lLoadFields Then
                If ACTData.CanUserModifyDatabase(HostFramework) Then
                    ' AndAlso keeps the question from appearing when lPromptForBackup is False.
                    ' Answering No skips the backup and goes straight to the update. Answering Yes
                    ' and then cancelling or failing the backup returns False before any field is
                    ' created.
                    If lPromptForBackup AndAlso MessageBox.Show("The toolkit needs to update the custom tables for new features." & vbCr & vbCr & " Do you want to do a backup your database first?", "Toolkit", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = System.Windows.Forms.DialogResult.Yes Then
                        If Not DataSchema.BackUpDatabase(HostFramework) Then Return False
                        MessageBox.Show("Backup completed.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                    ' Notifications are suspended before the fields are created and resumed after.
                    ' AddRequiredFields takes the schema-modification lock inside each call, so
                    ' the single UnlockDatabase has to come after the loop. RefreshSchema runs
                    ' last so the framework reloads its field list after the new fields exist.
                    Act.Framework.Database.DescriptorBaseManager.SuspendNotification()
                    For Each cEntityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor In HostFramework.CustomEntities.GetCustomSubEntities()
                        AddRequiredFields(HostFramework, cEntityDescriptor)
                    Next
                    HostFramework.Database.UnlockDatabase()
                    Act.Framework.Database.DescriptorBaseManager.ResumeNotification()
                    HostFramework.Fields.RefreshSchema()
                Else
                    ' Without modify rights the message depends on IsSubscriber. A subscriber
                    ' database is told to run the update on the master and then resync, and any
                    ' other database is told to log on as Administrator. No field is added in
                    ' either case.
                    If HostFramework.ActDatabase.IsSubscriber Then
                        MessageBox.Show("The toolkit needs to update the database schema on the master database. Please log on to the master to perform the update. After the update please resync this remote datebase.", "Toolkit", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Else
                        MessageBox.Show("The toolkit needs to update the database schema. Please log on as 'Administrator' to perform the update.", "Toolkit", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                End If
            End If

        Catch ex As Exception
            LogError.Write(ex, "AddRequiredFields:ACTAPP")
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Takes the schema-modification lock, then creates the five relation fields on one sub-entity.
    ''' Completed is a Boolean of length 1, the two ID fields are Character of length 36, and the
    ''' two name fields are Character of length 56, each given the same text for its first two
    ''' names. The lock is not released here; callers unlock after their loop, then resume
    ''' notifications and refresh the schema. An exception stops the remaining creations and is
    ''' logged; fields created before it stay, and the method returns False, the Boolean default.
    ''' RequiredFieldsExists checks exactly these five aliases, so the two lists must be kept in
    ''' step.
    ''' </summary>
    Public Shared Function AddRequiredFields(ByVal HostFramework As Act.Framework.ActFramework, ByVal cEntityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor) As Boolean
        Try
            HostFramework.Database.LockDatabase(Act.Framework.DatabaseLockReason.SchemaModification)
            CustomSubEntity.SubEntityFieldCreate(HostFramework, cEntityDescriptor, "Completed", "Completed", Act.Framework.Database.FieldDataType.Boolean, 1, 0, 0, True, False, "", Nothing, Nothing)
            CustomSubEntity.SubEntityFieldCreate(HostFramework, cEntityDescriptor, "ParentEntityID", "ParentEntityID", Act.Framework.Database.FieldDataType.Character, 36, 0, 0, True, False, "", Nothing, Nothing)
            CustomSubEntity.SubEntityFieldCreate(HostFramework, cEntityDescriptor, "ParentEntityName", "ParentEntityName", Act.Framework.Database.FieldDataType.Character, 56, 0, 0, True, False, "", Nothing, Nothing)
            CustomSubEntity.SubEntityFieldCreate(HostFramework, cEntityDescriptor, "ChildEntityID", "ChildEntityID", Act.Framework.Database.FieldDataType.Character, 36, 0, 0, True, False, "", Nothing, Nothing)
            CustomSubEntity.SubEntityFieldCreate(HostFramework, cEntityDescriptor, "ChildEntityName", "ChildEntityName", Act.Framework.Database.FieldDataType.Character, 56, 0, 0, True, False, "", Nothing, Nothing)
            Return True
        Catch ex As Exception
            LogError.Write(ex, "AddRequiredFields:cEntityDescriptor")
        End Try
    End Function
    ''' <summary>
    ''' Returns True only when all five relation aliases resolve on the given manager. The lookups
    ''' run in the same order as the fields are created, and the first one that comes back Nothing
    ''' returns False without checking the rest. For example, a table with Completed and
    ''' ParentEntityID but no ParentEntityName gives False at the third lookup. Exceptions are not
    ''' handled here but rethrown to the caller, whose own Catch decides the outcome.
    ''' </summary>
    Public Shared Function RequiredFieldsExists(ByVal cEntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)) As Boolean
        Try
            Dim fieldDesc As Act.Framework.CustomEntities.CustomEntityFieldDescriptor = Nothing
            fieldDesc = CustomSubEntity.GetFieldDescriptorByAlias("Completed", cEntityManager)
            If fieldDesc Is Nothing Then Return False
            fieldDesc = CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityID", cEntityManager)
            If fieldDesc Is Nothing Then Return False
            fieldDesc = CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityName", cEntityManager)
            If fieldDesc Is Nothing Then Return False
            fieldDesc = CustomSubEntity.GetFieldDescriptorByAlias("ChildEntityID", cEntityManager)
            If fieldDesc Is Nothing Then Return False
            fieldDesc = CustomSubEntity.GetFieldDescriptorByAlias("ChildEntityName", cEntityManager)
            If fieldDesc Is Nothing Then Return False
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    '****************************************************************
    '****************************************************************
    Public Shared Function CheckForRequiredFields(ByVal HostFramework As Act.Framework.ActFramework, ByVal sEntityName As String, ByVal lDisplayMessage As Boolean) As Boolean
        ' Makes sure the named sub-entity has the relation fields and adds them when possible. It
        ' returns False when no table has that name and True at once when the fields already
        ' exist. Otherwise the result comes from a second check after the add attempt. Errors are
        ' logged and give False.
        Dim cEntityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor = Nothing
        Dim cEntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex) = Nothing
        Dim lCanAdd As Boolean = False
        Try

            cEntityDescriptor = CustomSubEntity.GetCustomEntityDescriptor(HostFramework, sEntityName)
            ' When no table of that name exists, False is returned without any message, even when
            ' lDisplayMessage is True.
            If cEntityDescriptor Is Nothing Then Return False
            cEntityManager = HostFramework.CustomEntities.GetSubEntityManager(Of CustomSubEntityGallanex)(cEntityDescriptor)
            ' A table that already has the fields returns here, so no question or notice is ever
            ' shown for it, whatever lDisplayMessage is.
            If RequiredFieldsExists(cEntityManager) Then Return True
            Dim sMessage As String
            Dim lResult As Boolean = True
            ' lResult starts True, so a caller that turns messages off gets the fields added
            ' without being asked. Only an explicit No sets it False; the re-check below then
            ' fails and False is returned, with the not-updated warning shown. The question
            ' defaults to No (Button2), so pressing Enter does not change the schema.
            If lDisplayMessage Then
                sMessage = "The toolkit needs to add the required fields into the " & sEntityName & " table." & vbCr & vbCr & "Add the 'parent/child' field now?"
                If MessageBox.Show(sMessage, "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                    lResult = True
                Else
                    lResult = False
                End If
            End If
            If lResult Then
                ' Same order as in UpdateSchema: suspend notifications, add the fields (which
                ' takes the lock), unlock, resume, refresh. When the user lacks rights nothing
                ' happens here, and the re-check below reports the table as not updated.
                If ACTData.CanUserModifyDatabase(HostFramework) Then
                    Act.Framework.Database.DescriptorBaseManager.SuspendNotification()
                    AddRequiredFields(HostFramework, cEntityDescriptor)
                    HostFramework.Database.UnlockDatabase()
                    Act.Framework.Database.DescriptorBaseManager.ResumeNotification()
                    HostFramework.Fields.RefreshSchema()
                End If
            End If
            ' The same manager object is asked again after the refresh. This check, not the add
            ' call, decides the return value and which message appears.
            If RequiredFieldsExists(cEntityManager) Then
                If lDisplayMessage Then MessageBox.Show("The " & sEntityName & " table was updated and will be added to the layout.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return True
            Else
                If lDisplayMessage Then MessageBox.Show("ERROR: The " & sEntityName & " table was NOT updated.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            End If

        Catch ex As Exception
            LogError.Write(ex, "frmEntitySelect:CheckForRequiredFields")
        End Try
        Return False
    End Function


    ''' <summary>
    ''' Wrapper used by the UI: it runs PopulateDemoData with the arguments in its own order. On
    ''' success it displays the current user's My Record, which the demo rows are attached to, and
    ''' runs DoEvents so pending window messages, such as repaints, are handled before True is
    ''' returned. A False from PopulateDemoData, including a user cancel, returns False without
    ''' navigating. Exceptions are logged and give False.
    ''' </summary>
    Public Shared Function addDemoData(ByVal HostFramework As Act.Framework.ActFramework, ByVal HostApplication As Act.UI.ActApplication, ByVal sDemoDataName As String, ByVal lAskUser As Boolean, ByVal sAppDataFolder As String, ByVal AvailViewsDataTable As DataTable) As Boolean
        Try
            If PopulateDemoData(HostFramework, sAppDataFolder, sDemoDataName, AvailViewsDataTable, HostApplication, lAskUser) Then
                ACTAPPFunctions.ShowContact(HostApplication, HostFramework.Contacts.GetMyRecord)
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
    ''' Creates the demo table chosen by sDemoName. When lAskUser is False the confirmation is
    ''' skipped and treated as OK; a Cancel skips everything and ends in the final Return False. The
    ''' user must be able to modify the database, or a message explains why and False is returned.
    ''' Only AutoDemo1 creates anything; EmailCampaign1 and every other name return True at once. An
    ''' exception is logged and gives False, and whatever was created before it stays in place.
    ''' </summary>
    Public Shared Function PopulateDemoData(ByVal HostFramework As Act.Framework.ActFramework, ByVal sAppDataFolder As String, ByVal sDemoName As String, ByVal AvailViewsDataTable As DataTable, ByVal ACTAPP As Act.UI.ActApplication, ByVal lAskUser As Boolean) As Boolean
        Try
            Dim lResult As DialogResult = DialogResult.OK
            If lAskUser Then
                Dim sMessage As String = "The Gallanex Toolkit would like to add a demo table. This table only holds three records and can be removed at any time." & vbCr & vbCr & "Click 'OK' to create the demo table."
                lResult = MessageBox.Show(sMessage, "Impact Suite", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
            End If
            If lResult = Windows.Forms.DialogResult.OK Then
                'make sure user have authority
                If ACTData.CanUserModifyDatabase(HostFramework) Then
                    Select Case sDemoName
                        Case EmailCampaign1
                            Return True
                        Case AutoDemo1
                            Dim stable As String = "Automobiles"
                            Dim sParent As String = "Automobiles" 'parent/child name
                            Dim sDescription As String = "Demo custom table for Automobiles"
                            'make sure newName does not already exist.
                            If CustomSubEntity.GetCustomEntityDescriptor(HostFramework, stable) IsNot Nothing Then
                                MessageBox.Show("View name of '" & stable & "' already exist! Can not add demo data to an existing custom table.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                Return False
                            End If

                            ' The wait cursor covers only building the schema and creating the
                            ' table. The saved cursor is put back before the view row, layout
                            ' files and records are written.
                            Dim saveCursor As Windows.Forms.Cursor = Windows.Forms.Cursor.Current
                            Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor
                            ' The schema comes from PopulateSchemaInCode through the DEMO_DATA
                            ' keyword, so the new table gets the fourteen fields listed there for
                            ' AutoDemo1. Its Schema table is passed to NewSubEntity as the field
                            ' list. The table hangs off contacts, with sParent given as its
                            ' parent/child name.
                            Dim ds As DataSet = PopulateDataSetfromTemplate(HostFramework, AutoDemo1, "DEMO_DATA")
                            Dim Descriptor As Act.Framework.CustomEntities.CustomEntityDescriptor = CustomSubEntity.NewSubEntity(HostFramework, stable, sParent, Act.Framework.CustomEntities.ParentEntity.Contact, True, sDescription, ds.Tables("Schema"))
                            Windows.Forms.Cursor.Current = saveCursor
                            ' Registers the new table as an available view. The row is keyed by
                            ' the table name and shown on contact, company, group and opportunity
                            ' details, with the calendar switch off and the calendar texts blank.
                            ' AcceptChanges marks the row unchanged, so code that later picks out
                            ' only added or modified rows will not treat it as new.
                            Dim row As ModuleOptions.AvailViewsRow = AvailViewsDataTable.NewRow
                            row.ViewCustomTableDisplayName = sParent
                            row.ViewCustomTableName = stable
                            row.ViewKey = stable
                            row.ContactDetails = True
                            row.CompanyDetails = True
                            row.GroupDetails = True
                            row.OppDetails = True
                            row.CalendarSwitch = False
                            row.CalendarStartDate = ""
                            row.CalendarEndDate = ""
                            row.CalendarDescription = ""
                            AvailViewsDataTable.Rows.Add(row)
                            AvailViewsDataTable.AcceptChanges()

                            ' All four resource files sit in a toolkit subfolder of the
                            ' workgroup's supplemental-files path. The two layout names join the
                            ' table name with a view name, one for the list view and one for the
                            ' contact view.
                            Dim sPictureFile As String = ACTAPP.ActFramework.SupplementalFileManager.Workgroup.Path.ToString() & "\Gallanex\Toolkit\" & "AUTOMOBILES.bmp"
                            Dim sGallanexBaseLayout As String = ACTAPP.ActFramework.SupplementalFileManager.Workgroup.Path.ToString() & "\Gallanex\Toolkit\" & "AUTOMOBILES.dly"
                            Dim sLayoutForList As String = ACTAPP.ActFramework.SupplementalFileManager.Workgroup.Path.ToString() & "\Gallanex\Toolkit\" & "AUTOMOBILES.AUTOMOBILES ListView.Layout"
                            Dim sLayoutForContactDetails As String = ACTAPP.ActFramework.SupplementalFileManager.Workgroup.Path.ToString() & "\Gallanex\Toolkit\" & "AUTOMOBILES.AUTOMOBILES ContactView.Layout"

                            ' Each file is written only when it does not exist yet, so a copy
                            ' already on disk is not overwritten on a later run. Each write has
                            ' its own empty Catch, so a failure, such as the folder not existing,
                            ' skips that file without stopping the records below. The picture
                            ' comes from an embedded bitmap. The layouts are embedded XML saved as
                            ' they are, with the contact-view file taken from
                            ' Auto_BaseLayout.Layout and the list file from
                            ' AutoList_BaseLayout.Layout.
                            If Not System.IO.File.Exists(sPictureFile) Then
                                Try
                                    Using bmp As Bitmap = Gallanex.Common.Utilities.Images.GetEmbeddedBitmap("AUTOMOBILES.bmp")
                                        bmp.Save(sPictureFile)
                                    End Using
                                Catch exS As Exception
                                End Try

                            End If
                            If Not System.IO.File.Exists(sGallanexBaseLayout) Then
                                Try
                                    Dim xDocBaseLayout As System.Xml.XmlDocument = Gallanex.Common.Utilities.XMLFiles.GetEmbeddedXML("AUTOMOBILES.dly")
                                    xDocBaseLayout.Save(sGallanexBaseLayout)
                                Catch exB As Exception
                                End Try
                            End If
                            If Not System.IO.File.Exists(sLayoutForContactDetails) Then
                                Try
                                    Dim xDocContactDetails As System.Xml.XmlDocument = Gallanex.Common.Utilities.XMLFiles.GetEmbeddedXML("Auto_BaseLayout.Layout")
                                    xDocContactDetails.Save(sLayoutForContactDetails)
                                Catch ex As Exception
                                End Try
                            End If
                            If Not System.IO.File.Exists(sLayoutForList) Then
                                Try
                                    Dim xDocList As System.Xml.XmlDocument = Gallanex.Common.Utilities.XMLFiles.GetEmbeddedXML("AutoList_BaseLayout.Layout")
                                    xDocList.Save(sLayoutForList)
                                Catch ex As Exception

                                End Try
                            End If

                            ' When NewSubEntity returned Nothing, the table is looked up by name.
                            If Descriptor Is Nothing Then Descriptor = CustomSubEntity.GetCustomEntityDescriptor(HostFramework, stable)
                            ' The manager is typed to the same entity class used throughout this
                            ' file, so new records come back as that class. GetEntityList is
                            ' scoped to My Record. Wrapping the list in a BindingSource lets
                            ' AddNew ask the list for a new entity. bs is declared Object, so the
                            ' AddNew result is assigned to the typed variable through late
                            ' binding.
                            Dim sub1Manager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex) = ACTAPP.ActFramework.CustomEntities.GetSubEntityManager(Of CustomSubEntityGallanex)(Descriptor)
                            Dim bs As Object = New System.Windows.Forms.BindingSource
                            Dim entities As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex) = CustomSubEntity.GetEntityList(sub1Manager, HostFramework.Contacts.GetMyRecord, Nothing, Nothing)
                            bs.DataSource = entities

                            Dim ent As CustomSubEntityGallanex
                            ent = bs.AddNew
                            ' Each record is linked to the current user's contact before its
                            ' fields are set, and Update is called once, after its last field.
                            ent.SetContacts(HostFramework.Contacts.GetContactAsContactList(HostFramework.Contacts.GetMyRecord))

                            ' Values are set by field alias, so every alias used here must exist
                            ' in the AutoDemo1 schema from PopulateSchemaInCode. If a lookup
                            ' returns Nothing, the SetValue call raises an exception that the
                            ' outer Catch logs, and False is returned with any earlier records
                            ' already saved. Notes is the only schema field these records leave
                            ' unset.
                            CustomSubEntity.GetFieldDescriptorByAlias("VIN", sub1Manager).SetValue(ent, "VIN Number")
                            CustomSubEntity.GetFieldDescriptorByAlias("Make", sub1Manager).SetValue(ent, "Chevy")
                            CustomSubEntity.GetFieldDescriptorByAlias("Model", sub1Manager).SetValue(ent, "Corvette")
                            CustomSubEntity.GetFieldDescriptorByAlias("Manufacturer", sub1Manager).SetValue(ent, "Chevrolet")
                            CustomSubEntity.GetFieldDescriptorByAlias("Body Color", sub1Manager).SetValue(ent, "Roman Red")
                            CustomSubEntity.GetFieldDescriptorByAlias("Interior Color", sub1Manager).SetValue(ent, "Black")
                            CustomSubEntity.GetFieldDescriptorByAlias("SalesPerson", sub1Manager).SetValue(ent, "Pat Morgan")
                            ' Odometer is a Number field with a Decimal property type in the
                            ' schema but receives an Integer value. Year is a Character field, so
                            ' the year is stored as text.
                            CustomSubEntity.GetFieldDescriptorByAlias("Odometer", sub1Manager).SetValue(ent, 40000)
                            CustomSubEntity.GetFieldDescriptorByAlias("Year", sub1Manager).SetValue(ent, "1970")
                            ' 75000.0 is a Double literal in VB and is converted to Decimal when
                            ' assigned, so Price receives 75000D, the type the Currency field
                            ' declares.
                            Dim sPrice As Decimal = 75000.0
                            CustomSubEntity.GetFieldDescriptorByAlias("Price", sub1Manager).SetValue(ent, sPrice)
                            CustomSubEntity.GetFieldDescriptorByAlias("Description", sub1Manager).SetValue(ent, "Convertible, 4-speed")
                            CustomSubEntity.GetFieldDescriptorByAlias("Notes Internal", sub1Manager).SetValue(ent, "1959 Corvette with ALL THE NUMBERS AND DATES CODES matching. The complete drive train and all the engine components are correct! If you do find one as numbers matching as this, it’s probably a trailer queen and priced in six figures. Not this Roman Red chariot. It recently received a body off restoration and has been driven (enjoyed) for 2,500 miles. The condition remains excellent and showing only a little driver quality patina. The owner states this 1959 Corvette would still qualify as a NCRS Flight Candidate. Now for the good stuff! The fully numbers matching engine is the rare and very desirable DUAL QUAD/283. That’s 245 classic horsepower fed by two numbers matching and date code correct Carter four-barrel carburetors! The overall condition of this Corvette is a strong #2 with number one being the top rating. If you are looking for an original Roman Red on Black driver/show quality Corvette, with a real 283/245, call me today. You don’t want to miss out on this one. The Vette Net is very experienced working with our fellow Corvette enthusiasts worldwide. Don’t hesitate to inquire no matter where you live. Delivery to anywhere can be arranged at reasonable cost.")
                            ' Picture receives an embedded image object, matching the
                            ' System.Drawing.Image property type of the Picture row in the schema.
                            CustomSubEntity.GetFieldDescriptorByAlias("Picture", sub1Manager).SetValue(ent, Gallanex.Common.Utilities.Images.GetEmbeddedBitmap("chevy_corvette.jpg"))
                            ent.Update()

                            ' The second and third records repeat the same pattern with their own
                            ' values. Each AddNew yields a fresh entity, and ent is only the
                            ' variable that is reused.
                            ent = bs.AddNew
                            ent.SetContacts(HostFramework.Contacts.GetContactAsContactList(HostFramework.Contacts.GetMyRecord))
                            CustomSubEntity.GetFieldDescriptorByAlias("VIN", sub1Manager).SetValue(ent, "VIN Number")
                            CustomSubEntity.GetFieldDescriptorByAlias("Make", sub1Manager).SetValue(ent, "Ferrari")
                            CustomSubEntity.GetFieldDescriptorByAlias("Model", sub1Manager).SetValue(ent, "250 GT")
                            CustomSubEntity.GetFieldDescriptorByAlias("Manufacturer", sub1Manager).SetValue(ent, "Ferrari")
                            CustomSubEntity.GetFieldDescriptorByAlias("Body Color", sub1Manager).SetValue(ent, "Bordeaux")
                            CustomSubEntity.GetFieldDescriptorByAlias("Interior Color", sub1Manager).SetValue(ent, "Anthracite")
                            CustomSubEntity.GetFieldDescriptorByAlias("SalesPerson", sub1Manager).SetValue(ent, "Pat Morgan")
                            CustomSubEntity.GetFieldDescriptorByAlias("Odometer", sub1Manager).SetValue(ent, 40000)
                            CustomSubEntity.GetFieldDescriptorByAlias("Year", sub1Manager).SetValue(ent, "1960")
                            Dim sPrice2 As Decimal = 140000.0
                            CustomSubEntity.GetFieldDescriptorByAlias("Price", sub1Manager).SetValue(ent, sPrice2)
                            CustomSubEntity.GetFieldDescriptorByAlias("Description", sub1Manager).SetValue(ent, "Description")
                            CustomSubEntity.GetFieldDescriptorByAlias("Notes Internal", sub1Manager).SetValue(ent, "We are pleased to offer 1960 Ferrari 250 GT Pinin Farina Coupe s/n 1637 GT. This is an amazingly well documented 250 PF Coupe with the first owner for a staggering forty–one years! Finished in a very nice near–new silver paint on an excellent body with a very high quality new dark red leather interior, new black carpets and new headliner. Excellent original chrome and rubber. 1637 GT is a late model 250 GT Pinin Farina Coupe with the outside plug engine, and disc brakes. The late model 250 GT PF Coupes are the fastest, best stopping and best handling of the 250 GT PF Coupes.")
                            CustomSubEntity.GetFieldDescriptorByAlias("Picture", sub1Manager).SetValue(ent, Gallanex.Common.Utilities.Images.GetEmbeddedBitmap("Ferrari_250_GTO.jpg"))
                            ent.Update()

                            ent = bs.AddNew
                            ent.SetContacts(HostFramework.Contacts.GetContactAsContactList(HostFramework.Contacts.GetMyRecord))
                            CustomSubEntity.GetFieldDescriptorByAlias("VIN", sub1Manager).SetValue(ent, "VIN Number")
                            CustomSubEntity.GetFieldDescriptorByAlias("Make", sub1Manager).SetValue(ent, "Triumph")
                            CustomSubEntity.GetFieldDescriptorByAlias("Model", sub1Manager).SetValue(ent, "TR6")
                            CustomSubEntity.GetFieldDescriptorByAlias("Manufacturer", sub1Manager).SetValue(ent, "Triumph")
                            CustomSubEntity.GetFieldDescriptorByAlias("Body Color", sub1Manager).SetValue(ent, "Red")
                            CustomSubEntity.GetFieldDescriptorByAlias("Interior Color", sub1Manager).SetValue(ent, "White")
                            CustomSubEntity.GetFieldDescriptorByAlias("SalesPerson", sub1Manager).SetValue(ent, "Pat Morgan")
                            CustomSubEntity.GetFieldDescriptorByAlias("Odometer", sub1Manager).SetValue(ent, 90000)
                            CustomSubEntity.GetFieldDescriptorByAlias("Year", sub1Manager).SetValue(ent, "1970")
                            Dim sPrice3 As Decimal = 18000.0
                            CustomSubEntity.GetFieldDescriptorByAlias("Price", sub1Manager).SetValue(ent, sPrice3)
                            CustomSubEntity.GetFieldDescriptorByAlias("Description", sub1Manager).SetValue(ent, "Description")
                            CustomSubEntity.GetFieldDescriptorByAlias("Notes Internal", sub1Manager).SetValue(ent, "The Triumph TR6 was introduced in 1969 as a replacement for the TR5/TR250.  The TR6 featured similar running gear components and chassis as its predecessor but incorporated new external styling.  The updated styling, courtesy of Karmann of Germany, allowed for more cargo capacity")
                            CustomSubEntity.GetFieldDescriptorByAlias("Picture", sub1Manager).SetValue(ent, Gallanex.Common.Utilities.Images.GetEmbeddedBitmap("Triumph_tr6.jpg"))
                            ent.Update()
                            Return True
                        Case Else
                            Return True
                    End Select
                Else
                    ' The two refusal messages tell a subscriber database apart from a user
                    ' without privileges. Both paths return False, and nothing has been created at
                    ' this point.
                    If HostFramework.ActDatabase.IsSubscriber Then
                        MessageBox.Show("You cannot make changes to a remote database .", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Else
                        MessageBox.Show("You do not have privileges to make changes to the database .", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End If
                    Return False
                End If

            End If
        Catch ex As Exception
            LogError.Write(ex, "DemoData:PopulateDemoData")
        End Try
        Return False
    End Function
    ''' <summary>
    ''' Defines the one table shape shared by every schema builder here: a DataSet holding a table
    ''' named Schema. It has an auto-incrementing Int32 id, the field Alias, the Act field type and
    ''' .NET property type as text, and a Boolean IsRestricted. Most other columns, for formats,
    ''' triggers, precision, defaults, Length, Mask and pick-list settings, are strings, so Length
    ''' can hold 60, memo, number or a precision pair like 10, 2. The last two columns are Object,
    ''' so descriptor objects can travel with each row. Code that reads rows by column name depends
    ''' on these exact names.
    ''' </summary>
    Public Shared Function CreateDataSetforSchema() As DataSet
        Try
            Dim ds As New DataSet
            Dim sc_ds As New DataTable("Schema")
            Dim col As DataColumn
            col = sc_ds.Columns.Add("id", System.Type.GetType("System.Int32"))
            ' With the default seed of 0 and step of 1, the builders' rows are numbered 0, 1, 2
            ' and so on in the order they are added, without the code ever setting id.
            col.AutoIncrement = True
            sc_ds.Columns.Add("Alias", System.Type.GetType("System.String"))
            sc_ds.Columns.Add("ACTFieldType", System.Type.GetType("System.String"))
            sc_ds.Columns.Add("PropertyName", System.Type.GetType("System.String"))
            sc_ds.Columns.Add("PropertyType", System.Type.GetType("System.String"))
            sc_ds.Columns.Add("IsRestricted", System.Type.GetType("System.Boolean"))
            sc_ds.Columns.Add("StringFormatAttribute", System.Type.GetType("System.String"))
            sc_ds.Columns.Add("FieldEventsAttribute", System.Type.GetType("System.String"))
            sc_ds.Columns.Add("CalculatedExpression", System.Type.GetType("System.String"))
            sc_ds.Columns.Add("ChangeTrigger", System.Type.GetType("System.String"))
            sc_ds.Columns.Add("DecimalPrecisionLeft", System.Type.GetType("System.String"))
            sc_ds.Columns.Add("DecimalPrecisionRight", System.Type.GetType("System.String"))
            sc_ds.Columns.Add("DefaultValue", System.Type.GetType("System.String"))
            sc_ds.Columns.Add("FocusTrigger", System.Type.GetType("System.String"))
            sc_ds.Columns.Add("Length", System.Type.GetType("System.String"))
            sc_ds.Columns.Add("LostFocusTrigger", System.Type.GetType("System.String"))
            sc_ds.Columns.Add("Mask", System.Type.GetType("System.String"))
            sc_ds.Columns.Add("PickList", System.Type.GetType("System.String"))
            sc_ds.Columns.Add("PickList_IsBound", System.Type.GetType("System.String"))
            sc_ds.Columns.Add("PickList_IsLimitToList", System.Type.GetType("System.String"))
            sc_ds.Columns.Add("PickList_IsMultiSelect", System.Type.GetType("System.String"))
            sc_ds.Columns.Add("PickList_IsTypeAhead", System.Type.GetType("System.String"))
            sc_ds.Columns.Add("PickList_PickListID", System.Type.GetType("System.String"))
            sc_ds.Columns.Add("PickList_ShowDescription", System.Type.GetType("System.String"))
            sc_ds.Columns.Add("PickList_PickListType", System.Type.GetType("System.String"))
            sc_ds.Columns.Add("PickList_TypeId", System.Type.GetType("System.String"))
            sc_ds.Columns.Add("AllowEmpty", System.Type.GetType("System.String"))
            sc_ds.Columns.Add("FieldDescriptor", System.Type.GetType("System.Object"))
            sc_ds.Columns.Add("SecurityFieldDescriptor", System.Type.GetType("System.Object"))

            ds.Tables.Add(sc_ds)
            Return ds
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Picks a schema source. The second argument is either a keyword or a file path. DEMO_DATA,
    ''' and ACTIVITY followed by a single space, build the schema in code for sTemplateName;
    ''' ACT_INTERNAL reads it from the framework's own entity fields. Anything else is treated as a
    ''' path. A Nothing template name gives the empty schema before any of this. Exceptions are
    ''' rethrown unchanged.
    ''' </summary>
    Public Shared Function PopulateDataSetfromTemplate(ByVal HostFramework As Act.Framework.ActFramework, ByVal sTemplateName As String, ByVal sTemplateNameandPath As String) As DataSet
        Try
            If sTemplateName Is Nothing Then
                Return CreateDataSetforSchema()
            End If
            Select Case sTemplateNameandPath
                ' For example, the pair (AutoDemo1, "DEMO_DATA") is how PopulateDemoData gets its
                ' fourteen-row schema, and ("Contacts", "ACT_INTERNAL") gives one row for each
                ' writable contact field.
                Case "DEMO_DATA"
                    Return PopulateSchemaInCode(sTemplateName)
                Case "ACT_INTERNAL"
                    Return PopulateSchemaFromACT(HostFramework, sTemplateName)
                Case "ACTIVITY "
                    Return PopulateSchemaInCode(sTemplateName)
                Case Else
                    'See if a template file version for this name
                    If sTemplateName.ToUpper = "_BLANK" Or sTemplateName.ToUpper = "(BLANK)" Then
                        Return CreateDataSetforSchema()
                    ElseIf System.IO.File.Exists(sTemplateNameandPath) Then
                        ' A file template brings its own table definition through ReadXml, so its
                        ' columns match CreateDataSetforSchema only as far as the file does. A
                        ' path that does not exist gets a warning and an empty schema instead.
                        Return PopulateSchemaFromTemplate(sTemplateNameandPath)
                    Else
                        MessageBox.Show("File does not exists: " & sTemplateNameandPath, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Return CreateDataSetforSchema()
                    End If
            End Select
        Catch ex As Exception
            Throw
        End Try
    End Function
    '****************************************************
    '****************************************************
    Public Shared Function PopulateSchemaFromCustomEntity(ByVal HostFramework As Act.Framework.ActFramework, ByVal FieldDescriptorManager As Act.Framework.Database.FieldDescriptorManager, ByVal CustomEntityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor) As DataSet
        ' Three-argument form. It passes True for ShowSystemFields, which in the overload below
        ' means the relation fields and list-position fields are left out.
        Return PopulateSchemaFromCustomEntity(HostFramework, FieldDescriptorManager, CustomEntityDescriptor, True)
    End Function
    ''' <summary>
    ''' Builds one schema row per field of a custom entity. It prefers the database field list from
    ''' FieldDescriptorManager and falls back to the entity manager's field descriptors when that
    ''' list is empty. When ShowSystemFields is True, the seven aliases listed below are skipped;
    ''' when it is False, every field is kept. Each row gets a display name found by alias on the
    ''' entity, or the raw name when no descriptor is found. It also gets the descriptor used for
    ''' security, a restriction flag, and the entity field descriptor found by the field's Name.
    ''' </summary>
    Public Shared Function PopulateSchemaFromCustomEntity(ByVal HostFramework As Act.Framework.ActFramework, ByVal FieldDescriptorManager As Act.Framework.Database.FieldDescriptorManager, ByVal CustomEntityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor, ByVal ShowSystemFields As Boolean) As DataSet
        Dim DBFieldDescriptor As Act.Framework.Database.FieldDescriptor
        Try
            Dim ds_schema As DataSet = CreateDataSetforSchema()
            If FieldDescriptorManager.GetFields(CustomEntityDescriptor).Count <> 0 Then
                For Each DBFieldDescriptor In FieldDescriptorManager.GetFields(CustomEntityDescriptor)
                    Dim bAddField As Boolean = True
                    'Show all but system fields
                    If ShowSystemFields Then
                        Select Case DBFieldDescriptor.Alias
                            ' The skipped names are PositionInList, ColorInList and the five
                            ' relation fields created by AddRequiredFields, compared exactly as
                            ' written.
                            Case "PositionInList", "ColorInList", "Completed", "ParentEntityID", "ParentEntityName", "ChildEntityID", "ChildEntityName"
                                bAddField = False
                        End Select

                    Else
                        bAddField = True
                    End If
                    If bAddField = True Then
                        Dim schema_row As DataRow = ds_schema.Tables("Schema").NewRow
                        Dim MutableFieldDescriptor As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
                        'get the displayname
                        MutableFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(HostFramework, DBFieldDescriptor.Alias, CustomEntityDescriptor.Name)
                        If Not MutableFieldDescriptor Is Nothing Then
                            PopulateAttributes(MutableFieldDescriptor.DisplayName, schema_row, Nothing, DBFieldDescriptor.FieldDataType, DBFieldDescriptor)
                        Else
                            PopulateAttributes(DBFieldDescriptor.Alias, schema_row, Nothing, DBFieldDescriptor.FieldDataType, DBFieldDescriptor)
                        End If
                        ' One row carries both kinds of descriptor: SecurityFieldDescriptor keeps
                        ' the database descriptor and FieldDescriptor holds the entity descriptor,
                        ' which GetFieldDescriptorByANYString finds from the field's Name on the
                        ' entity manager.
                        schema_row.Item("SecurityFieldDescriptor") = DBFieldDescriptor
                        schema_row.Item("IsRestricted") = DBFieldDescriptor.IsRestricted
                        schema_row.Item("FieldDescriptor") = CustomSubEntity.GetFieldDescriptorByANYString(DBFieldDescriptor.Name, CustomSubEntity.GetEntityManager(HostFramework, CustomEntityDescriptor.Name))
                        ds_schema.Tables("Schema").Rows.Add(schema_row)
                    End If
                Next

            Else
                ' Fallback path: fields come from the entity manager, and filtering and naming use
                ' DisplayName instead of Alias. IsRestricted is taken from IsReadOnly, and the row
                ' is written by PopulateAttributesCustom.
                Dim MemberDescriptors As Act.Framework.MutableEntities.MutableEntityFieldDescriptor() = CustomSubEntity.GetEntityManager(HostFramework, CustomEntityDescriptor.Name).GetMutableEntityFieldDescriptors
                For Each oDBFieldDescriptor As Act.Framework.ComponentModel.DBFieldDescriptor In MemberDescriptors
                    Dim bAddField As Boolean = True
                    'Show all but system fields
                    If ShowSystemFields Then
                        Select Case oDBFieldDescriptor.DisplayName
                            Case "PositionInList", "ColorInList", "Completed", "ParentEntityID", "ParentEntityName", "ChildEntityID", "ChildEntityName"
                                bAddField = False
                        End Select

                    Else
                        bAddField = True
                    End If
                    If bAddField = True Then
                        Dim schema_row As DataRow = ds_schema.Tables("Schema").NewRow
                        Dim MutableFieldDescriptor As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
                        'get the displayname
                        MutableFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(HostFramework, oDBFieldDescriptor.DisplayName, CustomEntityDescriptor.Name)
                        If Not MutableFieldDescriptor Is Nothing Then
                            PopulateAttributesCustom(MutableFieldDescriptor.DisplayName, schema_row, Nothing, oDBFieldDescriptor.ACTFieldType, MutableFieldDescriptor)
                        Else
                            PopulateAttributesCustom(oDBFieldDescriptor.DisplayName, schema_row, Nothing, oDBFieldDescriptor.ACTFieldType, oDBFieldDescriptor)
                        End If
                        schema_row.Item("SecurityFieldDescriptor") = oDBFieldDescriptor
                        schema_row.Item("IsRestricted") = oDBFieldDescriptor.IsReadOnly
                        schema_row.Item("FieldDescriptor") = CustomSubEntity.GetFieldDescriptorByANYString(oDBFieldDescriptor.Name, CustomSubEntity.GetEntityManager(HostFramework, CustomEntityDescriptor.Name))
                        ds_schema.Tables("Schema").Rows.Add(schema_row)
                    End If
                Next
            End If
            Return ds_schema
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Lists every field on the manager, system fields included, with no filtering. Unlike the
    ''' other overloads it passes the descriptor's attributes, so size, precision, mask, trigger,
    ''' default and pick-list details are filled. It stores the descriptor itself in
    ''' FieldDescriptor, while SecurityFieldDescriptor and IsRestricted stay DBNull.
    ''' </summary>
    Public Shared Function PopulateSchemaFromCustomEntity(ByVal HostFramework As Act.Framework.ActFramework, ByVal manager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex), ByVal EntityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor) As DataSet
        Dim DBFieldDescriptor As Act.Framework.MutableEntities.MutableEntityFieldDescriptor
        Try
            Dim ds_schema As DataSet = CreateDataSetforSchema()
            For Each DBFieldDescriptor In manager.GetCustomEntityFieldDescriptors
                Dim schema_row As DataRow = ds_schema.Tables("Schema").NewRow
                PopulateAttributes(HostFramework, DBFieldDescriptor.DisplayName, schema_row, DBFieldDescriptor.Attributes, DBFieldDescriptor.ACTFieldType, DBFieldDescriptor)
                schema_row.Item("FieldDescriptor") = DBFieldDescriptor
                ds_schema.Tables("Schema").Rows.Add(schema_row)
            Next
            Return ds_schema
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Builds a schema in code for the known demo names, filling only Alias, ACTFieldType,
    ''' PropertyType and Length. Unknown names and GallanexExtendedActivity give an empty schema. On
    ''' error the problem is logged and Nothing is returned.
    ''' </summary>
    Public Shared Function PopulateSchemaInCode(ByVal sDemoData As String) As DataSet
        Try
            Dim ds_schema As DataSet = CreateDataSetforSchema()
            'new table and populater using code.
            Select Case sDemoData

                Case GallanexExtendedActivity

                ' Ten fields for the campaign table. Every one gets Length 60, including the
                ' SendDate and EmailSent fields, whose field types are DateTime and YesNo.
                Case EmailCampaign1
                    Dim schema_row As DataRow = ds_schema.Tables("Schema").NewRow
                    schema_row.Item("Alias") = "ToEmail"
                    schema_row.Item("ACTFieldType") = "Character"
                    schema_row.Item("PropertyType") = "System.String"
                    schema_row.Item("Length") = "60"
                    ds_schema.Tables("Schema").Rows.Add(schema_row)

                    schema_row = ds_schema.Tables("Schema").NewRow
                    schema_row.Item("Alias") = "Subject"
                    schema_row.Item("ACTFieldType") = "Character"
                    schema_row.Item("PropertyType") = "System.String"
                    schema_row.Item("Length") = "60"
                    ds_schema.Tables("Schema").Rows.Add(schema_row)

                    schema_row = ds_schema.Tables("Schema").NewRow
                    schema_row.Item("Alias") = "Triggers"
                    schema_row.Item("ACTFieldType") = "Character"
                    schema_row.Item("PropertyType") = "System.String"
                    schema_row.Item("Length") = "60"
                    ds_schema.Tables("Schema").Rows.Add(schema_row)

                    schema_row = ds_schema.Tables("Schema").NewRow
                    schema_row.Item("Alias") = "SendDate"
                    schema_row.Item("ACTFieldType") = "DateTime"
                    schema_row.Item("PropertyType") = "System.DateTime"
                    schema_row.Item("Length") = "60"
                    ds_schema.Tables("Schema").Rows.Add(schema_row)

                    schema_row = ds_schema.Tables("Schema").NewRow
                    schema_row.Item("Alias") = "EmailTemplate"
                    schema_row.Item("ACTFieldType") = "Character"
                    schema_row.Item("PropertyType") = "System.String"
                    schema_row.Item("Length") = "60"
                    ds_schema.Tables("Schema").Rows.Add(schema_row)

                    schema_row = ds_schema.Tables("Schema").NewRow
                    schema_row.Item("Alias") = "EmailSent"
                    schema_row.Item("ACTFieldType") = "YesNo"
                    schema_row.Item("PropertyType") = "System.Boolean"
                    schema_row.Item("Length") = "60"
                    ds_schema.Tables("Schema").Rows.Add(schema_row)

                    schema_row = ds_schema.Tables("Schema").NewRow
                    schema_row.Item("Alias") = "EmailName"
                    schema_row.Item("ACTFieldType") = "Character"
                    schema_row.Item("PropertyType") = "System.String"
                    schema_row.Item("Length") = "60"
                    ds_schema.Tables("Schema").Rows.Add(schema_row)

                    schema_row = ds_schema.Tables("Schema").NewRow
                    schema_row.Item("Alias") = "ProductSKUs"
                    schema_row.Item("ACTFieldType") = "Character"
                    schema_row.Item("PropertyType") = "System.String"
                    schema_row.Item("Length") = "60"
                    ds_schema.Tables("Schema").Rows.Add(schema_row)

                    schema_row = ds_schema.Tables("Schema").NewRow
                    schema_row.Item("Alias") = "ProductNames"
                    schema_row.Item("ACTFieldType") = "Character"
                    schema_row.Item("PropertyType") = "System.String"
                    schema_row.Item("Length") = "60"
                    ds_schema.Tables("Schema").Rows.Add(schema_row)

                    schema_row = ds_schema.Tables("Schema").NewRow
                    schema_row.Item("Alias") = "ContactName"
                    schema_row.Item("ACTFieldType") = "Character"
                    schema_row.Item("PropertyType") = "System.String"
                    schema_row.Item("Length") = "60"
                    ds_schema.Tables("Schema").Rows.Add(schema_row)

                ' Fourteen fields for the automobile demo, and PopulateDemoData fills all but
                ' Notes. Length uses the same text forms the PopulateAttributes family writes:
                ' number for the Number field, memo for the three Memo fields, and for Currency
                ' the left and right precision joined as 10, 2, as DecimalPrecisionAttribute would
                ' produce.
                Case AutoDemo1
                    'already has the contact details
                    Dim schema_row As DataRow = ds_schema.Tables("Schema").NewRow
                    schema_row.Item("Alias") = "VIN"
                    schema_row.Item("ACTFieldType") = "Character"
                    schema_row.Item("PropertyType") = "System.String"
                    schema_row.Item("Length") = "60"
                    ds_schema.Tables("Schema").Rows.Add(schema_row)

                    schema_row = ds_schema.Tables("Schema").NewRow
                    schema_row.Item("Alias") = "Make"
                    schema_row.Item("ACTFieldType") = "Character"
                    schema_row.Item("PropertyType") = "System.String"
                    schema_row.Item("Length") = "60"
                    ds_schema.Tables("Schema").Rows.Add(schema_row)

                    schema_row = ds_schema.Tables("Schema").NewRow
                    schema_row.Item("Alias") = "Model"
                    schema_row.Item("ACTFieldType") = "Character"
                    schema_row.Item("PropertyType") = "System.String"
                    schema_row.Item("Length") = "60"
                    ds_schema.Tables("Schema").Rows.Add(schema_row)

                    schema_row = ds_schema.Tables("Schema").NewRow
                    schema_row.Item("Alias") = "Manufacturer"
                    schema_row.Item("ACTFieldType") = "Character"
                    schema_row.Item("PropertyType") = "System.String"
                    schema_row.Item("Length") = "60"
                    ds_schema.Tables("Schema").Rows.Add(schema_row)

                    schema_row = ds_schema.Tables("Schema").NewRow
                    schema_row.Item("Alias") = "Body Color"
                    schema_row.Item("ACTFieldType") = "Character"
                    schema_row.Item("PropertyType") = "System.String"
                    schema_row.Item("Length") = "60"
                    ds_schema.Tables("Schema").Rows.Add(schema_row)

                    schema_row = ds_schema.Tables("Schema").NewRow
                    schema_row.Item("Alias") = "Interior Color"
                    schema_row.Item("ACTFieldType") = "Character"
                    schema_row.Item("PropertyType") = "System.String"
                    schema_row.Item("Length") = "60"
                    ds_schema.Tables("Schema").Rows.Add(schema_row)

                    schema_row = ds_schema.Tables("Schema").NewRow
                    schema_row.Item("Alias") = "SalesPerson"
                    schema_row.Item("ACTFieldType") = "Character"
                    schema_row.Item("PropertyType") = "System.String"
                    schema_row.Item("Length") = "60"
                    ds_schema.Tables("Schema").Rows.Add(schema_row)

                    schema_row = ds_schema.Tables("Schema").NewRow
                    schema_row.Item("Alias") = "Odometer"
                    schema_row.Item("ACTFieldType") = "Number"
                    schema_row.Item("PropertyType") = "System.Decimal"
                    schema_row.Item("Length") = "number"
                    ds_schema.Tables("Schema").Rows.Add(schema_row)

                    schema_row = ds_schema.Tables("Schema").NewRow
                    schema_row.Item("Alias") = "Year"
                    schema_row.Item("ACTFieldType") = "Character"
                    schema_row.Item("PropertyType") = "System.String"
                    schema_row.Item("Length") = "60"
                    ds_schema.Tables("Schema").Rows.Add(schema_row)

                    schema_row = ds_schema.Tables("Schema").NewRow
                    schema_row.Item("Alias") = "Price"
                    schema_row.Item("ACTFieldType") = "Currency"
                    schema_row.Item("PropertyType") = "System.Decimal"
                    schema_row.Item("Length") = "10, 2"
                    ds_schema.Tables("Schema").Rows.Add(schema_row)

                    schema_row = ds_schema.Tables("Schema").NewRow
                    schema_row.Item("Alias") = "Description"
                    schema_row.Item("ACTFieldType") = "Memo"
                    schema_row.Item("PropertyType") = "System.String"
                    schema_row.Item("Length") = "memo"
                    ds_schema.Tables("Schema").Rows.Add(schema_row)

                    schema_row = ds_schema.Tables("Schema").NewRow
                    schema_row.Item("Alias") = "Notes"
                    schema_row.Item("ACTFieldType") = "Memo"
                    schema_row.Item("PropertyType") = "System.String"
                    schema_row.Item("Length") = "memo"
                    ds_schema.Tables("Schema").Rows.Add(schema_row)

                    schema_row = ds_schema.Tables("Schema").NewRow
                    schema_row.Item("Alias") = "Notes Internal"
                    schema_row.Item("ACTFieldType") = "Memo"
                    schema_row.Item("PropertyType") = "System.String"
                    schema_row.Item("Length") = "memo"
                    ds_schema.Tables("Schema").Rows.Add(schema_row)

                    schema_row = ds_schema.Tables("Schema").NewRow
                    schema_row.Item("Alias") = "Picture"
                    schema_row.Item("ACTFieldType") = "Picture"
                    schema_row.Item("PropertyType") = "System.Drawing.Image"
                    ' Picture is given no Length, so that cell stays DBNull.
                    ds_schema.Tables("Schema").Rows.Add(schema_row)

            End Select
            Return ds_schema
        Catch ex As Exception
            LogError.Write(ex, "PopulateSchemaFromDemoData")
        End Try
        Return Nothing

    End Function
    ''' <summary>
    ''' Builds a schema from one of the framework's built-in entity types. The name is upper-cased
    ''' first and each Case compares it with an upper-cased literal, so letter case does not matter:
    ''' contacts, Contacts and CONTACTS reach the same branch. A name that matches no branch gives
    ''' the empty schema, and exceptions are rethrown.
    ''' </summary>
    Public Shared Function PopulateSchemaFromACT(ByVal HostFramework As Act.Framework.ActFramework, ByVal ACTTable As String) As DataSet
        Try
            ACTTable = ACTTable.ToUpper
            Dim ds_schema As DataSet = CreateDataSetforSchema()
            Select Case ACTTable
                ' JustActivity is a fixed list of eight activity columns with only Alias set. No
                ' type, length, mask or descriptor is filled for them.
                Case "JustActivity".ToUpper
                    Dim schema_row As DataRow = ds_schema.Tables("Schema").NewRow
                    schema_row.Item("Alias") = "Date"
                    ds_schema.Tables("Schema").Rows.Add(schema_row)

                    schema_row = ds_schema.Tables("Schema").NewRow
                    schema_row.Item("Alias") = "Type"
                    ds_schema.Tables("Schema").Rows.Add(schema_row)

                    schema_row = ds_schema.Tables("Schema").NewRow
                    schema_row.Item("Alias") = "Scheduled With"
                    ds_schema.Tables("Schema").Rows.Add(schema_row)

                    schema_row = ds_schema.Tables("Schema").NewRow
                    schema_row.Item("Alias") = "Scheduled For"
                    ds_schema.Tables("Schema").Rows.Add(schema_row)

                    schema_row = ds_schema.Tables("Schema").NewRow
                    schema_row.Item("Alias") = "Regarding"
                    ds_schema.Tables("Schema").Rows.Add(schema_row)

                    schema_row = ds_schema.Tables("Schema").NewRow
                    schema_row.Item("Alias") = "Resources"
                    ds_schema.Tables("Schema").Rows.Add(schema_row)

                    schema_row = ds_schema.Tables("Schema").NewRow
                    schema_row.Item("Alias") = "Location"
                    ds_schema.Tables("Schema").Rows.Add(schema_row)

                    schema_row = ds_schema.Tables("Schema").NewRow
                    schema_row.Item("Alias") = "Priority"
                    ds_schema.Tables("Schema").Rows.Add(schema_row)

                Case "Activity".ToUpper
                    ' In each entity branch, read-only fields are skipped, and each writable field
                    ' goes through the framework PopulateAttributes overload with its attributes,
                    ' which also fills the pick-list name. The typed For Each variable casts every
                    ' descriptor to the entity-specific class, so an element of another class
                    ' would raise an exception that is rethrown.
                    Dim fields() As Act.Framework.ComponentModel.DBFieldDescriptor = HostFramework.Activities.GetFieldDescriptors
                    For Each fieldDesc As Act.Framework.Activities.ActivityFieldDescriptor In fields
                        If Not fieldDesc.IsReadOnly Then
                            Dim schema_row As DataRow = ds_schema.Tables("Schema").NewRow
                            PopulateAttributes(HostFramework, fieldDesc.DisplayName, schema_row, fieldDesc.Attributes, fieldDesc.ACTFieldType, fieldDesc)
                            ds_schema.Tables("Schema").Rows.Add(schema_row)
                        End If
                    Next
                ' Contacts, Company and Groups label their rows with the field Alias, while
                ' Activity, History, Notes and Opportunity use DisplayName.
                Case "Contacts".ToUpper
                    Dim fields() As Act.Framework.ComponentModel.DBFieldDescriptor = HostFramework.Contacts.GetFieldDescriptors
                    For Each fieldDesc As Act.Framework.Contacts.ContactFieldDescriptor In fields
                        If Not fieldDesc.IsReadOnly Then
                            Dim schema_row As DataRow = ds_schema.Tables("Schema").NewRow
                            PopulateAttributes(HostFramework, fieldDesc.Alias, schema_row, fieldDesc.Attributes, fieldDesc.ACTFieldType, fieldDesc)
                            ds_schema.Tables("Schema").Rows.Add(schema_row)
                        End If
                    Next
                Case "Company".ToUpper
                    Dim fields() As Act.Framework.ComponentModel.DBFieldDescriptor = HostFramework.Companies.GetFieldDescriptors
                    For Each fieldDesc As Act.Framework.Companies.CompanyFieldDescriptor In fields
                        If Not fieldDesc.IsReadOnly Then
                            Dim schema_row As DataRow = ds_schema.Tables("Schema").NewRow
                            PopulateAttributes(HostFramework, fieldDesc.Alias, schema_row, fieldDesc.Attributes, fieldDesc.ACTFieldType, fieldDesc)

                            ds_schema.Tables("Schema").Rows.Add(schema_row)
                        End If
                    Next
                Case "Groups".ToUpper
                    Dim fields() As Act.Framework.ComponentModel.DBFieldDescriptor = HostFramework.Groups.GetFieldDescriptors
                    For Each fieldDesc As Act.Framework.Groups.GroupFieldDescriptor In fields
                        If Not fieldDesc.IsReadOnly Then
                            Dim schema_row As DataRow = ds_schema.Tables("Schema").NewRow
                            PopulateAttributes(HostFramework, fieldDesc.Alias, schema_row, fieldDesc.Attributes, fieldDesc.ACTFieldType, fieldDesc)
                            ds_schema.Tables("Schema").Rows.Add(schema_row)
                        End If
                    Next
                Case "History".ToUpper
                    Dim fields() As Act.Framework.ComponentModel.DBFieldDescriptor = HostFramework.Histories.GetFieldDescriptors
                    For Each fieldDesc As Act.Framework.Histories.HistoryFieldDescriptor In fields
                        If Not fieldDesc.IsReadOnly Then
                            Dim schema_row As DataRow = ds_schema.Tables("Schema").NewRow
                            PopulateAttributes(HostFramework, fieldDesc.DisplayName, schema_row, fieldDesc.Attributes, fieldDesc.ACTFieldType, fieldDesc)
                            ds_schema.Tables("Schema").Rows.Add(schema_row)

                        End If
                    Next
                Case "Notes".ToUpper
                    Dim fields() As Act.Framework.ComponentModel.DBFieldDescriptor = HostFramework.Notes.GetFieldDescriptors
                    For Each fieldDesc As Act.Framework.Notes.NoteFieldDescriptor In fields
                        If Not fieldDesc.IsReadOnly Then
                            Dim schema_row As DataRow = ds_schema.Tables("Schema").NewRow
                            PopulateAttributes(HostFramework, fieldDesc.DisplayName, schema_row, fieldDesc.Attributes, fieldDesc.ACTFieldType, fieldDesc)
                            ds_schema.Tables("Schema").Rows.Add(schema_row)
                        End If
                    Next

                Case "Opportunity".ToUpper
                    Dim fields() As Act.Framework.ComponentModel.DBFieldDescriptor = HostFramework.Opportunities.GetFieldDescriptors
                    For Each fieldDesc As Act.Framework.Opportunities.OpportunityFieldDescriptor In fields
                        If Not fieldDesc.IsReadOnly Then
                            Dim schema_row As DataRow = ds_schema.Tables("Schema").NewRow
                            PopulateAttributes(HostFramework, fieldDesc.DisplayName, schema_row, fieldDesc.Attributes, fieldDesc.ACTFieldType, fieldDesc)
                            ds_schema.Tables("Schema").Rows.Add(schema_row)
                        End If
                    Next
            End Select
            Return ds_schema
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Loads a schema saved as DataSet XML. ReadSchema mode creates tables and columns from the
    ''' schema written into the file and then reads its rows, so the result has whatever shape the
    ''' file describes. A path that does not exist returns Nothing. Malformed XML also returns
    ''' Nothing, after a message showing the parser error and the path. Other exceptions, such as
    ''' access errors, are rethrown.
    ''' </summary>
    Public Shared Function PopulateSchemaFromTemplate(ByVal TemplatePath As String) As DataSet
        Try
            If Not System.IO.File.Exists(TemplatePath) Then Return Nothing
            Dim ds_schema As New DataSet
            ds_schema.ReadXml(TemplatePath, System.Data.XmlReadMode.ReadSchema)
            Return ds_schema
        Catch Exml As XmlException
            MessageBox.Show("There was a problem reading the template file." & vbCr & vbCr & "ERROR: " & Exml.Message & vbCr & vbCr & "Please replace the file and try again." & vbCr & vbCr & "PATH: " & TemplatePath, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As Exception
            Throw
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Fills one schema row from a custom-entity field descriptor. Alias comes from sAlias when
    ''' given, otherwise from the descriptor's Name, or from its ColumnName when Name is Nothing; a
    ''' failure in that step is logged and the rest still runs. The descriptor's ACTFieldType goes
    ''' into both type columns, while the ACTFieldType argument picks the Mask and Length defaults.
    ''' Every caller in this file passes Nothing for Attributes, so only those defaults are written,
    ''' and no pick-list name is read here.
    ''' </summary>
    Public Shared Sub PopulateAttributesCustom(ByVal sAlias As String, ByVal row As DataRow, ByVal Attributes As System.ComponentModel.AttributeCollection, ByVal ACTFieldType As Act.Framework.Database.FieldDataType, ByVal ACTFieldDescriptor As Act.Framework.CustomEntities.CustomEntityFieldDescriptor)
        Try
            If sAlias IsNot Nothing Then
                row.Item("Alias") = sAlias
            Else
                If ACTFieldDescriptor.Name Is Nothing Then
                    row.Item("Alias") = ACTFieldDescriptor.ColumnName
                Else
                    row.Item("Alias") = ACTFieldDescriptor.Name
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "PopulateAttributes")
        End Try
        row.Item("ACTFieldType") = ACTFieldDescriptor.ACTFieldType
        row.Item("PropertyType") = ACTFieldDescriptor.ACTFieldType
        Select Case ACTFieldType
            ' Date, week and month fields share a ten-character slash mask and Length 8, and Time
            ' gets an am/pm mask with Length 8. MemoBlob, Number and Boolean get the text forms
            ' memo, number and 1. Any other type leaves Mask and Length DBNull at this point.
            Case Act.Framework.Database.FieldDataType.Date, Act.Framework.Database.FieldDataType.Week, Act.Framework.Database.FieldDataType.Month
                row.Item("Mask") = "  /  /    "
                row.Item("Length") = "8"
            Case Act.Framework.Database.FieldDataType.Time
                row.Item("Mask") = "  :  :  am"
                row.Item("Length") = "8"
            Case Act.Framework.Database.FieldDataType.MemoBlob
                row.Item("Length") = "memo"
            Case Act.Framework.Database.FieldDataType.Number
                row.Item("Length") = "number"
            Case Act.Framework.Database.FieldDataType.Currency
                ' FormatCurrency(0, 0) formats zero with no decimals in the current culture.
                ' Removing every 0 and trimming leaves only the currency symbol, so "$0" becomes
                ' "$".
                row.Item("Mask") = Trim(Replace(FormatCurrency(0, 0), "0", ""))
            Case Act.Framework.Database.FieldDataType.Boolean
                row.Item("Length") = "1"
        End Select

        If Not Attributes Is Nothing Then
            For Each attr As System.Attribute In Attributes
                ' Attributes are matched by their upper-cased short type name, so the namespace
                ' does not matter, and each Case literal is upper-cased too. Later attributes
                ' overwrite earlier ones: a DecimalPrecision of 10 and 2 sets Length to 10, 2, but
                ' a StringSize or Length attribute met afterwards replaces it.
                Select Case attr.GetType.Name.ToUpper()
                    Case "AllowEmptyFieldAttribute".ToUpper
                        row.item("AllowEmpty") = DirectCast(attr, Act.Framework.MutableEntities.AllowEmptyFieldAttribute).AllowEmpty
                    Case "DecimalPrecisionAttribute".ToUpper
                        row.Item("DecimalPrecisionLeft") = DirectCast(attr, Act.Framework.MutableEntities.DecimalPrecisionAttribute).Left
                        row.Item("DecimalPrecisionRight") = DirectCast(attr, Act.Framework.MutableEntities.DecimalPrecisionAttribute).Right
                        ' Both cells hold strings, so + on these Object values concatenates: Left
                        ' 10 and Right 2 give "10, 2".
                        row.Item("Length") = row.Item("DecimalPrecisionLeft") + ", " + row.Item("DecimalPrecisionRight")
                    Case "STRINGSIZEATTRIBUTE".ToUpper
                        row.Item("Length") = DirectCast(attr, Act.Framework.MutableEntities.StringSizeAttribute).Size
                    Case "STRINGFORMATATTRIBUTE".ToUpper
                        ' Month keeps the date mask even when a format attribute is present; every
                        ' other type takes the attribute's mask.
                        Select Case ACTFieldType
                            Case Act.Framework.Database.FieldDataType.Month
                                row.Item("Mask") = "  /  /    "
                            Case Else
                                row.Item("Mask") = DirectCast(attr, Act.Framework.MutableEntities.StringFormatAttribute).Mask
                        End Select
                    Case "FIELDEVENTSATTRIBUTE".ToUpper
                        row.Item("LostFocusTrigger") = DirectCast(attr, Act.Framework.MutableEntities.FieldEventsAttribute).FieldLeave
                        row.Item("FocusTrigger") = DirectCast(attr, Act.Framework.MutableEntities.FieldEventsAttribute).FieldEnter
                        row.Item("ChangeTrigger") = DirectCast(attr, Act.Framework.MutableEntities.FieldEventsAttribute).FieldChange
                    Case "DEFAULTFIELDVALUEATTRIBUTE".ToUpper
                        row.Item("DefaultValue") = DirectCast(attr, Act.Framework.MutableEntities.DefaultFieldValueAttribute).DefaultValue
                    Case "DEFAULTFIELDVALUEATTRIBUTE".ToUpper
                        row.Item("DefaultValue") = DirectCast(attr, Act.Framework.MutableEntities.DefaultFieldValueAttribute).DefaultValue
                    Case "DEFAULTFIELDVALUEATTRIBUTE".ToUpper
                        row.Item("DefaultValue") = DirectCast(attr, Act.Framework.MutableEntities.DefaultFieldValueAttribute).DefaultValue
                    Case "DEFAULTFIELDVALUEATTRIBUTE".ToUpper
                        row.Item("DefaultValue") = DirectCast(attr, Act.Framework.MutableEntities.DefaultFieldValueAttribute).DefaultValue
                    Case "DEFAULTFIELDVALUEATTRIBUTE".ToUpper
                        row.Item("DefaultValue") = DirectCast(attr, Act.Framework.MutableEntities.DefaultFieldValueAttribute).DefaultValue
                    Case "UNIQUENAMEATTRIBUTE".ToUpper
                    Case "LENGTHATTRIBUTE".ToUpper
                        row.Item("Length") = DirectCast(attr, Act.Framework.Database.LengthAttribute).Length.ToString
                    Case "PICKLISTATTRIBUTE".ToUpper
                End Select
            Next
        End If
    End Sub
    ''' <summary>
    ''' Fills a row the same way as PopulateAttributesCustom, but for framework field descriptors.
    ''' Alias falls back to DisplayName and then ColumnName, and PropertyType gets the descriptor's
    ''' .NET property type instead of the field type. Attributes is looped without a Nothing check,
    ''' so callers must pass a collection. Afterwards the field's pick list is looked up with errors
    ''' ignored, and Length is given a fallback when still empty.
    ''' </summary>
    Public Shared Sub PopulateAttributes(ByVal HostFramework As Act.Framework.ActFramework, ByVal sAlias As String, ByVal row As DataRow, ByVal Attributes As System.ComponentModel.AttributeCollection, ByVal ACTFieldType As Act.Framework.Database.FieldDataType, ByVal ACTFieldDescriptor As Act.Framework.ComponentModel.DBFieldDescriptor)
        Try
            If sAlias IsNot Nothing Then
                row.Item("Alias") = sAlias
            Else
                If ACTFieldDescriptor.DisplayName Is Nothing Then
                    row.Item("Alias") = ACTFieldDescriptor.ColumnName
                Else
                    row.Item("Alias") = ACTFieldDescriptor.DisplayName
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "PopulateAttributes")
        End Try
        row.Item("ACTFieldType") = ACTFieldDescriptor.ACTFieldType
        row.Item("PropertyType") = ACTFieldDescriptor.PropertyType
        Select Case ACTFieldType
            Case Act.Framework.Database.FieldDataType.Date, Act.Framework.Database.FieldDataType.Week, Act.Framework.Database.FieldDataType.Month
                row.Item("Mask") = "  /  /    "
                row.Item("Length") = "8"
            Case Act.Framework.Database.FieldDataType.Time
                row.Item("Mask") = "  :  :  am"
                row.Item("Length") = "8"
            Case Act.Framework.Database.FieldDataType.MemoBlob
                row.Item("Length") = "memo"
            Case Act.Framework.Database.FieldDataType.Number
                row.Item("Length") = "number"
            Case Act.Framework.Database.FieldDataType.Currency
                row.Item("Mask") = Trim(Replace(FormatCurrency(0, 0), "0", ""))
            Case Act.Framework.Database.FieldDataType.Boolean
                row.Item("Length") = "1"
        End Select
        For Each attr As System.Attribute In Attributes
            Select Case attr.GetType.Name.ToUpper()
                Case "AllowEmptyFieldAttribute".ToUpper
                    row.item("AllowEmpty") = DirectCast(attr, Act.Framework.MutableEntities.AllowEmptyFieldAttribute).AllowEmpty
                Case "DecimalPrecisionAttribute".ToUpper
                    row.Item("DecimalPrecisionLeft") = DirectCast(attr, Act.Framework.MutableEntities.DecimalPrecisionAttribute).Left
                    row.Item("DecimalPrecisionRight") = DirectCast(attr, Act.Framework.MutableEntities.DecimalPrecisionAttribute).Right
                    row.Item("Length") = row.Item("DecimalPrecisionLeft") + ", " + row.Item("DecimalPrecisionRight")
                Case "STRINGSIZEATTRIBUTE".ToUpper
                    row.Item("Length") = DirectCast(attr, Act.Framework.MutableEntities.StringSizeAttribute).Size
                Case "STRINGFORMATATTRIBUTE".ToUpper
                    Select Case ACTFieldType
                        Case Act.Framework.Database.FieldDataType.Month
                            row.Item("Mask") = "  /  /    "
                        Case Else
                            row.Item("Mask") = DirectCast(attr, Act.Framework.MutableEntities.StringFormatAttribute).Mask
                    End Select
                Case "FIELDEVENTSATTRIBUTE".ToUpper
                    row.Item("LostFocusTrigger") = DirectCast(attr, Act.Framework.MutableEntities.FieldEventsAttribute).FieldLeave
                    row.Item("FocusTrigger") = DirectCast(attr, Act.Framework.MutableEntities.FieldEventsAttribute).FieldEnter
                    row.Item("ChangeTrigger") = DirectCast(attr, Act.Framework.MutableEntities.FieldEventsAttribute).FieldChange
                Case "DEFAULTFIELDVALUEATTRIBUTE".ToUpper
                    row.Item("DefaultValue") = DirectCast(attr, Act.Framework.MutableEntities.DefaultFieldValueAttribute).DefaultValue
                Case "DEFAULTFIELDVALUEATTRIBUTE".ToUpper
                    row.Item("DefaultValue") = DirectCast(attr, Act.Framework.MutableEntities.DefaultFieldValueAttribute).DefaultValue
                Case "DEFAULTFIELDVALUEATTRIBUTE".ToUpper
                    row.Item("DefaultValue") = DirectCast(attr, Act.Framework.MutableEntities.DefaultFieldValueAttribute).DefaultValue
                Case "DEFAULTFIELDVALUEATTRIBUTE".ToUpper
                    row.Item("DefaultValue") = DirectCast(attr, Act.Framework.MutableEntities.DefaultFieldValueAttribute).DefaultValue
                Case "DEFAULTFIELDVALUEATTRIBUTE".ToUpper
                    row.Item("DefaultValue") = DirectCast(attr, Act.Framework.MutableEntities.DefaultFieldValueAttribute).DefaultValue
                Case "UNIQUENAMEATTRIBUTE".ToUpper
                Case "LENGTHATTRIBUTE".ToUpper
                    row.Item("Length") = DirectCast(attr, Act.Framework.Database.LengthAttribute).Length.ToString
                Case "PICKLISTATTRIBUTE".ToUpper
                    ' The pick-list name is looked up here when a PickList attribute is present,
                    ' and again after the loop for every field. Whenever the later lookup finds
                    ' one, its name is what the row keeps.
                    If HostFramework.PickLists.GetPickLists(ACTFieldDescriptor) IsNot Nothing Then
                        row.Item("PickList") = HostFramework.PickLists.GetPickLists(ACTFieldDescriptor).Name
                    End If
            End Select
        Next
        Try
            ' The Catch is empty, so a field whose pick-list lookup fails still gets a row, just
            ' without a PickList value.
            If HostFramework.PickLists.GetPickLists(ACTFieldDescriptor) IsNot Nothing Then
                row.Item("PickList") = HostFramework.PickLists.GetPickLists(ACTFieldDescriptor).Name
            End If
        Catch ex As Exception

        End Try

        ' Fills Length when it is still DBNull, so a field with no type default and no size
        ' attribute still gets one: the short name of its property type, for example "String" or
        ' "Guid".
        If row.Item("Length") Is System.DBNull.Value Then
            row.Item("Length") = ACTFieldDescriptor.PropertyType.Name
        End If

    End Sub
    ''' <summary>
    ''' Version for database FieldDescriptor objects, used by PopulateSchemaFromCustomEntity. Alias
    ''' falls back to Name and then ColumnName, and FieldDataType goes into both type columns. It
    ''' accepts a Nothing attribute collection, which is what its caller passes. It reads no pick
    ''' lists and has no Length fallback, so Length stays DBNull for types without a default, such
    ''' as Character.
    ''' </summary>
    Public Shared Sub PopulateAttributes(ByVal sAlias As String, ByVal row As DataRow, ByVal Attributes As System.ComponentModel.AttributeCollection, ByVal ACTFieldType As Act.Framework.Database.FieldDataType, ByVal ACTFieldDescriptor As Act.Framework.Database.FieldDescriptor)
        Try
            If sAlias IsNot Nothing Then
                row.Item("Alias") = sAlias
            Else
                If ACTFieldDescriptor.Name Is Nothing Then
                    row.Item("Alias") = ACTFieldDescriptor.ColumnName
                Else
                    row.Item("Alias") = ACTFieldDescriptor.Name
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "PopulateAttributes")
        End Try
        row.Item("ACTFieldType") = ACTFieldDescriptor.FieldDataType
        row.Item("PropertyType") = ACTFieldDescriptor.FieldDataType
        Select Case ACTFieldType
            Case Act.Framework.Database.FieldDataType.Date, Act.Framework.Database.FieldDataType.Week, Act.Framework.Database.FieldDataType.Month
                row.Item("Mask") = "  /  /    "
                row.Item("Length") = "8"
            Case Act.Framework.Database.FieldDataType.Time
                row.Item("Mask") = "  :  :  am"
                row.Item("Length") = "8"
            Case Act.Framework.Database.FieldDataType.MemoBlob
                row.Item("Length") = "memo"
            Case Act.Framework.Database.FieldDataType.Number
                row.Item("Length") = "number"
            Case Act.Framework.Database.FieldDataType.Currency
                row.Item("Mask") = Trim(Replace(FormatCurrency(0, 0), "0", ""))
            Case Act.Framework.Database.FieldDataType.Boolean
                row.Item("Length") = "1"
        End Select

        If Not Attributes Is Nothing Then
            For Each attr As System.Attribute In Attributes
                Select Case attr.GetType.Name.ToUpper()
                    Case "AllowEmptyFieldAttribute".ToUpper
                        row.item("AllowEmpty") = DirectCast(attr, Act.Framework.MutableEntities.AllowEmptyFieldAttribute).AllowEmpty
                    Case "DecimalPrecisionAttribute".ToUpper
                        row.Item("DecimalPrecisionLeft") = DirectCast(attr, Act.Framework.MutableEntities.DecimalPrecisionAttribute).Left
                        row.Item("DecimalPrecisionRight") = DirectCast(attr, Act.Framework.MutableEntities.DecimalPrecisionAttribute).Right
                        row.Item("Length") = row.Item("DecimalPrecisionLeft") + ", " + row.Item("DecimalPrecisionRight")
                    Case "STRINGSIZEATTRIBUTE".ToUpper
                        row.Item("Length") = DirectCast(attr, Act.Framework.MutableEntities.StringSizeAttribute).Size
                    Case "STRINGFORMATATTRIBUTE".ToUpper
                        Select Case ACTFieldType
                            Case Act.Framework.Database.FieldDataType.Month
                                row.Item("Mask") = "  /  /    "
                            Case Else
                                row.Item("Mask") = DirectCast(attr, Act.Framework.MutableEntities.StringFormatAttribute).Mask
                        End Select
                    Case "FIELDEVENTSATTRIBUTE".ToUpper
                        row.Item("LostFocusTrigger") = DirectCast(attr, Act.Framework.MutableEntities.FieldEventsAttribute).FieldLeave
                        row.Item("FocusTrigger") = DirectCast(attr, Act.Framework.MutableEntities.FieldEventsAttribute).FieldEnter
                        row.Item("ChangeTrigger") = DirectCast(attr, Act.Framework.MutableEntities.FieldEventsAttribute).FieldChange
                    Case "DEFAULTFIELDVALUEATTRIBUTE".ToUpper
                        row.Item("DefaultValue") = DirectCast(attr, Act.Framework.MutableEntities.DefaultFieldValueAttribute).DefaultValue
                    Case "DEFAULTFIELDVALUEATTRIBUTE".ToUpper
                        row.Item("DefaultValue") = DirectCast(attr, Act.Framework.MutableEntities.DefaultFieldValueAttribute).DefaultValue
                    Case "DEFAULTFIELDVALUEATTRIBUTE".ToUpper
                        row.Item("DefaultValue") = DirectCast(attr, Act.Framework.MutableEntities.DefaultFieldValueAttribute).DefaultValue
                    Case "DEFAULTFIELDVALUEATTRIBUTE".ToUpper
                        row.Item("DefaultValue") = DirectCast(attr, Act.Framework.MutableEntities.DefaultFieldValueAttribute).DefaultValue
                    Case "DEFAULTFIELDVALUEATTRIBUTE".ToUpper
                        row.Item("DefaultValue") = DirectCast(attr, Act.Framework.MutableEntities.DefaultFieldValueAttribute).DefaultValue
                    Case "UNIQUENAMEATTRIBUTE".ToUpper
                    Case "LENGTHATTRIBUTE".ToUpper
                        row.Item("Length") = DirectCast(attr, Act.Framework.Database.LengthAttribute).Length.ToString
                    Case "PICKLISTATTRIBUTE".ToUpper
                End Select
            Next
        End If
    End Sub
End Class
