' Manages the custom-table schema of an ACT database for the toolkit. It backs the database up
' through a dialog, checks each custom sub-entity for five bookkeeping fields (Completed,
' ParentEntityID, ParentEntityName, ChildEntityID, ChildEntityName), adds them when missing, and
' can create an Automobiles demo table whose three records are tied to My Record. Schemas are
' passed around as a DataSet holding one table named "Schema". CreateDataSetforSchema builds that
' table, and it is filled from code, from an XML template, from a built-in ACT entity or from a
' custom entity, with the PopulateAttributes overloads turning each field descriptor into one row.
' Every schema change follows one order: suspend descriptor notifications, lock and add fields,
' unlock, resume notifications, then refresh the field schema.
Imports System
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Reflection
Imports System.IO

Imports Act.Framework
Imports Act.Framework.Activities
Imports Act.Framework.Companies
Imports Act.Framework.Constants
Imports Act.Framework.Contacts
Imports Act.Framework.Database
Imports Act.Framework.ExtendedProperties
Imports Act.Framework.Groups
Imports Act.Framework.History
Imports Act.Framework.LinkedRecords
Imports Act.Framework.Notes
Imports Act.Framework.Products
Imports Act.Framework.Serialization
Imports Act.Framework.Shared
Imports Act.Framework.SupplementalFiles
Imports Act.Framework.Views

Imports Gallanex.Common.Utilities


''' <summary>
''' Every member shown is Shared or a constant, so callers use the class like a module and never
''' need an instance of it.
''' </summary>
Public Class DataSchema

#Region " Fields "

    ''' <summary>
    ''' These constants act as template keys. PopulateSchemaInCode and PopulateDemoData compare
    ''' incoming names against them with Select Case, so a name passed in must match the text
    ''' character for character or it falls to the default branch.
    ''' </summary>
    Public Const AutoDemo1 As String = "Automobiles - with 3 demo records added onto MyRecord"
    Public Const EmailCampaign1 As String = "Email Campaign Manager"
    Public Const GallanexRelations As String = "Gallanex Relation Table"
    Public Const GallanexExtendedActivity As String = "Gallanex Extened Activities fields"
    Public Const GallanexExtendedOpportunity As String = "Gallanex Extened Opportunities fields"


#End Region

#Region " Backup Functions "

    ''' <summary>
    ''' Shows the backup dialog and, when the user clicks OK, backs the database up to the file
    ''' named in the dialog and returns True. A cancelled dialog or a logged exception gives False.
    ''' UpdateSchema relies on this result to abandon the schema update when a requested backup does
    ''' not finish.
    ''' </summary>
    Public Shared Function BackUpDatabase(ByVal HostFramework As Act.Framework.ActFramework)

        Dim ver As System.Version

        ' GetEntryAssembly returns Nothing when the process was started from unmanaged code, so
        ' the calling assembly supplies the version in that case.
        Dim asm As Assembly = Nothing
        If Assembly.GetEntryAssembly Is Nothing Then
            asm = Assembly.GetCallingAssembly
        Else
            asm = Assembly.GetEntryAssembly
        End If
        ver = asm.GetName.Version

        Try

            Using di As New frmBackUpDatabase
            ' Only the major version goes into the suggested path. For version 18.0 and database
            ' "Demo" the box shows "...\Documents\ACT\ACT for Windows 18\Backup\GALLANEX Demo.zip".
            ' The user can still edit it before clicking OK.
            di.txtFileName.Text = System.Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\ACT\ACT for Windows " & ver.Major.ToString & "\Backup\" & "GALLANEX " & HostFramework.CurrentDatabase & ".zip"
                ' Everything below runs only on OK. Any other dialog result leaves the Using
                ' block, and the function ends with False.
                If di.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                    Dim sBackupFile As String = di.txtFileName.Text
                    Dim sPassword As String = String.Empty
                    ' The password stays empty unless the checkbox is ticked. It is trimmed, so a
                    ' password made only of spaces becomes empty.
                    If di.chkPassWordProtectFile.CheckState = CheckState.Checked Then
                        sPassword = di.txtPassword1.Text.Trim
                    End If

                    ' Compression and backup scope are fixed here, ZZIP and All, whatever else the
                    ' dialog shows.
                    Dim enumCompression As CompressionType = Act.Framework.SupplementalFiles.CompressionType.ZZIP
                    Dim enumDatabaseBackupType As Act.Framework.Database.DatabaseBackupType = Act.Framework.Database.DatabaseBackupType.All
                    If di.chkIncludeAttachments.CheckState = CheckState.Checked Then
                    End If

                    ' Progress is reported through the BackupProgressBarUpdate delegate. An
                    ' exception raised by the backup is logged by the Catch below, and the
                    ' function then returns False.
                    HostFramework.BackupDatabase(sBackupFile, sPassword, enumCompression, AddressOf BackupProgressBarUpdate, enumDatabaseBackupType)

                    Return True 'show ok

                End If
            End Using

        Catch ee As Exception
            ' The exception is logged under the method's tag and not shown to the user; the caller
            ' learns of the failure only through the False result.
            Gallanex.Common.Utilities.LogError.Write(ee, "DataSchema:BackUpDatabase")
        End Try

        ' Reached after a non-OK dialog result or a logged exception.
        Return False

    End Function

    ''' <summary>
    ''' Receives the progress callbacks passed to HostFramework.BackupDatabase. Its signature must
    ''' keep matching the delegate that call expects, or the AddressOf in BackUpDatabase no longer
    ''' compiles.
    ''' </summary>
    Friend Shared Sub BackupProgressBarUpdate(ByVal e As Act.Framework.SupplementalFiles.ProgressInfoEventArgs)

        Dim s As String = String.Empty

    End Sub

#End Region

#Region " DataBase Function "
    ''' <summary>
    '''  Check for database schema updates.
    ''' </summary>
    ''' <param name="HostApplication"></param>
    ''' <param name="lPromptForBackup"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function UpdateSchema(ByVal HostApplication As Act.UI.ActApplication, ByVal lPromptForBackup As Boolean) As Boolean
        ' Unwraps the ActFramework from the application so that both overloads share one code
        ' path.
        Return UpdateSchema(HostApplication.ActFramework, lPromptForBackup)
    End Function

    ''' <summary>
    ''' Returns True when every custom sub-entity already holds the five required fields, or when
    ''' they were just added. Returns False when a field is missing and the user cannot modify the
    ''' database, when a requested backup did not complete, or when an exception was logged; in that
    ''' last case the function ends without a Return and yields the default False.
    ''' </summary>
    Public Shared Function UpdateSchema(ByVal HostFramework As Act.Framework.ActFramework, ByVal lPromptForBackup As Boolean) As Boolean
        Try
            Dim RequiredFieldsDoesNotExists As Boolean = False
            Dim cE() As Act.Framework.CustomEntities.CustomEntityDescriptor = HostFramework.CustomEntities.GetCustomSubEntities

            ' The scan stops at the first sub-entity that lacks any of the fields, because one gap
            ' is enough to run the update over all of them. With no custom sub-entities the loop
            ' does nothing, nothing is missing, and the result is True.
            For Each cEntityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor In cE
                Dim subEntity As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex) = Nothing
                ' Each descriptor is opened through a manager typed with CustomSubEntityGallanex
                ' so that RequiredFieldsExists can look its fields up by alias.
                subEntity = HostFramework.CustomEntities.GetSubEntityManager(Of CustomSubEntityGallanex)(cEntityDescriptor)
                RequiredFieldsDoesNotExists = Not RequiredFieldsExists(subEntity)
                If RequiredFieldsDoesNotExists Then Exit For
            Next

            If RequiredFieldsDoesNotExists Then
                ' CanUserModifyDatabase decides between updating and explaining why not. A
                ' subscriber database is told to run the update on the master, and any other user
                ' is asked to log on as Administrator.
                If ACTData.CanUserModifyDatabase(HostFramework) Then
                    ' A backup is offered only when the caller asks for one. Answering No skips it
                    ' and the update goes ahead. Answering Yes and then cancelling the backup
                    ' dialog, or a backup that fails, abandons the whole update with False.
                    If lPromptForBackup Then
                        'alert user that a update will happen
                        If MessageBox.Show("The toolkit needs to update the custom tables for new features." & vbCr _
                         & vbCr & " Do you want to do a backup your database first?", "Toolkit", MessageBoxButtons.YesNo, _
                                    MessageBoxIcon.Information) = Windows.Forms.DialogResult.Yes Then
                            'backup the database
                            If Not BackUpDatabase(HostFramework) Then Return False
                            ' Shown only after BackUpDatabase returned True.
                            MessageBox.Show("Backup completed.", "Gallanex.UI.Impact.v5", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If
                    End If

                    ' Descriptor notifications stay suspended while fields are added across all
                    ' sub-entities. They are resumed only after the database is unlocked, and
                    ' RefreshSchema then reloads the field schema so the new fields can be found.
                    Act.Framework.Database.DescriptorBaseManager.SuspendNotification()
                    Dim cEntityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor
                    ' Covers every sub-entity, not just the first one found lacking.
                    ' AddRequiredFields takes the database lock on each call, and the single
                    ' UnlockDatabase after the loop follows them.
                    For Each cEntityDescriptor In HostFramework.CustomEntities.GetCustomSubEntities()
                        AddRequiredFields(HostFramework, cEntityDescriptor)
                    Next
                    HostFramework.Database.UnlockDatabase()
                    Act.Framework.Database.DescriptorBaseManager.ResumeNotification()
                    HostFramework.Fields.RefreshSchema()
                    Return True

                ElseIf HostFramework.ActDatabase.IsSubscriber Then
                    MessageBox.Show("The toolkit needs to update the database schema on the master database. Please log on to the master to perform the update. After the update please resync this remote datebase.", "Toolkit", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    MessageBox.Show("The toolkit needs to update the database schema. Please log on as 'Administrator' to perform the update.", "Toolkit", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If
            ' Reached when nothing was missing (True) or when the user could not run the update
            ' and was shown the reason (False).
            Return Not RequiredFieldsDoesNotExists

        Catch ex As Exception
            LogError.Write(ex, "AddRequiredFields:ACTAPP")
        End Try
    End Function


    ''' <summary>
    ''' Locks the database and creates the five bookkeeping fields on one sub-entity: a Flag named
    ''' Completed, two 36-character ID fields and two 56-character name fields. It returns with the
    ''' database still locked, so callers must call UnlockDatabase and then RefreshSchema, as
    ''' UpdateSchema and CheckForRequiredFields do. Returns True after all five calls; an exception
    ''' is logged and yields the default False.
    ''' </summary>
    Public Shared Function AddRequiredFields(ByVal HostFramework As Act.Framework.ActFramework, ByVal cEntityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor) As Boolean
        Try

            HostFramework.Database.LockDatabase(Act.Framework.DatabaseLockReason.User)
            ' Alias and display name are the same text, which lets RequiredFieldsExists find each
            ' field by the alias given here. Only the name, data type and size differ between the
            ' five calls.
            CustomSubEntity.SubEntityFieldCreate(HostFramework, cEntityDescriptor, "Completed", "Completed", FieldDataType.Flag, 1, 0, 0, True, False, "", Nothing, Nothing)
            CustomSubEntity.SubEntityFieldCreate(HostFramework, cEntityDescriptor, "ParentEntityID", "ParentEntityID", FieldDataType.Character, 36, 0, 0, True, False, "", Nothing, Nothing)
            CustomSubEntity.SubEntityFieldCreate(HostFramework, cEntityDescriptor, "ParentEntityName", "ParentEntityName", FieldDataType.Character, 56, 0, 0, True, False, "", Nothing, Nothing)
            CustomSubEntity.SubEntityFieldCreate(HostFramework, cEntityDescriptor, "ChildEntityID", "ChildEntityID", FieldDataType.Character, 36, 0, 0, True, False, "", Nothing, Nothing)
            CustomSubEntity.SubEntityFieldCreate(HostFramework, cEntityDescriptor, "ChildEntityName", "ChildEntityName", FieldDataType.Character, 56, 0, 0, True, False, "", Nothing, Nothing)

            Return True
        Catch ex As Exception
             LogError.Write(ex, "AddRequiredFields:cEntityDescriptor")
        End Try
    End Function


    ''' <summary>
    ''' Looks each of the five aliases up in turn and returns False at the first one the manager
    ''' cannot resolve. It returns True only when all five resolve. Exceptions go back to the
    ''' caller; in UpdateSchema they reach its own Catch and are logged there.
    ''' </summary>
    Public Shared Function RequiredFieldsExists(ByVal cEntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)) As Boolean
        Try
            Dim ced As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
            ' The order of the checks does not change the result. It only decides which missing
            ' field ends the search first.
            ced = CustomSubEntity.GetFieldDescriptorByAlias("Completed", cEntityManager)
            If ced Is Nothing Then
                Return False
            End If
            ced = CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityID", cEntityManager)
            If ced Is Nothing Then
                Return False
            End If
            ced = CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityName", cEntityManager)
            If ced Is Nothing Then
                Return False
            End If
            ced = CustomSubEntity.GetFieldDescriptorByAlias("ChildEntityID", cEntityManager)
            If ced Is Nothing Then
                Return False
            End If
            ced = CustomSubEntity.GetFieldDescriptorByAlias("ChildEntityName", cEntityManager)
            If ced Is Nothing Then
                Return False
            End If
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Allows you to ask and verify that the require fields is on your SubEntity
    ''' </summary>
    ''' <param name="HostFramework"></param>
    ''' <param name="sEntityName"></param>
    ''' <param name="lDisplayMessage"></param>
    ''' <returns></returns>
    ''' <remarks>
    ''' </remarks>
    Public Shared Function CheckForRequiredFields(ByVal HostFramework As Act.Framework.ActFramework, ByVal sEntityName As String, ByVal lDisplayMessage As Boolean) As Boolean
        Try
            Dim cEntityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor = Nothing
            Dim customSubEntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex) = Nothing
            ' An unknown entity name returns False with no message, even when lDisplayMessage is
            ' True.
            cEntityDescriptor = CustomSubEntity.GetCustomEntityDescriptor(HostFramework, sEntityName)
            If cEntityDescriptor Is Nothing Then
                Return False
            End If

            customSubEntityManager = HostFramework.CustomEntities.GetSubEntityManager(Of CustomSubEntityGallanex)(cEntityDescriptor)
            Dim bResult As Boolean = RequiredFieldsExists(customSubEntityManager)
            If bResult Then
                Return True
            End If

            ' addFields starts as True, so with lDisplayMessage False the fields are added without
            ' asking. With it True, the question defaults to No (Button2), so pressing Enter
            ' declines and leaves the table unchanged.
            Dim addFields As Boolean = True
            If lDisplayMessage Then
                If MessageBox.Show("The toolkit needs to add the required fields into the " & sEntityName & " table." _
                                   & vbCr & vbCr & "Add the 'parent/child' field now?",
                 "Gallanex.UI.Impact.v5", MessageBoxButtons.YesNo, MessageBoxIcon.Question,
                         MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                    addFields = True
                Else
                    addFields = False
                End If
            End If
            If addFields Then
                ' Without modify rights the fields are not added and no message says why. The
                ' recheck below then finds them missing and, when messages are on, reports the
                ' table as not updated.
                If ACTData.CanUserModifyDatabase(HostFramework) Then
                    ' Same order as in UpdateSchema: suspend notifications, add the fields (which
                    ' takes the lock), unlock, resume notifications, refresh the schema.
                    Act.Framework.Database.DescriptorBaseManager.SuspendNotification()
                    AddRequiredFields(HostFramework, cEntityDescriptor)
                    HostFramework.Database.UnlockDatabase()
                    Act.Framework.Database.DescriptorBaseManager.ResumeNotification()
                    HostFramework.Fields.RefreshSchema()
                End If
            End If

            ' The same manager is checked again after RefreshSchema. The result follows the fields
            ' actually present, not whether AddRequiredFields ran. For example, an add that failed
            ' and was only logged, or one the user declined, shows up here as False.
            bResult = RequiredFieldsExists(customSubEntityManager)
            If bResult Then
                If lDisplayMessage Then
                    MessageBox.Show("The " & sEntityName & " table was updated and will be added to the layout.",
                           "Gallanex.UI.Impact.v5", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
                Return True
            Else
                If lDisplayMessage Then
                    MessageBox.Show("ERROR: The " & sEntityName & " table was NOT updated.",
                          "Gallanex.UI.Impact.v5", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
                Return False
            End If

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "frmEntitySelect:CheckForRequiredFields")
        End Try
        Return False
    End Function

#End Region

#Region " Populate Demo Data "

    ''' <summary>
    ''' Wraps PopulateDemoData. When the demo table was created, it opens My Record in the
    ''' application so the new rows can be seen, and Application.DoEvents lets pending UI messages
    ''' run before the method returns. A declined prompt, missing rights or an exception all give
    ''' False.
    ''' </summary>
    Public Shared Function addDemoData(ByVal HostFramework As Act.Framework.ActFramework, ByVal HostApplication As Act.UI.ActApplication,
            ByVal sDemoDataName As String, ByVal lAskUser As Boolean, ByVal sAppDataFolder As String,
            ByVal AvailViewsDataTable As DataTable) As Boolean

        Try
            Dim bAdded As Boolean = PopulateDemoData(HostFramework, sAppDataFolder, sDemoDataName, AvailViewsDataTable, HostApplication, lAskUser)
            If bAdded Then
                ACTAPPFunctions.ShowContact(HostApplication, HostFramework.Contacts.GetMyRecord)
                Application.DoEvents()
                Return True
            End If
            Return False
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "addDemoData")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Creates a demo custom table chosen by sDemoName, after an optional OK/Cancel prompt and a
    ''' rights check. For AutoDemo1 it builds the schema in code, creates an Automobiles sub-entity
    ''' under Contact, adds a matching options row to AvailViewsDataTable, writes image and layout
    ''' files that are missing, and inserts three records linked to My Record. Returns False on
    ''' Cancel, on missing rights or when an Automobiles table already exists; a logged exception
    ''' yields the default False.
    ''' </summary>
    Public Shared Function PopulateDemoData(ByVal HostFramework As Act.Framework.ActFramework, ByVal sAppDataFolder As String,
                        ByVal sDemoName As String, ByVal AvailViewsDataTable As DataTable,
                         ByVal ACTAPP As Act.UI.ActApplication,
                        ByVal lAskUser As Boolean) As Boolean
        Try
            ' RESULT starts as OK, so with lAskUser False the prompt is skipped and creation goes
            ' straight on.
            Dim RESULT As System.Windows.Forms.DialogResult = System.Windows.Forms.DialogResult.OK
            If lAskUser Then
                Dim sMsg As String = "The Gallanex Toolkit would like to add a demo table. This table only holds three records and can be removed at any time." _
                                     & vbCr & vbCr & "Click 'OK' to create the demo table."
                RESULT = System.Windows.Forms.MessageBox.Show(sMsg, "Gallanex.UI.Impact.v5",
                       MessageBoxButtons.OKCancel, MessageBoxIcon.Question,
                       MessageBoxDefaultButton.Button1)
            End If

            If RESULT = System.Windows.Forms.DialogResult.OK Then

                If ACTData.CanUserModifyDatabase(HostFramework) Then

                    ' EmailCampaign1 has no steps here and reaches the Return True after the
                    ' Select. A name that matches neither constant returns True in the same way
                    ' without creating anything.
                    Select Case sDemoName
                        Case EmailCampaign1
                            ' Campaign Manager

                        Case AutoDemo1
                            'Create or get the entity descriptor for the custom entity
                            Dim sEntityTable As String = "Automobiles"
                            Dim sEntName As String = "Automobiles"
                            Dim sDescription As String = "Demo custom table for Automobiles"

                            'check to see if table exists
                            Dim cEEntityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor =
                                    CustomSubEntity.GetCustomEntityDescriptor(HostFramework, sEntityTable)

                            ' The demo never adds rows to an existing table with this name.
                            ' Running it a second time therefore shows this warning instead of
                            ' adding three more records.
                            If Not cEEntityDescriptor Is Nothing Then
                                'is not nothing then it was found
                                MessageBox.Show("View name of '" & sEntityTable & "' already exist! " _
                                    & "Can not add demo data to an existing custom table.",
                                 "Gallanex.UI.Impact.v5",
                                 MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                Return False
                            End If


                            'Do both steps of adding a  Custom table and populating the table with demo data
                            Dim oldCursor As System.Windows.Forms.Cursor = System.Windows.Forms.Cursor.Current
                            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

                            'add a new custom table
                            Dim dsSchema As DataSet = Nothing
                            ' The "DEMO_DATA" key routes PopulateDataSetfromTemplate to
                            ' PopulateSchemaInCode, which yields fourteen field rows for
                            ' AutoDemo1. NewSubEntity below reads them from the table named
                            ' "Schema".
                            dsSchema = PopulateDataSetfromTemplate(HostFramework, DataSchema.AutoDemo1, "DEMO_DATA")

                            'Add a new Custom Table
                            cEEntityDescriptor = CustomSubEntity.NewSubEntity(HostFramework, sEntityTable, sEntName,
                                    Act.Framework.CustomEntities.ParentEntity.Contact, True, sDescription,
                                    dsSchema.Tables("Schema"))
                            ' The wait cursor covers only schema building and table creation. The
                            ' file writes and record inserts below run under the original cursor.
                            System.Windows.Forms.Cursor.Current = oldCursor


                            'New record row in the table Options 
                            Dim vRow As ModuleOptions.AvailViewsRow = AvailViewsDataTable.NewRow()
                            vRow.ViewCustomTableDisplayName = sEntName
                            vRow.ViewCustomTableName = sEntityTable
                            vRow.ViewKey = sEntityTable
                            vRow.ContactDetails = True
                            vRow.CompanyDetails = True
                            vRow.GroupDetails = True
                            vRow.OppDetails = True
                            vRow.CalendarSwitch = False
                            vRow.CalendarStartDate = ""
                            vRow.CalendarEndDate = ""
                            vRow.CalendarDescription = ""
                            AvailViewsDataTable.Rows.Add(vRow)
                            AvailViewsDataTable.AcceptChanges()

                            'add a photo to the Automobiles table
                            Dim sCEFileName As String = ACTAPP.ActFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Gallanex\Toolkit\AUTOMOBILES.bmp"
                            Dim sDlyFileName As String = ACTAPP.ActFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Gallanex\Toolkit\AUTOMOBILES.dly"
                            Dim sAutoListXMLFileName As String = ACTAPP.ActFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Gallanex\Toolkit\AUTOMOBILES.AUTOMOBILES ListView.Layout"
                            Dim sLayoutXMLFileName As String = ACTAPP.ActFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Gallanex\Toolkit\AUTOMOBILES.AUTOMOBILES ContactView.Layout"

                            ' Each resource is written only when its file is absent, so a file
                            ' already there, even one edited by the user, is kept. Each write has
                            ' its own Try, so one failure does not stop the other files or the
                            ' record inserts.
                            If Not File.Exists(sCEFileName) Then
                                Try
                                    Using bmp As Bitmap = Images.GetEmbeddedBitmap("AUTOMOBILES.bmp")
                                        bmp.Save(sCEFileName)
                                    End Using
                                Catch ex As Exception
                                End Try
                            End If

                            If Not File.Exists(sDlyFileName) Then
                                Try
                                    Dim MyXmlDoc As System.Xml.XmlDocument
                                    MyXmlDoc = XMLFiles.GetEmbeddedXML("AUTOMOBILES.dly")
                                    MyXmlDoc.Save(sDlyFileName)

                                Catch ex As Exception
                                End Try
                            End If

                            ' The contact-view layout comes from the embedded
                            ' Auto_BaseLayout.Layout, and the list-view layout from
                            ' AutoList_BaseLayout.Layout. The target file names pair the table
                            ' name with the view name.
                            If Not File.Exists(sLayoutXMLFileName) Then
                                Try
                                    Dim MyXmlDoc As System.Xml.XmlDocument
                                    MyXmlDoc = XMLFiles.GetEmbeddedXML("Auto_BaseLayout.Layout")
                                    MyXmlDoc.Save(sLayoutXMLFileName)
                                Catch ex As Exception
                                End Try
                            End If

                            If Not File.Exists(sAutoListXMLFileName) Then
                                Try
                                    Dim MyXmlDoc As System.Xml.XmlDocument
                                    MyXmlDoc = XMLFiles.GetEmbeddedXML("AutoList_BaseLayout.Layout")
                                    MyXmlDoc.Save(sAutoListXMLFileName)
                                Catch ex As Exception
                                End Try
                            End If

                            ' If NewSubEntity gave Nothing, the descriptor is looked up again by
                            ' table name before the manager is opened.
                            If cEEntityDescriptor Is Nothing Then
                                cEEntityDescriptor = CustomSubEntity.GetCustomEntityDescriptor(HostFramework, sEntityTable)
                            End If
                            Dim customSubEntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex) =
                                    ACTAPP.ActFramework.CustomEntities.GetSubEntityManager(Of CustomSubEntityGallanex)(cEEntityDescriptor)

                            'create a binding source where I can add demo rows
                            Dim bs As Object = New BindingSource
                            ' The list is scoped to My Record. bs is typed Object, so DataSource
                            ' and AddNew are late-bound, and AddNew's result is converted to
                            ' CustomSubEntityGallanex at run time.
                            Dim clist As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex) =
                                    CustomSubEntity.GetEntityList(customSubEntityManager, HostFramework.Contacts.GetMyRecord,
                                     Nothing, Nothing)
                            bs.DataSource = clist

                            'Add record one
                            Dim newAuto As CustomSubEntityGallanex
                            ' Each of the three records follows the same steps: AddNew on the
                            ' binding source, link to My Record with SetContacts, set fields by
                            ' alias, then Update. The aliases must be the ones
                            ' PopulateSchemaInCode defines for AutoDemo1. An alias the manager
                            ' cannot resolve gives a Nothing descriptor, and calling SetValue on
                            ' it throws, which ends the method in the Catch with the earlier
                            ' records already saved.
                            newAuto = bs.AddNew
                            ' GetContactAsContactList wraps My Record in a list because
                            ' SetContacts takes a list. As a result every demo record is linked to
                            ' My Record only.
                            newAuto.SetContacts(HostFramework.Contacts.GetContactAsContactList(HostFramework.Contacts.GetMyRecord))
                            CustomSubEntity.GetFieldDescriptorByAlias("VIN", customSubEntityManager).SetValue(newAuto, "VIN Number")
                            CustomSubEntity.GetFieldDescriptorByAlias("Make", customSubEntityManager).SetValue(newAuto, "Chevy")
                            CustomSubEntity.GetFieldDescriptorByAlias("Model", customSubEntityManager).SetValue(newAuto, "Corvette")
                            CustomSubEntity.GetFieldDescriptorByAlias("Manufacturer", customSubEntityManager).SetValue(newAuto, "Chevrolet")
                            CustomSubEntity.GetFieldDescriptorByAlias("Body Color", customSubEntityManager).SetValue(newAuto, "Roman Red")
                            CustomSubEntity.GetFieldDescriptorByAlias("Interior Color", customSubEntityManager).SetValue(newAuto, "Black")
                            CustomSubEntity.GetFieldDescriptorByAlias("SalesPerson", customSubEntityManager).SetValue(newAuto, "Pat Morgan")
                            ' Odometer is a Number field in the schema and is set from an Integer
                            ' here. Price is a Currency field and is set from a Decimal.
                            CustomSubEntity.GetFieldDescriptorByAlias("Odometer", customSubEntityManager).SetValue(newAuto, 40000)
                            CustomSubEntity.GetFieldDescriptorByAlias("Year", customSubEntityManager).SetValue(newAuto, "1970")
                            Dim currency As Decimal = 75000D
                            CustomSubEntity.GetFieldDescriptorByAlias("Price", customSubEntityManager).SetValue(newAuto, currency)
                            CustomSubEntity.GetFieldDescriptorByAlias("Description", customSubEntityManager).SetValue(newAuto, "Convertible, 4-speed")
                            CustomSubEntity.GetFieldDescriptorByAlias("Notes Internal", customSubEntityManager).SetValue(newAuto,
                             "1959 Corvette with ALL THE NUMBERS AND DATES CODES matching. The complete drive train and all the engine components are correct! If you do find one as numbers matching as this, it’s probably a trailer queen and priced in six figures. Not this Roman Red chariot. It recently received a body off restoration and has been driven (enjoyed) for 2,500 miles. The condition remains excellent and showing only a little driver quality patina. The owner states this 1959 Corvette would still qualify as a NCRS Flight Candidate. Now for the good stuff! The fully numbers matching engine is the rare and very desirable DUAL QUAD/283. That’s 245 classic horsepower fed by two numbers matching and date code correct Carter four-barrel carburetors! The overall condition of this Corvette is a strong #2 with number one being the top rating. If you are looking for an original Roman Red on Black driver/show quality Corvette, with a real 283/245, call me today. You don’t want to miss out on this one. The Vette Net is very experienced working with our fellow Corvette enthusiasts worldwide. Don’t hesitate to inquire no matter where you live. Delivery to anywhere can be arranged at reasonable cost.")
                            ' Pictures come from embedded images looked up by resource name and
                            ' are stored as Image values in the Picture field.
                            CustomSubEntity.GetFieldDescriptorByAlias("Picture", customSubEntityManager).SetValue(newAuto, Images.GetEmbeddedBitmap("chevy_corvette.jpg"))
                            ' The record is saved with Update before the next AddNew starts
                            ' another one.
                            newAuto.Update()


                            'Add record 2
                            newAuto = bs.AddNew()
                            newAuto.SetContacts(HostFramework.Contacts.GetContactAsContactList(HostFramework.Contacts.GetMyRecord))
                            CustomSubEntity.GetFieldDescriptorByAlias("VIN", customSubEntityManager).SetValue(newAuto, "VIN Number")
                            CustomSubEntity.GetFieldDescriptorByAlias("Make", customSubEntityManager).SetValue(newAuto, "Ferrari")
                            CustomSubEntity.GetFieldDescriptorByAlias("Model", customSubEntityManager).SetValue(newAuto, "250 GT")
                            CustomSubEntity.GetFieldDescriptorByAlias("Manufacturer", customSubEntityManager).SetValue(newAuto, "Ferrari")
                            CustomSubEntity.GetFieldDescriptorByAlias("Body Color", customSubEntityManager).SetValue(newAuto, "Bordeaux")
                            CustomSubEntity.GetFieldDescriptorByAlias("Interior Color", customSubEntityManager).SetValue(newAuto, "Anthracite")
                            CustomSubEntity.GetFieldDescriptorByAlias("SalesPerson", customSubEntityManager).SetValue(newAuto, "Pat Morgan")
                            CustomSubEntity.GetFieldDescriptorByAlias("Odometer", customSubEntityManager).SetValue(newAuto, 40000)
                            CustomSubEntity.GetFieldDescriptorByAlias("Year", customSubEntityManager).SetValue(newAuto, "1960")

                            ' currency is reused for each record and is read only by the Price
                            ' call that follows it.
                            currency = 140000D
                            CustomSubEntity.GetFieldDescriptorByAlias("Price", customSubEntityManager).SetValue(newAuto, currency)
                            CustomSubEntity.GetFieldDescriptorByAlias("Description", customSubEntityManager).SetValue(newAuto, "Description")
                            CustomSubEntity.GetFieldDescriptorByAlias("Notes Internal", customSubEntityManager).SetValue(newAuto, "We are pleased to offer 1960 Ferrari 250 GT Pinin Farina Coupe s/n 1637 GT. This is an amazingly well documented 250 PF Coupe with the first owner for a staggering forty–one years! Finished in a very nice near–new silver paint on an excellent body with a very high quality new dark red leather interior, new black carpets and new headliner. Excellent original chrome and rubber. 1637 GT is a late model 250 GT Pinin Farina Coupe with the outside plug engine, and disc brakes. The late model 250 GT PF Coupes are the fastest, best stopping and best handling of the 250 GT PF Coupes.")
                            CustomSubEntity.GetFieldDescriptorByAlias("Picture", customSubEntityManager).SetValue(newAuto, Images.GetEmbeddedBitmap("Ferrari_250_GTO.jpg"))
                            newAuto.Update()

                            'Add record 3
                            newAuto = bs.AddNew()
                            newAuto.SetContacts(HostFramework.Contacts.GetContactAsContactList(HostFramework.Contacts.GetMyRecord))
                            CustomSubEntity.GetFieldDescriptorByAlias("VIN", customSubEntityManager).SetValue(newAuto, "VIN Number")
                            CustomSubEntity.GetFieldDescriptorByAlias("Make", customSubEntityManager).SetValue(newAuto, "Triumph")
                            CustomSubEntity.GetFieldDescriptorByAlias("Model", customSubEntityManager).SetValue(newAuto, "TR6")
                            CustomSubEntity.GetFieldDescriptorByAlias("Manufacturer", customSubEntityManager).SetValue(newAuto, "Triumph")
                            CustomSubEntity.GetFieldDescriptorByAlias("Body Color", customSubEntityManager).SetValue(newAuto, "Red")
                            CustomSubEntity.GetFieldDescriptorByAlias("Interior Color", customSubEntityManager).SetValue(newAuto, "White")
                            CustomSubEntity.GetFieldDescriptorByAlias("SalesPerson", customSubEntityManager).SetValue(newAuto, "Pat Morgan")
                            CustomSubEntity.GetFieldDescriptorByAlias("Odometer", customSubEntityManager).SetValue(newAuto, 90000)
                            CustomSubEntity.GetFieldDescriptorByAlias("Year", customSubEntityManager).SetValue(newAuto, "1970")

                            currency = 18000D
                            CustomSubEntity.GetFieldDescriptorByAlias("Price", customSubEntityManager).SetValue(newAuto, currency)

                            CustomSubEntity.GetFieldDescriptorByAlias("Description", customSubEntityManager).SetValue(newAuto, "Description")
                            CustomSubEntity.GetFieldDescriptorByAlias("Notes Internal", customSubEntityManager).SetValue(newAuto, "The Triumph TR6 was introduced in 1969 as a replacement for the TR5/TR250.  The TR6 featured similar running gear components and chassis as its predecessor but incorporated new external styling.  The updated styling, courtesy of Karmann of Germany, allowed for more cargo capacity")
                            CustomSubEntity.GetFieldDescriptorByAlias("Picture", customSubEntityManager).SetValue(newAuto, Images.GetEmbeddedBitmap("Triumph_tr6.jpg"))
                            newAuto.Update()

                            ' Returning here skips the generic Return True after the Select.
                            Return True

                    End Select

                    Return True

                Else
                    ' Without modify rights, the message depends on whether this is a subscriber
                    ' database. Both branches return False.
                    If HostFramework.ActDatabase.IsSubscriber Then
                        Dim sMsg As String = "You cannot make changes to a remote database ."
                        System.Windows.Forms.MessageBox.Show(sMsg, "Gallanex.UI.Impact.v5",
                               MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Else
                        Dim sMsg As String = "You do not have privileges to make changes to the database ."
                        System.Windows.Forms.MessageBox.Show(sMsg, "Gallanex.UI.Impact.v5",
                               MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End If
                    Return False

                End If

            Else
                Return False
            End If

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "DemoData:PopulateDemoData")
        End Try
    End Function

#End Region

#Region " Populate Schema from a Template "

    ''' <summary>
    ''' Builds the empty schema DataSet that every other builder starts from: one table named
    ''' "Schema" with an auto-increment "id" and one column for each part of a field's definition.
    ''' Most columns are strings, so values such as Length are kept as text, for example "60" or
    ''' "10, 2". IsRestricted is Boolean, and the two descriptor columns hold objects.
    ''' </summary>
    Public Shared Function CreateDataSetforSchema() As DataSet
        Try
            Dim dataColumn As DataColumn
            Dim schemaDataSet As New DataSet()
            Dim schemaTable As New DataTable("Schema")

            ' With no seed or step set, the ids start at 0 and rise by 1 for each row added to the
            ' table.
            dataColumn = schemaTable.Columns.Add("id", Type.GetType("System.Int32"))
            dataColumn.AutoIncrement = True

            schemaTable.Columns.Add("Alias", Type.GetType("System.String"))
            schemaTable.Columns.Add("ACTFieldType", Type.GetType("System.String"))
            schemaTable.Columns.Add("PropertyName", Type.GetType("System.String"))
            schemaTable.Columns.Add("PropertyType", Type.GetType("System.String"))

            schemaTable.Columns.Add("IsRestricted", Type.GetType("System.Boolean"))
            schemaTable.Columns.Add("StringFormatAttribute", Type.GetType("System.String"))
            schemaTable.Columns.Add("FieldEventsAttribute", Type.GetType("System.String"))
            schemaTable.Columns.Add("CalculatedExpression", Type.GetType("System.String"))
            schemaTable.Columns.Add("ChangeTrigger", Type.GetType("System.String"))
            schemaTable.Columns.Add("DecimalPrecisionLeft", Type.GetType("System.String"))
            schemaTable.Columns.Add("DecimalPrecisionRight", Type.GetType("System.String"))
            schemaTable.Columns.Add("DefaultValue", Type.GetType("System.String"))
            schemaTable.Columns.Add("FocusTrigger", Type.GetType("System.String"))
            schemaTable.Columns.Add("Length", Type.GetType("System.String"))
            schemaTable.Columns.Add("LostFocusTrigger", Type.GetType("System.String"))
            schemaTable.Columns.Add("Mask", Type.GetType("System.String"))

            schemaTable.Columns.Add("PickList", Type.GetType("System.String"))
            schemaTable.Columns.Add("PickList_IsBound", Type.GetType("System.String"))
            schemaTable.Columns.Add("PickList_IsLimitToList", Type.GetType("System.String"))
            schemaTable.Columns.Add("PickList_IsMultiSelect", Type.GetType("System.String"))
            schemaTable.Columns.Add("PickList_IsTypeAhead", Type.GetType("System.String"))
            schemaTable.Columns.Add("PickList_PickListID", Type.GetType("System.String"))
            schemaTable.Columns.Add("PickList_ShowDescription", Type.GetType("System.String"))
            schemaTable.Columns.Add("PickList_PickListType", Type.GetType("System.String"))
            schemaTable.Columns.Add("PickList_TypeId", Type.GetType("System.String"))

            schemaTable.Columns.Add("AllowEmpty", Type.GetType("System.String"))
            ' FieldDescriptor and SecurityFieldDescriptor hold the descriptor objects themselves.
            ' Only the PopulateSchemaFromCustomEntity overloads fill them.
            schemaTable.Columns.Add("FieldDescriptor", Type.GetType("System.Object"))
            schemaTable.Columns.Add("SecurityFieldDescriptor", Type.GetType("System.Object"))
            schemaDataSet.Tables.Add(schemaTable)
            Return schemaDataSet
        Catch ex As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Picks the schema source from sTemplateNameandPath. "DEMO_DATA" and "ACTIVITY " (trailing
    ''' space included in the match) build the schema in code from sTemplateName, and "ACT_INTERNAL"
    ''' reads the built-in ACT entity named by sTemplateName. Any other value is treated as a file
    ''' path. A Nothing template name returns the empty schema before the key is examined.
    ''' Exceptions go back to the caller.
    ''' </summary>
    Public Shared Function PopulateDataSetfromTemplate(ByVal HostFramework As Act.Framework.ActFramework,
            ByVal sTemplateName As String, ByVal sTemplateNameandPath As String) As DataSet
        Try
            If sTemplateName Is Nothing Then
                Return CreateDataSetforSchema()
            End If

            Select Case sTemplateNameandPath
                Case "DEMO_DATA"
                    Return PopulateSchemaInCode(sTemplateName)
                Case "ACT_INTERNAL"
                    Return PopulateSchemaFromACT(HostFramework, sTemplateName)
                Case "ACTIVITY "
                    Return PopulateSchemaInCode(sTemplateName)
                Case Else
                    ' The template name is compared in upper case, so "_blank" and "(Blank)" also
                    ' select the empty schema without touching the file system.
                    If sTemplateName.ToUpper = "_BLANK" Or sTemplateName.ToUpper = "(BLANK)" Then
                        Return CreateDataSetforSchema()
                    Else
                        ' A missing file warns the user and falls back to the empty schema, so the
                        ' caller always gets a usable DataSet from this branch.
                        If File.Exists(sTemplateNameandPath) = True Then
                            Return PopulateSchemaFromTemplate(sTemplateNameandPath)
                        Else
                            MessageBox.Show("File does not exists: " & sTemplateNameandPath,
                                "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            Return CreateDataSetforSchema()
                        End If
                    End If
            End Select

        Catch ex As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Calls the four-argument overload with ShowSystemFields True, which leaves out the five
    ''' bookkeeping fields.
    ''' </summary>
    Public Shared Function PopulateSchemaFromCustomEntity(ByVal HostFramework As Act.Framework.ActFramework,
        ByVal FieldDescriptorManager As Act.Framework.Database.FieldDescriptorManager,
        ByVal CustomEntityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor) As DataSet

        Return PopulateSchemaFromCustomEntity(HostFramework, FieldDescriptorManager, CustomEntityDescriptor, True)
    End Function


    ''' <summary>
    ''' Builds one schema row for each field that the framework's FieldDescriptorManager lists for
    ''' the custom entity. With ShowSystemFields True the five bookkeeping fields are skipped; with
    ''' False every field is kept. A row gets the field's display name when its alias resolves to a
    ''' custom entity field descriptor, and the raw alias otherwise.
    ''' </summary>
    Public Shared Function PopulateSchemaFromCustomEntity(ByVal HostFramework As Act.Framework.ActFramework,
         ByVal FieldDescriptorManager As Act.Framework.Database.FieldDescriptorManager,
         ByVal CustomEntityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor,
         ByVal ShowSystemFields As Boolean) As DataSet
        Try
            ' Rows are added in the order GetFields returns the fields.
            Dim dataSet As DataSet = CreateDataSetforSchema()

            Dim Field As Act.Framework.Database.FieldDescriptor
            For Each Field In FieldDescriptorManager.GetFields(CustomEntityDescriptor)

                Dim IncludeField As Boolean = True
                If ShowSystemFields = True Then
                    Select Case Field.Alias
                        ' PositionInList and ColorInList are listed to record that they stay. Any
                        ' alias outside both lists is included as well.
                        Case "PositionInList", "ColorInList"
                            'always include row
                        Case "Completed", "ParentEntityID", "ParentEntityName", "ChildEntityID", "ChildEntityName"
                            IncludeField = False
                    End Select
                Else
                    IncludeField = True
                End If

                If IncludeField Then
                    Dim row As DataRow = dataSet.Tables("Schema").NewRow()
                    Dim acd As Act.Framework.CustomEntities.CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(HostFramework, Field.Alias, CustomEntityDescriptor.Name)
                    If Not acd Is Nothing Then
                        ' The overload without a host is called here with no attribute collection,
                        ' so these rows get only the type-based mask and length defaults, and
                        ' their pick-list column stays empty.
                        PopulateAttributes(acd.DisplayName, row, Nothing, Field.FieldDataType, Field)
                    Else
                        PopulateAttributes(Field.Alias, row, Nothing, Field.FieldDataType, Field)
                    End If
                    ' SecurityFieldDescriptor keeps the database FieldDescriptor, while the
                    ' FieldDescriptor column gets the custom entity's descriptor, found by the
                    ' field's Name through an entity manager opened for each row.
                    row("SecurityFieldDescriptor") = Field

                    ' IsRestricted is the only Boolean column, and it is copied straight from the
                    ' database descriptor.
                    row("IsRestricted") = Field.IsRestricted
                    row("FieldDescriptor") = CustomSubEntity.GetFieldDescriptorByANYString(Field.Name, CustomSubEntity.GetEntityManager(HostFramework, CustomEntityDescriptor.Name))
                    dataSet.Tables("Schema").Rows.Add(row)
                End If
            Next

            Return dataSet
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Variant driven by a typed sub-entity manager. Every custom field descriptor becomes a row,
    ''' with no system-field filter. The host-aware PopulateAttributes reads each field's attributes
    ''' and pick list, and the row's FieldDescriptor column keeps the custom descriptor.
    ''' </summary>
    Public Shared Function PopulateSchemaFromCustomEntity(ByVal HostFramework As Act.Framework.ActFramework,
        ByVal manager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex),
        ByVal EntityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor) As DataSet
        Try
            Dim dataSet As DataSet = CreateDataSetforSchema()
            Dim DurakField As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
            For Each DurakField In manager.GetCustomEntityFieldDescriptors()
                Dim row As DataRow = dataSet.Tables("Schema").NewRow()
                PopulateAttributes(HostFramework, DurakField.DisplayName, row, DurakField.Attributes, DurakField.ACTFieldType, DurakField)
                row("FieldDescriptor") = DurakField
                dataSet.Tables("Schema").Rows.Add(row)
            Next
            Return dataSet
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Builds schemas defined in code. GallanexExtendedActivity and any unlisted name give the empty
    ''' table. An exception is logged and Nothing is returned, so callers must handle Nothing.
    ''' </summary>
    Public Shared Function PopulateSchemaInCode(ByVal sDemoData As String) As DataSet
        Try
            Dim schemaDataSet As DataSet = CreateDataSetforSchema()
            Dim row As DataRow

            Select Case sDemoData
                Case GallanexExtendedActivity
                    Exit Select

                ' Every field here is 60-character text except SendDate (DateTime) and EmailSent
                ' (YesNo). Length holds the string "60" for those two as well.
                Case EmailCampaign1
                    row = schemaDataSet.Tables("Schema").NewRow()
                    row("Alias") = "ToEmail"
                    row("ACTFieldType") = "Character"
                    row("PropertyType") = "System.String"
                    row("Length") = "60"
                    schemaDataSet.Tables("Schema").Rows.Add(row)

                    row = schemaDataSet.Tables("Schema").NewRow()
                    row("Alias") = "Subject"
                    row("ACTFieldType") = "Character"
                    row("PropertyType") = "System.String"
                    row("Length") = "60"
                    schemaDataSet.Tables("Schema").Rows.Add(row)

                    row = schemaDataSet.Tables("Schema").NewRow()
                    row("Alias") = "Triggers"
                    row("ACTFieldType") = "Character"
                    row("PropertyType") = "System.String"
                    row("Length") = "60"
                    schemaDataSet.Tables("Schema").Rows.Add(row)

                    row = schemaDataSet.Tables("Schema").NewRow()
                    row("Alias") = "SendDate"
                    row("ACTFieldType") = "DateTime"
                    row("PropertyType") = "System.DateTime"
                    row("Length") = "60"
                    schemaDataSet.Tables("Schema").Rows.Add(row)

                    row = schemaDataSet.Tables("Schema").NewRow()
                    row("Alias") = "EmailTemplate"
                    row("ACTFieldType") = "Character"
                    row("PropertyType") = "System.String"
                    row("Length") = "60"
                    schemaDataSet.Tables("Schema").Rows.Add(row)

                    row = schemaDataSet.Tables("Schema").NewRow()
                    row("Alias") = "EmailSent"
                    row("ACTFieldType") = "YesNo"
                    row("PropertyType") = "System.Boolean"
                    row("Length") = "60"
                    schemaDataSet.Tables("Schema").Rows.Add(row)

                    row = schemaDataSet.Tables("Schema").NewRow()
                    row("Alias") = "EmailName"
                    row("ACTFieldType") = "Character"
                    row("PropertyType") = "System.String"
                    row("Length") = "60"
                    schemaDataSet.Tables("Schema").Rows.Add(row)

                    row = schemaDataSet.Tables("Schema").NewRow()
                    row("Alias") = "ProductSKUs"
                    row("ACTFieldType") = "Character"
                    row("PropertyType") = "System.String"
                    row("Length") = "60"
                    schemaDataSet.Tables("Schema").Rows.Add(row)

                    row = schemaDataSet.Tables("Schema").NewRow()
                    row("Alias") = "ProductNames"
                    row("ACTFieldType") = "Character"
                    row("PropertyType") = "System.String"
                    row("Length") = "60"
                    schemaDataSet.Tables("Schema").Rows.Add(row)

                    row = schemaDataSet.Tables("Schema").NewRow()
                    row("Alias") = "ContactName"
                    row("ACTFieldType") = "Character"
                    row("PropertyType") = "System.String"
                    row("Length") = "60"
                    schemaDataSet.Tables("Schema").Rows.Add(row)

                ' The aliases here are the ones PopulateDemoData sets by name, so renaming one
                ' breaks the demo inserts. Length holds text that depends on the type: a character
                ' count for Character, "number" for Number, "10, 2" (left and right precision) for
                ' Currency, "memo" for Memo, and nothing for Picture.
                Case AutoDemo1
                    row = schemaDataSet.Tables("Schema").NewRow()
                    row("Alias") = "VIN"
                    row("ACTFieldType") = "Character"
                    row("PropertyType") = "System.String"
                    row("Length") = "60"
                    schemaDataSet.Tables("Schema").Rows.Add(row)

                    row = schemaDataSet.Tables("Schema").NewRow()
                    row("Alias") = "Make"
                    row("ACTFieldType") = "Character"
                    row("PropertyType") = "System.String"
                    row("Length") = "60"
                    schemaDataSet.Tables("Schema").Rows.Add(row)

                    row = schemaDataSet.Tables("Schema").NewRow()
                    row("Alias") = "Model"
                    row("ACTFieldType") = "Character"
                    row("PropertyType") = "System.String"
                    row("Length") = "60"
                    schemaDataSet.Tables("Schema").Rows.Add(row)

                    row = schemaDataSet.Tables("Schema").NewRow()
                    row("Alias") = "Manufacturer"
                    row("ACTFieldType") = "Character"
                    row("PropertyType") = "System.String"
                    row("Length") = "60"
                    schemaDataSet.Tables("Schema").Rows.Add(row)

                    row = schemaDataSet.Tables("Schema").NewRow()
                    row("Alias") = "Body Color"
                    row("ACTFieldType") = "Character"
                    row("PropertyType") = "System.String"
                    row("Length") = "60"
                    schemaDataSet.Tables("Schema").Rows.Add(row)

                    row = schemaDataSet.Tables("Schema").NewRow()
                    row("Alias") = "Interior Color"
                    row("ACTFieldType") = "Character"
                    row("PropertyType") = "System.String"
                    row("Length") = "60"
                    schemaDataSet.Tables("Schema").Rows.Add(row)

                    row = schemaDataSet.Tables("Schema").NewRow()
                    row("Alias") = "SalesPerson"
                    row("ACTFieldType") = "Character"
                    row("PropertyType") = "System.String"
                    row("Length") = "60"
                    schemaDataSet.Tables("Schema").Rows.Add(row)

                    row = schemaDataSet.Tables("Schema").NewRow()
                    row("Alias") = "Odometer"
                    row("ACTFieldType") = "Number"
                    row("PropertyType") = "System.Decimal"
                    row("Length") = "number"
                    schemaDataSet.Tables("Schema").Rows.Add(row)

                    row = schemaDataSet.Tables("Schema").NewRow()
                    row("Alias") = "Year"
                    row("ACTFieldType") = "Character"
                    row("PropertyType") = "System.String"
                    row("Length") = "60"
                    schemaDataSet.Tables("Schema").Rows.Add(row)

                    row = schemaDataSet.Tables("Schema").NewRow()
                    row("Alias") = "Price"
                    row("ACTFieldType") = "Currency"
                    row("PropertyType") = "System.Decimal"
                    row("Length") = "10, 2"
                    schemaDataSet.Tables("Schema").Rows.Add(row)

                    row = schemaDataSet.Tables("Schema").NewRow()
                    row("Alias") = "Description"
                    row("ACTFieldType") = "Memo"
                    row("PropertyType") = "System.String"
                    row("Length") = "memo"
                    schemaDataSet.Tables("Schema").Rows.Add(row)

                    row = schemaDataSet.Tables("Schema").NewRow()
                    row("Alias") = "Notes"
                    row("ACTFieldType") = "Memo"
                    row("PropertyType") = "System.String"
                    row("Length") = "memo"
                    schemaDataSet.Tables("Schema").Rows.Add(row)

                    row = schemaDataSet.Tables("Schema").NewRow()
                    row("Alias") = "Notes Internal"
                    row("ACTFieldType") = "Memo"
                    row("PropertyType") = "System.String"
                    row("Length") = "memo"
                    schemaDataSet.Tables("Schema").Rows.Add(row)

                    row = schemaDataSet.Tables("Schema").NewRow()
                    row("Alias") = "Picture"
                    row("ACTFieldType") = "Picture"
                    row("PropertyType") = "System.Drawing.Image"
                    schemaDataSet.Tables("Schema").Rows.Add(row)

            End Select

            Return schemaDataSet
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "PopulateSchemaFromDemoData")
        End Try
        Return Nothing
    End Function


    ''' <summary>
    ''' Lists the writable fields of one built-in ACT entity, chosen by name without regard to case:
    ''' Activity, Contacts, Company, Groups, History, Notes or Opportunity. Read-only fields are
    ''' left out. Any other name returns the empty schema rather than failing.
    ''' </summary>
    Public Shared Function PopulateSchemaFromACT(ByVal HostFramework As Act.Framework.ActFramework,
            ByVal ACTTable As String) As DataSet
        Try
            ' Both sides of each Case are upper-cased, so "contacts" and "CONTACTS" match alike.
            ' The singular or plural spelling must still be the one listed.
            Dim strTable As String = ACTTable.ToUpper
            Dim schemaDataSet As DataSet = CreateDataSetforSchema


            Select Case strTable
                ' Activity, History, Notes and Opportunity rows are named by each field's display
                ' name, while Contacts, Company and Groups rows use its alias.
                Case "Activity".ToUpper
                    Dim Field As Act.Framework.Activities.ActivityFieldDescriptor
                    ' Only fields with IsReadOnly False become rows, in the order the framework
                    ' returns them.
                    For Each Field In HostFramework.Activities.GetFieldDescriptors
                        If Not Field.IsReadOnly Then
                            Dim row As DataRow = schemaDataSet.Tables("Schema").NewRow()
                            PopulateAttributes(HostFramework, Field.DisplayName, row, Field.Attributes, Field.ACTFieldType, Field)
                            schemaDataSet.Tables("Schema").Rows.Add(row)
                        End If
                    Next

                Case "Contacts".ToUpper
                    Dim Field As Act.Framework.Contacts.ContactFieldDescriptor
                    For Each Field In HostFramework.Contacts.GetFieldDescriptors
                        If Not Field.IsReadOnly Then
                            Dim row As DataRow = schemaDataSet.Tables("Schema").NewRow()
                            PopulateAttributes(HostFramework, Field.Alias, row, Field.Attributes, Field.ACTFieldType, Field)
                            schemaDataSet.Tables("Schema").Rows.Add(row)
                        End If
                    Next

                Case "Company".ToUpper
                    Dim Field As Act.Framework.Companies.CompanyFieldDescriptor
                    For Each Field In HostFramework.Companies.GetFieldDescriptors
                        If Not Field.IsReadOnly Then
                            Dim row As DataRow = schemaDataSet.Tables("Schema").NewRow()
                            PopulateAttributes(HostFramework, Field.Alias, row, Field.Attributes, Field.ACTFieldType, Field)
                            schemaDataSet.Tables("Schema").Rows.Add(row)
                        End If
                    Next

                Case "Groups".ToUpper
                    Dim Field As Act.Framework.Groups.GroupFieldDescriptor
                    For Each Field In HostFramework.Groups.GetFieldDescriptors
                        If Not Field.IsReadOnly Then
                            Dim row As DataRow = schemaDataSet.Tables("Schema").NewRow()
                            PopulateAttributes(HostFramework, Field.Alias, row, Field.Attributes, Field.ACTFieldType, Field)
                            schemaDataSet.Tables("Schema").Rows.Add(row)
                        End If
                    Next

                Case "History".ToUpper
                    Dim Field As Act.Framework.Histories.HistoryFieldDescriptor
                    For Each Field In HostFramework.Histories.GetFieldDescriptors
                        If Not Field.IsReadOnly Then
                            Dim row As DataRow = schemaDataSet.Tables("Schema").NewRow()
                            PopulateAttributes(HostFramework, Field.DisplayName, row, Field.Attributes, Field.ACTFieldType, Field)
                            schemaDataSet.Tables("Schema").Rows.Add(row)
                        End If
                    Next

                Case "Notes".ToUpper
                    Dim Field As Act.Framework.Notes.NoteFieldDescriptor
                    For Each Field In HostFramework.Notes.GetFieldDescriptors
                        If Not Field.IsReadOnly Then
                            Dim row As DataRow = schemaDataSet.Tables("Schema").NewRow()
                            PopulateAttributes(HostFramework, Field.DisplayName, row, Field.Attributes, Field.ACTFieldType, Field)
                            schemaDataSet.Tables("Schema").Rows.Add(row)
                        End If
                    Next

                Case "Opportunity".ToUpper
                    Dim Field As Act.Framework.Opportunities.OpportunityFieldDescriptor
                    For Each Field In HostFramework.Opportunities.GetFieldDescriptors
                        If Not Field.IsReadOnly Then
                            Dim row As DataRow = schemaDataSet.Tables("Schema").NewRow()
                            PopulateAttributes(HostFramework, Field.DisplayName, row, Field.Attributes, Field.ACTFieldType, Field)
                            schemaDataSet.Tables("Schema").Rows.Add(row)
                        End If
                    Next

            End Select

            Return schemaDataSet
        Catch ex As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Reads a DataSet, its inline schema included, from an XML template file. DTD processing is
    ''' prohibited and no resolver is set, so the reader resolves no external entities or documents.
    ''' A missing file returns Nothing. Malformed XML shows a message with the error and path and
    ''' then yields Nothing. Other exceptions go back to the caller.
    ''' </summary>
    Public Shared Function PopulateSchemaFromTemplate(ByVal TemplatePath As String) As DataSet
        Try
            Dim schemaDataSet As DataSet
            If File.Exists(TemplatePath) = False Then Return Nothing

            schemaDataSet = New DataSet()
            Dim settings As New System.Xml.XmlReaderSettings()
            settings.DtdProcessing = System.Xml.DtdProcessing.Prohibit
            settings.XmlResolver = Nothing
            Using reader As System.Xml.XmlReader = System.Xml.XmlReader.Create(TemplatePath, settings)
                ' ReadSchema takes table and column definitions from the schema embedded in the
                ' file, so a template must carry one for its rows to load into a table named as
                ' callers expect.
                schemaDataSet.ReadXml(reader, XmlReadMode.ReadSchema)
            End Using

            Return schemaDataSet
        Catch ex As System.Xml.XmlException
            MessageBox.Show("There was a problem reading the template file." & _
                                      vbCr & vbCr & "ERROR: " & ex.Message & _
                                           vbCr & vbCr & "Please replace the file and try again." & _
                                           vbCr & vbCr & "PATH: " & TemplatePath, _
                                    "Impact Suite", _
                                    MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As Exception
            Throw
        End Try
    End Function

#End Region

#Region " Populate Attribute "

    ''' <summary>
    ''' Fills one schema row from a framework field descriptor in three passes: type-based defaults
    ''' for mask and length, then overrides from the field's attributes, then the pick-list name.
    ''' Later passes overwrite earlier ones, so for example a StringSizeAttribute of 50 replaces any
    ''' default length with "50". If Length is still empty at the end, it takes the name of the
    ''' descriptor's property type.
    ''' </summary>
    Public Shared Sub PopulateAttributes(ByVal HostFramework As Act.Framework.ActFramework,
            ByVal sAlias As String, ByVal row As DataRow,
            ByVal Attributes As System.ComponentModel.AttributeCollection,
            ByVal ACTFieldType As FieldDataType,
            ByVal ACTFieldDescriptor As Act.Framework.ComponentModel.DBFieldDescriptor)


        Try
            ' A given sAlias wins. Otherwise the display name is used, and the column name only
            ' when there is no display name. A failure here is logged and the row carries on
            ' without an alias.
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
        ' Both type columns come from the descriptor, while the Select below uses the ACTFieldType
        ' argument. The callers in this class pass the descriptor's own ACTFieldType, so the two
        ' agree.
        row("ACTFieldType") = ACTFieldDescriptor.ACTFieldType
        row("PropertyType") = ACTFieldDescriptor.PropertyType


        Select Case ACTFieldType

            Case FieldDataType.Date, FieldDataType.LocalDate, FieldDataType.UTCDate
                ' Date types get a slot mask of two, two and four characters and a Length of "8".
                row("Mask") = "  /  /    "
                row("Length") = "8"

            Case FieldDataType.Time
                row("Mask") = "  :  :  am"
                row("Length") = "8"

            Case FieldDataType.Memo
                row("Length") = "memo"

            Case FieldDataType.Number
                row("Length") = "number"

            Case FieldDataType.Moolah
                ' The currency mask is the current culture's currency text for zero, with every
                ' "0" removed and the result trimmed. Where zero formats as "$0.00", the mask
                ' becomes "$.".
                row("Mask") = Trim(Replace(FormatCurrency(0), "0", ""))

            Case FieldDataType.YesNo
                row("Length") = "1"

        End Select

        For Each Att As System.Attribute In Attributes
            ' Attributes are matched by the upper-cased name of their class rather than by type,
            ' so only the class name decides the branch before the cast.
            Select Case Att.GetType.Name.ToUpper
                Case "AllowEmptyFieldAttribute".ToUpper
                    row("AllowEmpty") = CType(Att, Act.Framework.MutableEntities.AllowEmptyFieldAttribute).AllowEmpty

                Case "DecimalPrecisionAttribute".ToUpper
                    row("DecimalPrecisionLeft") = CType(Att, Act.Framework.MutableEntities.DecimalPrecisionAttribute).Left
                    row("DecimalPrecisionRight") = CType(Att, Act.Framework.MutableEntities.DecimalPrecisionAttribute).Right
                    ' Length becomes the two precisions joined together, for example Left 10 and
                    ' Right 2 give "10, 2". This replaces the "number" default set above for
                    ' Number fields.
                    row("Length") = row("DecimalPrecisionLeft") + ", " + row("DecimalPrecisionRight")

                Case "STRINGSIZEATTRIBUTE".ToUpper
                    row("Length") = CType(Att, Act.Framework.MutableEntities.StringSizeAttribute).Size

                Case "STRINGFORMATATTRIBUTE".ToUpper
                    Select Case ACTFieldType
                        Case FieldDataType.UTCDate
                            ' UTC dates keep the slashed date mask whatever format the attribute
                            ' carries.
                            row("Mask") = "  /  /    "

                        Case Else
                            row("Mask") = CType(Att, Act.Framework.MutableEntities.StringFormatAttribute).Mask
                    End Select

                Case "FIELDEVENTSATTRIBUTE".ToUpper
                    row("LostFocusTrigger") = CType(Att, Act.Framework.MutableEntities.FieldEventsAttribute).FieldLeave
                    row("FocusTrigger") = CType(Att, Act.Framework.MutableEntities.FieldEventsAttribute).FieldEnter
                    row("ChangeTrigger") = CType(Att, Act.Framework.MutableEntities.FieldEventsAttribute).FieldChange

                Case "DEFAULTFIELDVALUEATTRIBUTE".ToUpper
                    row("DefaultValue") = CType(Att, Act.Framework.MutableEntities.DefaultFieldValueAttribute).DefaultValue

                Case "UNIQUENAMEATTRIBUTE".ToUpper
                    ' This can be ignored

                Case "LENGTHATTRIBUTE".ToUpper
                    ' LengthAttribute converts its value with ToString, while the other branches
                    ' assign values directly and rely on the String column to convert them.
                    row("Length") = CType(Att, Act.Framework.Database.LengthAttribute).Length.ToString

                Case "PICKLISTATTRIBUTE".ToUpper
                    ' The pick-list collection is indexed by the field descriptor itself. The
                    ' lookup after the loop repeats this assignment for fields without a
                    ' PickListAttribute, inside a Try whose failures are ignored and leave
                    ' PickList empty.
                    If Not HostFramework.PickLists.GetPickLists()(ACTFieldDescriptor) Is Nothing Then
                        row("PickList") = HostFramework.PickLists.GetPickLists()(ACTFieldDescriptor).Name
                    End If

            End Select

        Next

        Try
            If Not HostFramework.PickLists.GetPickLists()(ACTFieldDescriptor) Is Nothing Then
                row("PickList") = HostFramework.PickLists.GetPickLists()(ACTFieldDescriptor).Name
            End If
        Catch ex As Exception
        End Try

        ' Example: a Character field with neither a size nor a length attribute, and so no default
        ' from the Select, ends with Length set to "String".
        If row("Length") Is DBNull.Value Then
            row("Length") = ACTFieldDescriptor.PropertyType.Name
        End If

    End Sub

    ''' <summary>
    ''' Same shape as the host-aware overload, for a database FieldDescriptor and without a host.
    ''' The alias falls back to Name and then ColumnName. Both type columns receive FieldDataType.
    ''' The attribute pass runs only when a collection is passed, and no pick-list name is looked
    ''' up.
    ''' </summary>
    Public Shared Sub PopulateAttributes(ByVal sAlias As String, ByVal row As DataRow, ByVal Attributes As System.ComponentModel.AttributeCollection,
        ByVal ACTFieldType As Act.Framework.Database.FieldDataType, ByVal ACTFieldDescriptor As Act.Framework.Database.FieldDescriptor)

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
        row("PropertyType") = ACTFieldDescriptor.FieldDataType


        ' The defaults follow the ACTFieldType argument, which PopulateSchemaFromCustomEntity
        ' passes as the descriptor's own FieldDataType.
        Select Case ACTFieldType
            Case FieldDataType.Date, FieldDataType.LocalDate, FieldDataType.UTCDate
                row("Mask") = "  /  /    "
                row("Length") = "8"

            Case FieldDataType.Time
                row("Mask") = "  :  :  am"
                row("Length") = "8"

            Case FieldDataType.Memo
                row("Length") = "memo"

            Case FieldDataType.Number
                row("Length") = "number"

            Case FieldDataType.Moolah
                row("Mask") = Trim(Replace(FormatCurrency(0), "0", ""))

            Case FieldDataType.YesNo
                row("Length") = "1"
        End Select

        ' The Nothing check lets callers that have no attribute collection, such as
        ' PopulateSchemaFromCustomEntity, reuse this method for the defaults alone.
        If Not Attributes Is Nothing Then
            For Each Att As System.Attribute In Attributes
                Select Case Att.GetType.Name.ToUpper
                    Case "AllowEmptyFieldAttribute".ToUpper
                        row("AllowEmpty") = CType(Att, Act.Framework.MutableEntities.AllowEmptyFieldAttribute).AllowEmpty

                    Case "DecimalPrecisionAttribute".ToUpper
                        row("DecimalPrecisionLeft") = CType(Att, Act.Framework.MutableEntities.DecimalPrecisionAttribute).Left
                        row("DecimalPrecisionRight") = CType(Att, Act.Framework.MutableEntities.DecimalPrecisionAttribute).Right
                        ' As in the host-aware overload, the two precisions are joined as "left,
                        ' right" and replace any earlier Length.
                        row("Length") = row("DecimalPrecisionLeft") + ", " + row("DecimalPrecisionRight")

                    Case "STRINGSIZEATTRIBUTE".ToUpper
                        row("Length") = CType(Att, Act.Framework.MutableEntities.StringSizeAttribute).Size

                    Case "STRINGFORMATATTRIBUTE".ToUpper
                        Select Case ACTFieldType
                            Case FieldDataType.UTCDate
                                row("Mask") = "  /  /    "

                            Case Else
                                row("Mask") = CType(Att, Act.Framework.MutableEntities.StringFormatAttribute).Mask
                        End Select

                    Case "FIELDEVENTSATTRIBUTE".ToUpper
                        row("LostFocusTrigger") = CType(Att, Act.Framework.MutableEntities.FieldEventsAttribute).FieldLeave
                        row("FocusTrigger") = CType(Att, Act.Framework.MutableEntities.FieldEventsAttribute).FieldEnter
                        row("ChangeTrigger") = CType(Att, Act.Framework.MutableEntities.FieldEventsAttribute).FieldChange

                    Case "DEFAULTFIELDVALUEATTRIBUTE".ToUpper
                        row("DefaultValue") = CType(Att, Act.Framework.MutableEntities.DefaultFieldValueAttribute).DefaultValue

                    Case "UNIQUENAMEATTRIBUTE".ToUpper
                        ' This can be ignored

                    Case "LENGTHATTRIBUTE".ToUpper
                        row("Length") = CType(Att, Act.Framework.Database.LengthAttribute).Length.ToString

                    Case "PICKLISTATTRIBUTE".ToUpper

                End Select
            Next
        End If

    End Sub

#End Region
    
End Class
