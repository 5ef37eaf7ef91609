' Reruns saved formula files against host records in bulk. The constructors enable the controls
' that fit the calling table, Load sets defaults and fills the custom-table list, and the run
' button packs the choices into a BGArgs for MathFormulas_DoWork, which runs on the calling
' thread. That method, like the BackgroundWorker handler, walks each Toolkit subfolder, reads
' every file ending in MathFunctions.xml, picks records from the folder name and the choices, and
' passes each active formula row to Math.CalculateMathRow. Progress and the folder name in
' gStrEntityMath reach the ProgressChanged handler, and per-record failures are appended to
' MathLog.txt.
Imports Gallanex.Common.Data
Imports Gallanex.UI.Designer
Imports Gallanex.Common.Utilities

''' <summary>
''' Dialog that reruns every saved math formula file found under the workgroup's Gallanex\Toolkit
''' folder. Each subfolder name decides which records that folder's files run over. The drop-downs
''' choose current lookup, all records or none for each table, and the list chooses custom tables.
''' </summary>
Public NotInheritable Class frmRunAllMathFunctions
    ''' <summary>
    ''' Host UI application. It supplies the ApplicationState lookup lists, the current-record slots
    ''' that MathFormulas_DoWork sets for each record, and the framework used for the Policies
    ''' manager and the contact name lookups.
    ''' </summary>
    Dim gHostApplication As Act.UI.ActApplication
    ''' <summary>
    ''' Framework passed in by the caller. It is used for the workgroup path, the custom sub-entity
    ''' descriptors, the all-record queries and the contact field descriptors.
    ''' </summary>
    Dim gHostFramework As Act.Framework.ActFramework
    ''' <summary>
    ''' Manager of the Policies sub-entity, fetched in both constructors. MakePolicy creates its
    ''' records through it.
    ''' </summary>
    Dim PolicyEntityManager As Act.Framework.CustomEntities.CustomEntityManager(Of CustomSubEntityGallanex)
    ''' <summary>
    ''' Table the dialog was opened for. The constructors use it to enable controls. In the custom
    ''' branch, TBL_CUSTOM makes every record run without checking the lookup lists.
    ''' </summary>
    Private gTableName As ACTData.ACTTableName
    ''' <summary>
    ''' Folder name of the records being run. The loops write it just before each per-record
    ''' ReportProgress, and bgwMathFormulas_ProgressChanged reads it for the label.
    ''' </summary>
    Private gStrEntityMath As String
    ''' <summary>
    ''' Passed unchanged as the last argument of every Math.CalculateMathRow call.
    ''' </summary>
    Private Preferences As Preferences_Impact
    ''' <summary>
    ''' Folder under My Documents that holds MathLog.txt. It ends with a backslash, so file names
    ''' are appended directly. Load creates it because the StreamWriter used for the log creates a
    ''' missing file but not a missing folder.
    ''' </summary>
    Dim gStrPreferenceFolder As String = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\\Gallanex Impact V10\"
    ''' <summary>
    ''' May come from the constructor. Otherwise it stays Nothing and each custom-table folder
    ''' loads its own records.
    ''' </summary>
    Dim gEntitytList As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex)

    ''' <summary>
    ''' Stores the caller's objects and a preloaded custom-record list, then enables controls by
    ''' table. NONE enables all four drop-downs and the custom group. A specific table enables only
    ''' its own control, and the other controls keep their designer state. The enabled state later
    ''' decides which folder branch a folder can take. For example, when opened for TBL_COMPANY,
    ''' cboCompanies is enabled here, so folders whose names start with COMPANY can use the company
    ''' branch.
    ''' </summary>
    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal TableName As ACTData.ACTTableName, ByVal Preferences As Preferences_Impact, ByVal entityList As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex))
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        gHostApplication = HostApplication
        gHostFramework = HostFramework
        gTableName = TableName
        Me.Preferences = Preferences
        gEntitytList = entityList
        ' NONE and the Case Else arm below enable the same set, so a table value not named in the
        ' Select behaves like no table at all.
        If gTableName = ACTData.ACTTableName.NONE Then
            Me.cboContact.Enabled = True
            Me.cboCompanies.Enabled = True
            Me.cboGroups.Enabled = True
            Me.cboOpportunities.Enabled = True
            Me.grpCustom.Enabled = True
        Else
            Select Case gTableName
                Case ACTData.ACTTableName.TBL_CONTACT
                    Me.cboContact.Enabled = True
                Case ACTData.ACTTableName.TBL_COMPANY
                    Me.cboCompanies.Enabled = True
                Case ACTData.ACTTableName.TBL_GROUP
                    Me.cboGroups.Enabled = True
                Case ACTData.ACTTableName.TBL_OPPORTUNITY
                    Me.cboOpportunities.Enabled = True
                Case ACTData.ACTTableName.TBL_CUSTOM
                    Me.grpCustom.Enabled = True
                Case Else
                    Me.cboContact.Enabled = True
                    Me.cboCompanies.Enabled = True
                    Me.cboGroups.Enabled = True
                    Me.cboOpportunities.Enabled = True
                    Me.grpCustom.Enabled = True
            End Select
        End If
        ' Fetched through gHostApplication.ActFramework by the sub-entity name Policies, not
        ' through the HostFramework argument.
        PolicyEntityManager = CustomSubEntity.GetEntityManager(gHostApplication.ActFramework, "Policies")
    End Sub
    ''' <summary>
    ''' Identical to the overload above, except that it takes no entity list and leaves that field
    ''' untouched.
    ''' </summary>
    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal TableName As ACTData.ACTTableName, ByVal Preferences As Preferences_Impact)
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        gHostApplication = HostApplication
        gHostFramework = HostFramework
        gTableName = TableName
        Me.Preferences = Preferences

        ' Same enabling rules as the first constructor: all controls for NONE or an unlisted
        ' table, otherwise only the one control that matches.
        If gTableName = ACTData.ACTTableName.NONE Then
            Me.cboContact.Enabled = True
            Me.cboCompanies.Enabled = True
            Me.cboGroups.Enabled = True
            Me.cboOpportunities.Enabled = True
            Me.grpCustom.Enabled = True
        Else
            Select Case gTableName
                Case ACTData.ACTTableName.TBL_CONTACT
                    Me.cboContact.Enabled = True
                Case ACTData.ACTTableName.TBL_COMPANY
                    Me.cboCompanies.Enabled = True
                Case ACTData.ACTTableName.TBL_GROUP
                    Me.cboGroups.Enabled = True
                Case ACTData.ACTTableName.TBL_OPPORTUNITY
                    Me.cboOpportunities.Enabled = True
                Case ACTData.ACTTableName.TBL_CUSTOM
                    Me.grpCustom.Enabled = True
                Case Else
                    Me.cboContact.Enabled = True
                    Me.cboCompanies.Enabled = True
                    Me.cboGroups.Enabled = True
                    Me.cboOpportunities.Enabled = True
                    Me.grpCustom.Enabled = True
            End Select
        End If
        ' Same Policies manager lookup as in the other constructor.
        PolicyEntityManager = CustomSubEntity.GetEntityManager(gHostApplication.ActFramework, "Policies")
    End Sub

    ''' <summary>
    ''' Prepares the dialog before it shows. It makes sure the log folder exists, picks the default
    ''' drop-down entries and lists the custom sub-entities the user may choose. Any exception is
    ''' written with LogError. The dialog still opens with whatever was set before the failing step.
    ''' </summary>
    Private Sub frmAboutBox_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' Creating the folder here lets the later MathLog.txt writes open their file.
            If Not (System.IO.Directory.Exists(Me.gStrPreferenceFolder)) Then
                System.IO.Directory.CreateDirectory(Me.gStrPreferenceFolder)
            End If
            ' Index 1 is the default, and it is kept if reading the current query below throws.
            Me.cboContact.SelectedIndex = 1
            Try
                ' When the current contact query is a SimpleContactQuery, index 1 stays. Any other
                ' query type selects index 0. The inner Catch keeps any failure while reading the
                ' application state from stopping the rest of Load.
                If TypeOf Me.gHostApplication.ApplicationState.CurrentContactQuery Is Act.UI.UILookupManager.SimpleContactQuery Then
                    Me.cboContact.SelectedIndex = 1
                Else
                    Me.cboContact.SelectedIndex = 0
                End If
            Catch ex As Exception

            End Try
            ' The other three drop-downs always start on index 2, whatever their current lookups
            ' hold.
            Me.cboCompanies.SelectedIndex = 2
            Me.cboGroups.SelectedIndex = 2
            Me.cboOpportunities.SelectedIndex = 2

            ' Every custom sub-entity is offered except the four names in the empty Case arms
            ' below. Names are added as plain strings, and the run later matches them against
            ' folder names exactly, including case.
            Dim CustomEntityDescriptorArray As Act.Framework.CustomEntities.CustomEntityDescriptor() = Me.gHostFramework.CustomEntities.GetCustomSubEntities()
            Dim descriptor As Act.Framework.CustomEntities.CustomEntityDescriptor
            For Each descriptor In CustomEntityDescriptorArray
                Dim value As String = descriptor.Name.ToString()
                value = descriptor.Name.ToString()
                Select Case value
                    Case "TOOLKITEXTENDED_OPPORTUN"
                    Case "GALLANEX_RELATION"
                    Case "TOOLKITEXTENDED_ACTIVITY"
                    Case "TOOLKITEXTENDED_ACTV"
                    Case Else
                        ' Only names that reach the Case Else arm go into the list, so the four
                        ' excluded sub-entities can never be selected for a run.
                        Me.lbCustomTables.Items.Add(descriptor.Name.ToString())
                End Select
            Next

        Catch ex As Exception
            ' Errors from creating the folder or filling the list land here, and the rest of Load
            ' after the failing step is skipped.
            LogError.Write(ex, "frmAboutBox:Load")
        End Try
    End Sub

    ''' <summary>
    ''' Starts a run on the calling thread. It packs the drop-down texts, the selected custom-table
    ''' names and the skip box into a BGArgs, then calls MathFormulas_DoWork directly. Only after
    ''' that returns does it rename Cancel to Close and report completion.
    ''' </summary>
    Private Sub btnRunMathForumals_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRunMathForumals.Click
        Dim blnImportOK As Boolean
        ' Stops when all four drop-downs read None, compared by text and ignoring case. The
        ' custom-table list is not part of this check, so selecting custom tables alone cannot
        ' start a run while all four say None.
        If Me.cboContact.Text.ToUpper = "NONE" And Me.cboCompanies.Text.ToUpper = "NONE" And Me.cboGroups.Text.ToUpper = "NONE" And Me.cboOpportunities.Text.ToUpper = "NONE" Then
            MessageBox.Show("Please use one of the dropdowns to select which records to update.", "Math", MessageBoxButtons.OK)
            Exit Sub
        End If
        ' The bar, label and disabled button are set before the run. DoEvents lets them paint,
        ' since the call below keeps the thread busy until it finishes.
        Me.pbImport.Visible = True
        Me.lblEntityMath.Visible = True
        ' This path does not re-enable the button afterwards. Only
        ' bgwMathFormulas_RunWorkerCompleted sets it back.
        Me.btnRunMathForumals.Enabled = False
        Windows.Forms.Application.DoEvents()
        Dim BGArgs As New BGArgs
        ' The texts are later upper-cased and compared against None, Current Lookup and All
        ' Contacts, Companies, Groups or Opportunities. Any other text selects no records for that
        ' table.
        BGArgs.Contact = Me.cboContact.Text
        BGArgs.Company = Me.cboCompanies.Text
        BGArgs.Group = Me.cboGroups.Text
        BGArgs.Opp = Me.cboOpportunities.Text
        ' SelectedItems holds the strings added in Load, so each entry is a sub-entity name as the
        ' framework reported it.
        For Each item As String In Me.lbCustomTables.SelectedItems
            BGArgs.AddTableItem(item)
        Next
        ' When checked, custom records whose Completed field reads True are passed over. The
        ' remaining records run without the lookup-list filter.
        BGArgs.Skip = Me.cbxSkipCompleted.Checked
        blnImportOK = True
        ' Runs synchronously. The BackgroundWorker is not started here, so RunWorkerCompleted does
        ' not fire for this path.
        Me.MathFormulas_DoWork(BGArgs)
        btnCancel.Text = "Close"
        ' Shown after MathFormulas_DoWork returns, including when its outer Catch stopped the run
        ' early and already showed an error.
        MessageBox.Show("Run all math functions complete.")
    End Sub
    ''' <summary>
    ''' Finds a contact field by display name, ignoring case, by scanning every field descriptor of
    ''' the contact manager. The first match wins, and Nothing comes back when none matches; for
    ''' example, Contact ID2 matches a field displayed as contact id2. The DirectCast expects each
    ''' descriptor to be a ContactFieldDescriptor. A failed cast or any other exception is rethrown
    ''' to the caller.
    ''' </summary>
    Private Function GetFieldDescriptor(ByVal fieldname As String) As Act.Framework.Contacts.ContactFieldDescriptor
        Try
            For Each DBFieldDescriptor As Act.Framework.ComponentModel.DBFieldDescriptor In CType(Me.gHostFramework.Contacts, Act.Framework.MutableEntities.MutableEntityManager).GetFieldDescriptors
                Dim field As Act.Framework.Contacts.ContactFieldDescriptor = DirectCast(DBFieldDescriptor, Act.Framework.Contacts.ContactFieldDescriptor)
                If fieldname.ToUpper = field.DisplayName.ToUpper Then
                    Return field
                End If
            Next
        Catch ex As Exception
            Throw ex
        End Try
        ' Callers that call GetValue on this result get an exception when the name is absent.
        ' Their own Catch blocks turn it into a False return.
        Return Nothing
    End Function

    ''' <summary>
    ''' Moves one numbered set of person fields on contact c into a separate contact. strNumber is
    ''' appended to each source field name; for example, 2 reads First Name 2, Last Name 2, Contact
    ''' ID2, ID Phone 2 Phone, ID Phone 2 Extension, ID Email 2 and Birthday 2. If a contact with
    ''' the same trimmed first and last name already exists, nothing is written. Returns True when
    ''' either path completes and False on any exception.
    ''' </summary>
    Private Function MakeContact(ByVal c As Act.Framework.Contacts.Contact, ByVal strNumber As String, ByVal cCompany As Act.Framework.Companies.Company) As Boolean
        Dim True_Create As Boolean = False
        Try
            Dim FieldFNContacts As Act.Framework.Contacts.ContactFieldDescriptor = Nothing
            ' All seven source values are read before anything is created or cleared. A field that
            ' cannot be read throws into the Catch, and the method returns False with no record
            ' changed.
            FieldFNContacts = Contacts.GetContactFieldDescriptorByANY("First Name " & strNumber, Me.gHostApplication.ActFramework)
            Dim strFirstName As String = String.Empty
            strFirstName = CType(FieldFNContacts.GetValue(c), String)
            Dim FieldLNContacts As Act.Framework.Contacts.ContactFieldDescriptor = Nothing
            FieldLNContacts = Contacts.GetContactFieldDescriptorByANY("Last Name " & strNumber, Me.gHostApplication.ActFramework)
            Dim strLastName As String = String.Empty
            strLastName = CType(FieldLNContacts.GetValue(c), String)


            Dim FieldSSContacts As Act.Framework.Contacts.ContactFieldDescriptor = Nothing
            ' This name has no space before the number, unlike the others, and is resolved by
            ' display name through GetFieldDescriptor instead of the Contacts helper.
            FieldSSContacts = GetFieldDescriptor("Contact ID" & strNumber)
            Dim strSS As String = String.Empty
            strSS = CType(FieldSSContacts.GetValue(c), String)

            Dim FieldPhoneContacts As Act.Framework.Contacts.ContactFieldDescriptor = Nothing
            FieldPhoneContacts = Contacts.GetContactFieldDescriptorByANY("ID Phone " & strNumber & " Phone", Me.gHostApplication.ActFramework)
            Dim strPhone As String = String.Empty
            strPhone = CType(FieldPhoneContacts.GetValue(c), String)
            Dim FieldPhoneExtContacts As Act.Framework.Contacts.ContactFieldDescriptor = Nothing
            FieldPhoneExtContacts = Contacts.GetContactFieldDescriptorByANY("ID Phone " & strNumber & " Extension", Me.gHostApplication.ActFramework)
            Dim strPhoneExy As String = String.Empty
            strPhoneExy = CType(FieldPhoneExtContacts.GetValue(c), String)

            Dim FieldEmailContacts As Act.Framework.Contacts.ContactFieldDescriptor = Nothing
            FieldEmailContacts = Contacts.GetContactFieldDescriptorByANY("ID Email " & strNumber, Me.gHostApplication.ActFramework)
            Dim strEmail As String = String.Empty
            strEmail = CType(FieldEmailContacts.GetValue(c), String)

            Dim FieldBirthdateContacts As Act.Framework.Contacts.ContactFieldDescriptor = Nothing
            FieldBirthdateContacts = Contacts.GetContactFieldDescriptorByANY("Birthday " & strNumber, Me.gHostApplication.ActFramework)
            Dim strBirthDate As String = String.Empty
            strBirthDate = CType(FieldBirthdateContacts.GetValue(c), String)

            Dim colContactList As Act.Framework.Contacts.ContactList
            Dim lookup As Act.Framework.Lookups.ContactLookup

            Dim fieldFNAct_Contacts As Act.Framework.Contacts.ContactFieldDescriptor = Nothing
            fieldFNAct_Contacts = Contacts.GetContactFieldDescriptorByANY("First Name", Me.gHostApplication.ActFramework)
            Dim fieldLNAct_Contacts As Act.Framework.Contacts.ContactFieldDescriptor = Nothing
            fieldLNAct_Contacts = Contacts.GetContactFieldDescriptorByANY("Last Name", Me.gHostApplication.ActFramework)
            Dim operatorEnum As Act.Framework.Lookups.OperatorEnum = 1
            Dim criteriaColumn As Act.Framework.Lookups.CriteriaColumn = Me.gHostApplication.ActFramework.Lookups.GetCriteriaColumn(fieldFNAct_Contacts)
            Dim criteriaColumn1 As Act.Framework.Lookups.CriteriaColumn = Me.gHostApplication.ActFramework.Lookups.GetCriteriaColumn(fieldLNAct_Contacts)

            ' Both criteria compare the standard First Name and Last Name fields with the trimmed
            ' values read above, using the same operator value. The match is on name only; phone,
            ' e-mail and id play no part in it.
            Dim criteriaArray As Act.Framework.Lookups.Criteria() = New Act.Framework.Lookups.Criteria() {New Act.Framework.Lookups.Criteria(1, CByte(0), CByte(0), criteriaColumn, operatorEnum, strFirstName.Trim), New Act.Framework.Lookups.Criteria(0, CByte(0), CByte(0), criteriaColumn1, operatorEnum, strLastName.Trim)}
            ' The lookup result is read right away, and only its count decides whether a new
            ' contact is made.
            lookup = Me.gHostApplication.ActFramework.Lookups.LookupContactsReplace(criteriaArray, True, True)
            colContactList = lookup.GetContacts(Nothing)
            ' Any existing contact with that name stops the move, and the numbered fields on c are
            ' left as they are.
            If colContactList.Count = 0 Then
                Dim newContact As Act.Framework.Contacts.Contact = gHostFramework.Contacts.CreateContact
                ' The full name is built as first, space, last, with the middle part left empty.
                ' For example, first A and last B give A B.
                newContact.ContactFields.SetNameParts(strFirstName & " " & strLastName, strFirstName, "", strLastName)

                Dim field As Act.Framework.Contacts.ContactFieldDescriptor = Nothing
                field = Contacts.GetContactFieldDescriptorByANY("ID/Status", Me.gHostApplication.ActFramework)
                ' The contact id value goes into the ID/Status field of the new contact.
                field.SetValue(newContact, strSS)

                Dim FieldPhone As Act.Framework.Contacts.ContactFieldDescriptor = Nothing
                FieldPhone = Contacts.GetContactFieldDescriptorByANY("Phone", Me.gHostApplication.ActFramework)
                FieldPhone.SetValue(newContact, strPhone)

                Dim FieldExt As Act.Framework.Contacts.ContactFieldDescriptor = Nothing
                FieldExt = Contacts.GetContactFieldDescriptorByANY("Extension", Me.gHostApplication.ActFramework)
                FieldExt.SetValue(newContact, strPhoneExy)

                Dim FieldEmail As Act.Framework.Contacts.ContactFieldDescriptor = Nothing
                FieldEmail = Contacts.GetContactFieldDescriptorByANY("E-mail", Me.gHostApplication.ActFramework)
                FieldEmail.SetValue(newContact, strEmail)

                Dim FieldBirthDate As Act.Framework.Contacts.ContactFieldDescriptor = Nothing
                FieldBirthDate = Contacts.GetContactFieldDescriptorByANY("Birth Date", Me.gHostApplication.ActFramework)
                ' An empty birthday is not written. A non-empty one is parsed by
                ' Convert.ToDateTime under the current culture. Text it cannot parse throws into
                ' the Catch after the fields above are set but before the new contact is saved.
                If Not String.IsNullOrEmpty(strBirthDate) Then
                    FieldBirthDate.SetValue(newContact, Convert.ToDateTime(strBirthDate))
                End If

                ' The new contact is linked to cCompany and saved before the source fields are
                ' cleared. A failure while clearing leaves the data on both records rather than on
                ' neither.
                newContact.SetCompanyLink(cCompany)
                newContact.Update()
                ' Clears all seven numbered source fields on c, then saves c. This only happens
                ' after the new contact has been saved.
                FieldFNContacts.SetValue(c, "")
                FieldLNContacts.SetValue(c, "")
                FieldSSContacts.SetValue(c, "")
                FieldPhoneContacts.SetValue(c, "")
                FieldPhoneExtContacts.SetValue(c, "")
                FieldEmailContacts.SetValue(c, "")
                FieldBirthdateContacts.SetValue(c, "")
                c.Update()
            End If
            ' Reached both when a contact was created and when a same-name contact already
            ' existed, so True does not tell the caller which case happened.
            True_Create = True
        Catch ex As Exception
            ' The exception is dropped here, and the False return is the only sign of it.
            Dim s As String = ""
        End Try
        Return True_Create
    End Function

    ''' <summary>
    ''' Creates one Policies record for company com. It reads two contact fields on con, whose
    ''' display names are given by ExpDate1 and ExpDate2, and sets strType as the record's Type.
    ''' Returns True only when a record reached Update. A field name that does not resolve, a value
    ''' Convert.ToDateTime cannot parse, or any other exception gives False.
    ''' </summary>
    Private Function MakePolicy(ByVal com As Act.Framework.Companies.Company, ByVal con As Act.Framework.Contacts.Contact, ByVal ExpDate1 As String, ByVal ExpDate2 As String, ByVal strType As String) As Boolean
        Dim True_Create As Boolean = False
        Try
            Dim PolicyFieldExpd1 As Act.Framework.Contacts.ContactFieldDescriptor = Nothing
            ' Both names are resolved through GetFieldDescriptor, so they must match a contact
            ' field's display name, ignoring case.
            PolicyFieldExpd1 = Me.GetFieldDescriptor(ExpDate1)
            Dim strExpd1 As String = String.Empty
            strExpd1 = CType(PolicyFieldExpd1.GetValue(con), String)

            Dim PolicyFieldExpd2 As Act.Framework.Contacts.ContactFieldDescriptor = Nothing
            PolicyFieldExpd2 = Me.GetFieldDescriptor(ExpDate2)
            Dim strExpd2 As String = String.Empty
            strExpd2 = CType(PolicyFieldExpd2.GetValue(con), String)

            ' When only the first value is Nothing, it is rebuilt from the second with /12
            ' appended; for example, a second value X gives X/12, and that text is parsed as the
            ' expiration date. An empty string is not Nothing, so an empty first value is kept,
            ' fails to parse below and gives False.
            If strExpd1 Is Nothing And strExpd2 Is Nothing = False Then
                strExpd1 = strExpd2 & "/12"
            End If

            ' Only the first value, possibly rebuilt, reaches Expirationdate. The second value
            ' only gates creation and feeds the rebuild.
            If strExpd1 Is Nothing = False And strExpd2 Is Nothing = False Then
                Dim policy As CustomSubEntityGallanex = Nothing
                policy = Me.PolicyEntityManager.CreateCustomEntity()

                ' The policy is linked to the single company com, wrapped as a one-item company
                ' list.
                policy.SetCompanies(Me.gHostApplication.ActFramework.Companies.GetCompanyAsCompanyList(com))
                ' Fields are found by the names Expirationdate and Type. If parsing throws here,
                ' Update below is not reached and the method returns False.
                CustomSubEntity.GetFieldDescriptorByANYString("Expirationdate", Me.PolicyEntityManager).SetValue(policy, Convert.ToDateTime(strExpd1))
                CustomSubEntity.GetFieldDescriptorByANYString("Type", Me.PolicyEntityManager).SetValue(policy, strType)
                policy.Update()
                True_Create = True
            End If
        Catch ex As Exception
            Dim s As String = ""
        End Try
        Return True_Create
    End Function


#Region "BackgroundMath"
    ''' <summary>
    ''' Handler for the form's BackgroundWorker. It takes its BGArgs from e.Argument and follows the
    ''' same steps as MathFormulas_DoWork, except that it does not make each record the
    ''' application's current contact, company, group or opportunity. Subfolders of the workgroup
    ''' Toolkit folder are visited in the order Directory.GetDirectories returns them, and each file
    ''' ending in MathFunctions.xml is visited within its folder.
    ''' </summary>
    Private Sub bgwMathFormulas_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwMathFormulas.DoWork
        ' This call sits before the Try, so a Toolkit folder that does not exist makes it throw
        ' out of the handler, not into the Catch below.
        Dim stringsFolder As String() = System.IO.Directory.GetDirectories(Me.gHostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Gallanex\Toolkit\")
        Dim BGArgs As BGArgs = DirectCast(e.Argument, BGArgs)
        Dim intTotal As Integer = 0
        Dim intCurrent As Integer = 0
        intCurrent = Convert.ToDecimal("0")

        Try
            For Each subfolder As String In stringsFolder
                ' The pattern matches any file name ending in MathFunctions.xml, so a folder can
                ' hold several formula files, and each one runs over the same records in turn.
                For Each xml As String In System.IO.Directory.GetFiles(subfolder, "*MathFunctions.xml")
                    ' Resets the bar to 0 at the start of each file. At this point gStrEntityMath
                    ' still holds the previous folder's name, or Nothing on the first file.
                    Me.bgwMathFormulas.ReportProgress(0)
                    Dim ds_RULES As New DataSet
                    ' Tables(0) is the formula table. A file that loads no table makes the next
                    ' check throw; the outer Catch reports it, and that ends the whole run.
                    ds_RULES.ReadXml(xml)

                    Dim strEntity As String = String.Empty
                    ' The folder's own name, not its path, chooses the branch. Upper-cased
                    ' prefixes CONTACT, COMPANY, GROUP and OPPORTUNITY pick the built-in tables,
                    ' and any other name is treated as a custom sub-entity. A prefix counts only
                    ' while its drop-down is enabled; otherwise the folder falls through to the
                    ' custom branch. For example, a folder named Policies matches no prefix and
                    ' runs only if Policies is selected.
                    strEntity = New System.IO.DirectoryInfo(subfolder).Name
                    ' A file with no formula rows is skipped without touching any record.
                    If ds_RULES.Tables(0).Rows.Count > 0 Then
                        If strEntity.ToUpper.StartsWith("CONTACT") And Me.cboContact.Enabled = True Then
                            ' Only Current Lookup and All Contacts select records. None, or any
                            ' other text, leaves contact folders unrun.
                            If BGArgs.Contact.ToUpper = "Current Lookup".ToUpper Or BGArgs.Contact.ToUpper = "All Contacts".ToUpper Then
                                Dim list As Act.Framework.Contacts.ContactList = Nothing
                                If BGArgs.Contact.ToUpper = "Current Lookup".ToUpper Then
                                    ' Current Lookup uses the framework's current contact lookup
                                    ' list, while All Contacts loads every contact.
                                    list = Me.gHostFramework.CurrentLookupContactList
                                ElseIf BGArgs.Contact.ToUpper = "All Contacts".ToUpper Then
                                    list = Me.gHostFramework.Contacts.GetContacts(Nothing)
                                End If
                                ' intTotal is the progress denominator for this file. intCurrent
                                ' is reset only in the custom branch, so across several built-in
                                ' files the ratio can pass 100, and the cap below holds it there.
                                intTotal = list.Count
                                For Each c As Act.Framework.Contacts.Contact In list
                                    Try
                                        Dim opp As Act.Framework.Opportunities.Opportunity = Nothing
                                        Dim comp As Act.Framework.Companies.Company = Nothing

                                        ' The contact's first linked opportunity, if any, is
                                        ' passed along. When several are linked, only index 0 of
                                        ' the returned list is used.
                                        If c.GetOpportunities(Nothing, Nothing) Is Nothing = False Then
                                            If c.GetOpportunities(Nothing, Nothing).Count > 0 Then
                                                opp = c.GetOpportunities(Nothing, Nothing)(0)
                                            End If
                                        End If

                                        If c.CompanyID.ToString <> "00000000-0000-0000-0000-000000000000" Then
                                            comp = Companies.GetCompanyByGuid(Me.gHostFramework, c.CompanyID)
                                        End If

                                        Dim data As Object = New DataSet
                                        data.Tables.Add(ds_RULES.Tables(0).Clone)
                                        ' The empty filter keeps every row, and the sort runs them
                                        ' in ascending OrderID rather than file order. Only rows
                                        ' whose Active column equals True are calculated.
                                        For Each drRow As DataRow In ds_RULES.Tables(0).Select("", "OrderID")
                                            If drRow("Active") = True Then
                                                ' Contact runs pass the contact, its company and its
                                                ' first opportunity, with no group and TBL_CONTACT
                                                ' as the table. The custom record and manager slots
                                                ' are Nothing.
                                                Math.CalculateMathRow(Me.gHostApplication, Me.gHostFramework, drRow, Nothing, Nothing, Nothing, c, comp, Nothing, opp, Nothing, ACTData.ACTTableName.TBL_CONTACT, Nothing, Me.Preferences)
                                            End If
                                        Next
                                    Catch ex As Exception
                                        ' A failing formula ends this contact's remaining
                                        ' formulas. The failure is appended to MathLog.txt with
                                        ' the file name and the contact's full name, and the loop
                                        ' moves on to the next contact.
                                        Dim log = New System.IO.StreamWriter(Me.gStrPreferenceFolder & "MathLog.txt", True)
                                        log.WriteLine("Error - " & ex.Message & ": Math XML - " & System.IO.Path.GetFileName(xml) & ": contact - " & c.FullName)
                                        log.Close()
                                        log.Dispose()
                                    Finally
                                        ' The Finally runs for every contact, failed or not, so
                                        ' the count advances exactly once per record.
                                        Me.gStrEntityMath = strEntity
                                        intCurrent = intCurrent + 1
                                        ' Dividing integers with / gives a fraction; for example,
                                        ' 1 of 40 is 2.5. The caps keep the value between 2 and
                                        ' 100. Convert.ToInt32 rounds halves to even, so 2.5
                                        ' reports 2 and 3.5 reports 4.
                                        Dim dbl As Decimal = (intCurrent / intTotal) * 100
                                        If Convert.ToDouble(dbl) > 100 Then
                                            dbl = 100
                                        End If
                                        ' The floor of 2 keeps the bar visibly started on large
                                        ' lists; for example, 1 of 200 is 0.5 and is raised to 2.
                                        If dbl < 2 Then
                                            dbl = 2
                                        End If
                                        Me.bgwMathFormulas.ReportProgress(Convert.ToInt32(dbl))
                                    End Try
                                Next
                            End If
                        ElseIf strEntity.ToUpper.StartsWith("COMPANY") And Me.cboCompanies.Enabled = True Then
                            ' Current Lookup tries the current company list first and falls back
                            ' to the company detail list when that is Nothing. All Companies loads
                            ' every company.
                            If BGArgs.Company.ToUpper = "Current Lookup".ToUpper Or BGArgs.Company.ToUpper = "All Companies".ToUpper Then
                                Dim list As Act.Framework.Companies.CompanyList = Nothing
                                If BGArgs.Company.ToUpper = "Current Lookup".ToUpper Then
                                    list = Me.gHostApplication.ApplicationState.CurrentCompanyList
                                    If list Is Nothing Then
                                        list = Me.gHostApplication.ApplicationState.CurrentCompanyDetailList
                                    End If
                                Else
                                    list = Me.gHostFramework.Companies.GetCompanies(Nothing)
                                End If
                                intTotal = list.Count
                                For Each c As Act.Framework.Companies.Company In list
                                    Try
                                        Dim contact As Act.Framework.Contacts.Contact = Nothing
                                        Dim opp As Act.Framework.Opportunities.Opportunity = Nothing

                                        ' A company passes its first linked contact and its first
                                        ' opportunity, taking index 0 of each returned list.
                                        If c.GetContacts(Nothing) Is Nothing = False Then
                                            If c.GetContacts(Nothing).Count > 0 Then
                                                contact = c.GetContacts(Nothing)(0)
                                            End If
                                        End If

                                        If c.GetOpportunities(Nothing, Nothing) Is Nothing = False Then
                                            If c.GetOpportunities(Nothing, Nothing).Count > 0 Then
                                                opp = c.GetOpportunities(Nothing, Nothing)(0)
                                            End If
                                        End If

                                        Dim data As Object = New DataSet
                                        data.Tables.Add(ds_RULES.Tables(0).Clone)
                                        For Each drRow As DataRow In ds_RULES.Tables(0).Select("", "OrderID")
                                            If drRow("Active") = True Then
                                                ' Company runs put the company in the company slot
                                                ' and pass TBL_COMPANY.
                                                Math.CalculateMathRow(Me.gHostApplication, Me.gHostFramework, drRow, Nothing, Nothing, Nothing, contact, c, Nothing, opp, Nothing, ACTData.ACTTableName.TBL_COMPANY, Nothing, Me.Preferences)
                                            End If
                                        Next
                                    Catch ex As Exception
                                        Dim log = New System.IO.StreamWriter(Me.gStrPreferenceFolder & "MathLog.txt", True)
                                        ' The log line names the company, so a failure can be
                                        ' traced to the record and file that caused it.
                                        log.WriteLine("Error - " & ex.Message & ": Math XML - " & System.IO.Path.GetFileName(xml) & ": company - " & c.Name)
                                        log.Close()
                                        log.Dispose()
                                    Finally
                                        Me.gStrEntityMath = strEntity
                                        intCurrent = intCurrent + 1
                                        Dim dbl As Decimal = (intCurrent / intTotal) * 100
                                        If Convert.ToDouble(dbl) > 100 Then
                                            dbl = 100
                                        End If
                                        If dbl < 2 Then
                                            dbl = 2
                                        End If
                                        Me.bgwMathFormulas.ReportProgress(Convert.ToInt32(dbl))
                                    End Try
                                Next
                            End If
                        ElseIf strEntity.ToUpper.StartsWith("GROUP") And Me.cboGroups.Enabled = True Then
                            ' Groups accept Current Lookup, taken from
                            ' ApplicationState.CurrentGroupList, or All Groups. Any other text
                            ' skips group folders.
                            If BGArgs.Group.ToUpper = "Current Lookup".ToUpper Or BGArgs.Group.ToUpper = "All Groups".ToUpper Then
                                Dim list As Act.Framework.Groups.GroupList = Nothing
                                If BGArgs.Group.ToUpper = "Current Lookup".ToUpper Then
                                    list = Me.gHostApplication.ApplicationState.CurrentGroupList
                                Else
                                    list = Me.gHostFramework.Groups.GetGroups(Nothing)
                                End If
                                intTotal = list.Count
                                For Each c As Act.Framework.Groups.Group In list
                                    Try
                                        Dim contact As Act.Framework.Contacts.Contact = Nothing
                                        Dim opp As Act.Framework.Opportunities.Opportunity = Nothing

                                        ' A group passes its first linked contact and first
                                        ' opportunity, or Nothing where it has none.
                                        If c.GetContacts(Nothing) Is Nothing = False Then
                                            If c.GetContacts(Nothing).Count > 0 Then
                                                contact = c.GetContacts(Nothing)(0)
                                            End If
                                        End If

                                        If c.GetOpportunities(Nothing, Nothing) Is Nothing = False Then
                                            If c.GetOpportunities(Nothing, Nothing).Count > 0 Then
                                                opp = c.GetOpportunities(Nothing, Nothing)(0)
                                            End If
                                        End If

                                        Dim data As Object = New DataSet
                                        data.Tables.Add(ds_RULES.Tables(0).Clone)
                                        For Each drRow As DataRow In ds_RULES.Tables(0).Select("", "OrderID")
                                            If drRow("Active") = True Then
                                                ' Group runs put the group in the group slot but
                                                ' pass TBL_CUSTOM as the table.
                                                Math.CalculateMathRow(Me.gHostApplication, Me.gHostFramework, drRow, Nothing, Nothing, Nothing, contact, Nothing, c, opp, Nothing, ACTData.ACTTableName.TBL_CUSTOM, Nothing, Me.Preferences)
                                            End If
                                        Next
                                    Catch ex As Exception
                                        Dim log = New System.IO.StreamWriter(Me.gStrPreferenceFolder & "MathLog.txt", True)
                                        log.WriteLine("Error - " & ex.Message & ": Math XML - " & System.IO.Path.GetFileName(xml) & ": group - " & c.Name)
                                        log.Close()
                                        log.Dispose()
                                    Finally
                                        Me.gStrEntityMath = strEntity
                                        intCurrent = intCurrent + 1
                                        Dim dbl As Decimal = (intCurrent / intTotal) * 100
                                        If Convert.ToDouble(dbl) > 100 Then
                                            dbl = 100
                                        End If
                                        If dbl < 2 Then
                                            dbl = 2
                                        End If
                                        Me.bgwMathFormulas.ReportProgress(Convert.ToInt32(dbl))
                                    End Try
                                Next
                            End If
                        ElseIf strEntity.ToUpper.StartsWith("OPPORTUNITY") And Me.cboOpportunities.Enabled = True Then
                            Dim list As Act.Framework.Opportunities.OpportunityList = Nothing
                            ' For opportunities the list variable is declared outside this test.
                            ' The same two texts decide whether the current opportunities or every
                            ' opportunity are used.
                            If BGArgs.Opp.ToUpper = "Current Lookup".ToUpper Or BGArgs.Opp.ToUpper = "All Opportunities".ToUpper Then
                                If BGArgs.Opp.ToUpper = "Current Lookup".ToUpper Then
                                    list = Me.gHostApplication.ApplicationState.CurrentOpportunities
                                Else
                                    list = Me.gHostFramework.Opportunities.GetOpportunities(Nothing)
                                End If
                                intTotal = list.Count
                                For Each c As Act.Framework.Opportunities.Opportunity In list
                                    Try
                                        Dim contact As Act.Framework.Contacts.Contact = Nothing
                                        Dim comp As Act.Framework.Companies.Company = Nothing
                                        Dim group As Act.Framework.Groups.Group = Nothing

                                        ' An opportunity passes its first linked contact, company
                                        ' and group, each taken from index 0.
                                        If c.GetContacts(Nothing) Is Nothing = False Then
                                            If c.GetContacts(Nothing).Count > 0 Then
                                                contact = c.GetContacts(Nothing)(0)
                                            End If
                                        End If

                                        If c.GetCompanies(Nothing) Is Nothing = False Then
                                            If c.GetCompanies(Nothing).Count > 0 Then
                                                comp = c.GetCompanies(Nothing)(0)
                                            End If
                                        End If

                                        If c.GetGroups(Nothing) Is Nothing = False Then
                                            If c.GetGroups(Nothing).Count > 0 Then
                                                group = c.GetGroups(Nothing)(0)
                                            End If
                                        End If

                                        Dim data As Object = New DataSet
                                        data.Tables.Add(ds_RULES.Tables(0).Clone)
                                        For Each drRow As DataRow In ds_RULES.Tables(0).Select("", "OrderID")
                                            If drRow("Active") = True Then
                                                ' The opportunity goes in the opportunity slot,
                                                ' again with TBL_CUSTOM as the table.
                                                Math.CalculateMathRow(Me.gHostApplication, Me.gHostFramework, drRow, Nothing, Nothing, Nothing, contact, comp, group, c, Nothing, ACTData.ACTTableName.TBL_CUSTOM, Nothing, Me.Preferences)
                                            End If
                                        Next
                                    Catch ex As Exception
                                        Dim log = New System.IO.StreamWriter(Me.gStrPreferenceFolder & "MathLog.txt", True)
                                        log.WriteLine("Error - " & ex.Message & ": Math XML - " & System.IO.Path.GetFileName(xml) & ": opportunity - " & c.Name)
                                        log.Close()
                                        log.Dispose()
                                    Finally
                                        Me.gStrEntityMath = strEntity
                                        intCurrent = intCurrent + 1
                                        Dim dbl As Decimal = (intCurrent / intTotal) * 100
                                        If Convert.ToDouble(dbl) > 100 Then
                                            dbl = 100
                                        End If
                                        If dbl < 2 Then
                                            dbl = 2
                                        End If
                                        Me.bgwMathFormulas.ReportProgress(Convert.ToInt32(dbl))
                                    End Try
                                Next
                            End If
                        Else
                            ' Custom folders run only when their name is among the selected names,
                            ' matched exactly by ArrayList.Contains including case, and only while
                            ' the custom group is enabled.
                            If BGArgs.Tables.Contains(strEntity) And Me.grpCustom.Enabled = True Then
                                Dim customdesc As Act.Framework.CustomEntities.CustomEntityDescriptor = Nothing
                                ' The folder name finds the sub-entity descriptor and its manager.
                                ' The manager also reads the Completed field and is passed to
                                ' every formula for this folder.
                                customdesc = CustomSubEntity.GetCustomEntityDescriptor(Me.gHostFramework, strEntity)
                                Dim customemanager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex) = Me.gHostFramework.CustomEntities.GetSubEntityManager(Of CustomSubEntityGallanex)(customdesc)
                                Dim customList As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex) = Me.gEntitytList
                                If customList Is Nothing Then
                                    customList = CustomSubEntity.GetEntityList(Of CustomSubEntityGallanex)(customemanager, Nothing, Nothing)
                                End If
                                ' With an empty list the loop body never runs, so the divisions
                                ' below never see a zero total.
                                intTotal = customList.Count
                                ' Each drop-down becomes a filter list: None gives Nothing,
                                ' Current Lookup the current list, and the All choice every
                                ' record. These lists matter only when Skip is off and the dialog
                                ' was not opened for TBL_CUSTOM.
                                Dim list As Act.Framework.Contacts.ContactList = Nothing
                                If BGArgs.Contact.ToUpper = "NONE" Then
                                    list = Nothing
                                ElseIf BGArgs.Contact.ToUpper = "Current Lookup".ToUpper Then
                                    list = Me.gHostFramework.CurrentLookupContactList
                                ElseIf BGArgs.Contact.ToUpper = "All Contacts".ToUpper Then
                                    list = Me.gHostFramework.Contacts.GetContacts(Nothing)
                                End If

                                Dim listCompany As Act.Framework.Companies.CompanyList = Nothing
                                If BGArgs.Company.ToUpper = "NONE" Then
                                    listCompany = Nothing
                                ElseIf BGArgs.Company.ToUpper = "Current Lookup".ToUpper Then
                                    listCompany = Me.gHostApplication.ApplicationState.CurrentCompanyList
                                    If listCompany Is Nothing Then
                                        listCompany = Me.gHostApplication.ApplicationState.CurrentCompanyDetailList
                                    End If
                                ElseIf BGArgs.Company.ToUpper = "All Companies".ToUpper Then
                                    listCompany = Me.gHostFramework.Companies.GetCompanies(Nothing)
                                End If

                                Dim listGroup As Act.Framework.Groups.GroupList = Nothing
                                If BGArgs.Group.ToUpper = "NONE" Then
                                    listGroup = Nothing
                                ElseIf BGArgs.Group.ToUpper = "Current Lookup".ToUpper Then
                                    listGroup = Me.gHostApplication.ApplicationState.CurrentGroupList
                                ElseIf BGArgs.Group.ToUpper = "All Groups".ToUpper Then
                                    listGroup = Me.gHostFramework.Groups.GetGroups(Nothing)
                                End If

                                Dim listOpportunity As Act.Framework.Opportunities.OpportunityList = Nothing
                                If BGArgs.Opp.ToUpper = "NONE" Then
                                    listOpportunity = Nothing
                                ElseIf BGArgs.Opp.ToUpper = "Current Lookup".ToUpper Then
                                    listOpportunity = Me.gHostApplication.ApplicationState.CurrentOpportunities
                                ElseIf BGArgs.Opp.ToUpper = "All Opportunities".ToUpper Then
                                    listOpportunity = Me.gHostFramework.Opportunities.GetOpportunities(Nothing)
                                End If


                                For Each c As CustomSubEntityGallanex In customList
                                    Try
                                        ' With Skip on, only records whose Completed field reads
                                        ' False run, and the lookup lists are not consulted.
                                        ' Because these formulas have no inner Try, one that
                                        ' throws ends that record's remaining formulas.
                                        If BGArgs.Skip = True Then
                                            If CustomSubEntity.GetFieldDescriptorByAlias("Completed", customemanager).GetValue(c) = False Then
                                                Dim contact As Act.Framework.Contacts.Contact = Nothing
                                                Dim comp As Act.Framework.Companies.Company = Nothing
                                                Dim group As Act.Framework.Groups.Group = Nothing
                                                Dim opp As Act.Framework.Opportunities.Opportunity = Nothing

                                                ' Each custom record passes the first linked
                                                ' contact, company, group and opportunity it has, or
                                                ' Nothing for any kind it has none of.
                                                If c.GetContacts(Nothing) Is Nothing = False Then
                                                    If c.GetContacts(Nothing).Count > 0 Then
                                                        contact = c.GetContacts(Nothing)(0)
                                                    End If
                                                End If

                                                If c.GetCompanies(Nothing) Is Nothing = False Then
                                                    If c.GetCompanies(Nothing).Count > 0 Then
                                                        comp = c.GetCompanies(Nothing)(0)
                                                    End If
                                                End If

                                                If c.GetGroups(Nothing) Is Nothing = False Then
                                                    If c.GetGroups(Nothing).Count > 0 Then
                                                        group = c.GetGroups(Nothing)(0)
                                                    End If
                                                End If

                                                If c.GetOpportunities(Nothing) Is Nothing = False Then
                                                    If c.GetOpportunities(Nothing).Count > 0 Then
                                                        opp = c.GetOpportunities(Nothing)(0)
                                                    End If
                                                End If

                                                Dim data As Object = New DataSet
                                                data.Tables.Add(ds_RULES.Tables(0).Clone)
                                                For Each drRow As DataRow In ds_RULES.Tables(0).Select("", "OrderID")
                                                    If drRow("Active") = True Then
                                                        Math.CalculateMathRow(Me.gHostApplication, Me.gHostFramework, drRow, c, customemanager, Nothing, contact, comp, group, opp, Nothing, ACTData.ACTTableName.TBL_CUSTOM, Nothing, Me.Preferences)
                                                    End If
                                                Next
                                            End If
                                        Else
                                            Dim contact As Act.Framework.Contacts.Contact = Nothing
                                            Dim comp As Act.Framework.Companies.Company = Nothing
                                            Dim group As Act.Framework.Groups.Group = Nothing
                                            Dim opp As Act.Framework.Opportunities.Opportunity = Nothing

                                            If c.GetContacts(Nothing) Is Nothing = False Then
                                                If c.GetContacts(Nothing).Count > 0 Then
                                                    contact = c.GetContacts(Nothing)(0)
                                                End If
                                            End If

                                            If c.GetCompanies(Nothing) Is Nothing = False Then
                                                If c.GetCompanies(Nothing).Count > 0 Then
                                                    comp = c.GetCompanies(Nothing)(0)
                                                End If
                                            End If

                                            If c.GetGroups(Nothing) Is Nothing = False Then
                                                If c.GetGroups(Nothing).Count > 0 Then
                                                    group = c.GetGroups(Nothing)(0)
                                                End If
                                            End If

                                            If c.GetOpportunities(Nothing) Is Nothing = False Then
                                                If c.GetOpportunities(Nothing).Count > 0 Then
                                                    opp = c.GetOpportunities(Nothing)(0)
                                                End If
                                            End If

                                            ' blnRun decides whether the record runs. When opened
                                            ' for TBL_CUSTOM, every record does. Otherwise the
                                            ' first match wins in the order contact, company,
                                            ' group, opportunity; for example, a record whose
                                            ' contact is outside the contact list but whose
                                            ' company is in the company list still runs. A list
                                            ' left Nothing by None is passed over, and with all
                                            ' four Nothing no record runs.
                                            Dim blnRun As Boolean = False
                                            If Me.gTableName = ACTData.ACTTableName.TBL_CUSTOM Then
                                                blnRun = True
                                            Else
                                                If blnRun = False Then
                                                    If list Is Nothing = False Then
                                                        blnRun = list.Contains(contact)
                                                    End If
                                                End If
                                                If blnRun = False Then
                                                    If listCompany Is Nothing = False Then
                                                        blnRun = listCompany.Contains(comp)
                                                    End If
                                                End If
                                                If blnRun = False Then
                                                    If listGroup Is Nothing = False Then
                                                        blnRun = listGroup.Contains(group)
                                                    End If
                                                End If
                                                If blnRun = False Then
                                                    If listOpportunity Is Nothing = False Then
                                                        blnRun = listOpportunity.Contains(opp)
                                                    End If
                                                End If
                                            End If
                                            If blnRun = True Then
                                                Dim data As Object = New DataSet
                                                data.Tables.Add(ds_RULES.Tables(0).Clone)
                                                For Each drRow As DataRow In ds_RULES.Tables(0).Select("", "OrderID")
                                                    If drRow("Active") = True Then
                                                        ' A failing formula does not stop the record's
                                                        ' remaining formulas; it is logged.
                                                        Try
                                                            Math.CalculateMathRow(Me.gHostApplication, Me.gHostFramework, drRow, c, customemanager, Nothing, contact, comp, group, opp, Nothing, ACTData.ACTTableName.TBL_CUSTOM, Nothing, Me.Preferences)
                                                        Catch ex As Exception
                                                            Dim strError As String = ""
                                                            Dim log = New System.IO.StreamWriter(Me.gStrPreferenceFolder & "MathLog.txt", True)
                                                            ' The logged position is intCurrent, which counts
                                                            ' formulas as well as records here, so it is not a
                                                            ' record id.
                                                            log.WriteLine("Error - " & ex.Message & ": Math XML - " & System.IO.Path.GetFileName(xml) & ": " & strEntity & " - " & intCurrent)
                                                            log.Close()
                                                            log.Dispose()
                                                        End Try
                                                        ' Each active formula also advances intCurrent and
                                                        ' reports progress, on top of the Finally's step per
                                                        ' record. For example, 10 records with 3 active
                                                        ' formulas reach 4 after the first record, or 40
                                                        ' percent, and reach the 100 cap during the third.
                                                        intCurrent = intCurrent + 1
                                                        Dim dbl As Decimal = (intCurrent / intTotal) * 100
                                                        If Convert.ToDouble(dbl) > 100 Then
                                                            dbl = 100
                                                        End If
                                                        If dbl < 2 Then
                                                            dbl = 2
                                                        End If
                                                        Me.bgwMathFormulas.ReportProgress(Convert.ToInt32(dbl))
                                                    End If
                                                Next
                                            End If
                                        End If
                                    Catch ex As Exception
                                        ' Failures outside the inner Try land here and are logged
                                        ' with the folder name and intCurrent. These include
                                        ' reading Completed or the links, and any formula on the
                                        ' Skip path.
                                        Dim log = New System.IO.StreamWriter(Me.gStrPreferenceFolder & "MathLog.txt", True)
                                        log.WriteLine("Error - " & ex.Message & ": Math XML - " & System.IO.Path.GetFileName(xml) & ": " & strEntity & " - " & intCurrent)
                                        log.Close()
                                        log.Dispose()
                                    Finally
                                        ' Runs for every custom record, including those passed
                                        ' over as completed or filtered out, so progress counts
                                        ' every record in customList.
                                        Me.gStrEntityMath = strEntity
                                        intCurrent = intCurrent + 1
                                        Dim dbl As Decimal = (intCurrent / intTotal) * 100
                                        If Convert.ToDouble(dbl) > 100 Then
                                            dbl = 100
                                        End If
                                        If dbl < 2 Then
                                            dbl = 2
                                        End If
                                        Me.bgwMathFormulas.ReportProgress(Convert.ToInt32(dbl))
                                    End Try
                                Next
                            End If
                            ' The counter is reset after every custom-branch folder, whether it
                            ' was selected or not, and the bar goes back to 0. The built-in table
                            ' branches never reach this reset.
                            intCurrent = 0
                            bgwMathFormulas.ReportProgress(0)
                        End If
                    End If
                Next
            Next
        Catch ex As Exception
            ' Anything not caught per record ends the run for all remaining files and folders and
            ' is shown in a message box. Examples are an unreadable XML file or a lookup list that
            ' is Nothing.
            MessageBox.Show("ERROR: " & ex.Message, "Math", MessageBoxButtons.OK)
        End Try
    End Sub
    ''' <summary>
    ''' Carries the dialog's choices into a run: the four drop-down texts, the selected custom-table
    ''' names and the skip flag. The run reads these values instead of the drop-down texts, though
    ''' it still checks the controls' Enabled state itself.
    ''' </summary>
    Public Class BGArgs
        Private strContact As String
        Private strCompany As String
        Private strGroup As String
        Private strOpp As String
        ''' <summary>
        ''' Starts empty, so with nothing selected in the list, no custom folder matches.
        ''' </summary>
        Private arTables As New ArrayList
        Private blnSkip As Boolean

        Public Property Contact As String
            Get
                Return strContact
            End Get
            Set(ByVal value As String)
                strContact = value
            End Set
        End Property

        Public Property Company As String
            Get
                Return strCompany
            End Get
            Set(ByVal value As String)
                strCompany = value
            End Set
        End Property

        Public Property Group As String
            Get
                Return strGroup
            End Get
            Set(ByVal value As String)
                strGroup = value
            End Set
        End Property

        Public Property Opp As String
            Get
                Return strOpp
            End Get
            Set(ByVal value As String)
                strOpp = value
            End Set
        End Property

        ''' <summary>
        ''' Replacing the list through this setter drops any names already added with AddTableItem.
        ''' </summary>
        Public Property Tables As ArrayList
            Get
                Return arTables
            End Get
            Set(ByVal value As ArrayList)
                arTables = value
            End Set
        End Property

        ''' <summary>
        ''' Names are compared later with ArrayList.Contains, so a duplicate changes nothing, and
        ''' case must match the folder name.
        ''' </summary>
        Public Sub AddTableItem(ByVal value As String)
            arTables.Add(value)
        End Sub

        Public Property Skip As Boolean
            Get
                Return blnSkip
            End Get
            Set(ByVal value As Boolean)
                blnSkip = value
            End Set
        End Property
    End Class
    ''' <summary>
    ''' Shows the folder name from gStrEntityMath and the reported percentage. The loops keep every
    ''' value they report within 0 to 100.
    ''' </summary>
    Private Sub bgwMathFormulas_ProgressChanged(ByVal sender As System.Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwMathFormulas.ProgressChanged
        Me.lblEntityMath.Text = "Running math for " & Me.gStrEntityMath & "..."
        Me.pbImport.Value = e.ProgressPercentage
    End Sub
    ''' <summary>
    ''' Runs after bgwMathFormulas_DoWork finishes, however it ended, and restores the bar, label
    ''' and button that the run button changed. The direct MathFormulas_DoWork path does not raise
    ''' it.
    ''' </summary>
    Private Sub bgwMathFormulas_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwMathFormulas.RunWorkerCompleted
        MessageBox.Show("Run all math functions complete.")
        Me.pbImport.Visible = False
        Me.lblEntityMath.Visible = False
        Me.btnRunMathForumals.Enabled = True
        Windows.Forms.Application.DoEvents()
    End Sub
    ''' <summary>
    ''' Same walk as bgwMathFormulas_DoWork, run directly on the calling thread with BGArgs passed
    ''' as a parameter. Before each built-in record runs, it is made the application's current
    ''' contact, company, group or opportunity. Nothing restores the earlier selection, so the last
    ''' record processed is left current.
    ''' </summary>
    Private Sub MathFormulas_DoWork(ByVal e As BGArgs)
        ' A Toolkit folder that does not exist makes this call throw before the Try, so the
        ' exception goes back to btnRunMathForumals_Click uncaught here.
        Dim stringsFolder As String() = System.IO.Directory.GetDirectories(Me.gHostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Gallanex\Toolkit\")
        Dim BGArgs As BGArgs = DirectCast(e, BGArgs)
        Dim intTotal As Integer = 0
        Dim intCurrent As Integer = 0
        intCurrent = Convert.ToDecimal("0")

        Try
            For Each subfolder As String In stringsFolder
                For Each xml As String In System.IO.Directory.GetFiles(subfolder, "*MathFunctions.xml")
                    ' Each file starts the bar from 0 before any record of that file is counted.
                    Me.bgwMathFormulas.ReportProgress(0)
                    Dim ds_RULES As New DataSet
                    ds_RULES.ReadXml(xml)
                    Dim strEntity As String = String.Empty
                    strEntity = New System.IO.DirectoryInfo(subfolder).Name
                    ' Files without formula rows leave records untouched and cost no progress
                    ' steps.
                    If ds_RULES.Tables(0).Rows.Count > 0 Then
                        ' The drop-down's Enabled state, set by the constructor, must be true for
                        ' this prefix to choose the branch. For example, when opened for
                        ' TBL_COMPANY, a Contacts folder runs only if the custom list holds that
                        ' exact name and the custom group is enabled.
                        If strEntity.ToUpper.StartsWith("CONTACT") And Me.cboContact.Enabled = True Then
                            If BGArgs.Contact.ToUpper = "Current Lookup".ToUpper Or BGArgs.Contact.ToUpper = "All Contacts".ToUpper Then
                                Dim list As Act.Framework.Contacts.ContactList = Nothing
                                If BGArgs.Contact.ToUpper = "Current Lookup".ToUpper Then
                                    list = Me.gHostFramework.CurrentLookupContactList
                                ElseIf BGArgs.Contact.ToUpper = "All Contacts".ToUpper Then
                                    list = Me.gHostFramework.Contacts.GetContacts(Nothing)
                                End If
                                intTotal = list.Count
                                For Each c As Act.Framework.Contacts.Contact In list
                                    ' Makes this contact the application's current contact before
                                    ' its formulas run. The worker version skips this step.
                                    Me.gHostApplication.ApplicationState.CurrentContact = c
                                    Try
                                        Dim opp As Act.Framework.Opportunities.Opportunity = Nothing
                                        Dim comp As Act.Framework.Companies.Company = Nothing

                                        If c.GetOpportunities(Nothing, Nothing) Is Nothing = False Then
                                            If c.GetOpportunities(Nothing, Nothing).Count > 0 Then
                                                opp = c.GetOpportunities(Nothing, Nothing)(0)
                                            End If
                                        End If

                                        If c.CompanyID.ToString <> "00000000-0000-0000-0000-000000000000" Then
                                            comp = Companies.GetCompanyByGuid(Me.gHostFramework, c.CompanyID)
                                        End If

                                        Dim data As Object = New DataSet
                                        data.Tables.Add(ds_RULES.Tables(0).Clone)
                                        ' Same OrderID ordering and Active filter as in the worker
                                        ' version, applied again for each contact.
                                        For Each drRow As DataRow In ds_RULES.Tables(0).Select("", "OrderID")
                                            If drRow("Active") = True Then
                                                Math.CalculateMathRow(Me.gHostApplication, Me.gHostFramework, drRow, Nothing, Nothing, Nothing, c, comp, Nothing, opp, Nothing, ACTData.ACTTableName.TBL_CONTACT, Nothing, Me.Preferences)
                                            End If
                                        Next
                                    Catch ex As Exception
                                        ' Opens MathLog.txt in append mode for each failure, so
                                        ' earlier entries from this and previous runs are kept.
                                        Dim log = New System.IO.StreamWriter(Me.gStrPreferenceFolder & "MathLog.txt", True)
                                        log.WriteLine("Error - " & ex.Message & ": Math XML - " & System.IO.Path.GetFileName(xml) & ": contact - " & c.FullName)
                                        log.Close()
                                        log.Dispose()
                                    Finally
                                        Me.gStrEntityMath = strEntity
                                        intCurrent = intCurrent + 1
                                        ' For example, 7 of 8 is 87.5, which Convert.ToInt32
                                        ' rounds to 88.
                                        Dim dbl As Decimal = (intCurrent / intTotal) * 100
                                        If Convert.ToDouble(dbl) > 100 Then
                                            dbl = 100
                                        End If
                                        If dbl < 2 Then
                                            dbl = 2
                                        End If
                                        Me.bgwMathFormulas.ReportProgress(Convert.ToInt32(dbl))
                                    End Try
                                Next
                            End If
                        ElseIf strEntity.ToUpper.StartsWith("COMPANY") And Me.cboCompanies.Enabled = True Then
                            If BGArgs.Company.ToUpper = "Current Lookup".ToUpper Or BGArgs.Company.ToUpper = "All Companies".ToUpper Then
                                Dim list As Act.Framework.Companies.CompanyList = Nothing
                                If BGArgs.Company.ToUpper = "Current Lookup".ToUpper Then
                                    ' Same fallback as the worker version: the company detail list
                                    ' is used only when the current company list is Nothing.
                                    list = Me.gHostApplication.ApplicationState.CurrentCompanyList
                                    If list Is Nothing Then
                                        list = Me.gHostApplication.ApplicationState.CurrentCompanyDetailList
                                    End If
                                Else
                                    list = Me.gHostFramework.Companies.GetCompanies(Nothing)
                                End If
                                intTotal = list.Count
                                For Each c As Act.Framework.Companies.Company In list
                                    ' Makes this company the application's current company before
                                    ' its formulas run.
                                    Me.gHostApplication.ApplicationState.CurrentCompany = c
                                    Try
                                        Dim contact As Act.Framework.Contacts.Contact = Nothing
                                        Dim opp As Act.Framework.Opportunities.Opportunity = Nothing

                                        If c.GetContacts(Nothing) Is Nothing = False Then
                                            If c.GetContacts(Nothing).Count > 0 Then
                                                contact = c.GetContacts(Nothing)(0)
                                            End If
                                        End If

                                        If c.GetOpportunities(Nothing, Nothing) Is Nothing = False Then
                                            If c.GetOpportunities(Nothing, Nothing).Count > 0 Then
                                                opp = c.GetOpportunities(Nothing, Nothing)(0)
                                            End If
                                        End If

                                        Dim data As Object = New DataSet
                                        data.Tables.Add(ds_RULES.Tables(0).Clone)
                                        For Each drRow As DataRow In ds_RULES.Tables(0).Select("", "OrderID")
                                            If drRow("Active") = True Then
                                                Math.CalculateMathRow(Me.gHostApplication, Me.gHostFramework, drRow, Nothing, Nothing, Nothing, contact, c, Nothing, opp, Nothing, ACTData.ACTTableName.TBL_COMPANY, Nothing, Me.Preferences)
                                            End If
                                        Next
                                    Catch ex As Exception
                                        Dim log = New System.IO.StreamWriter(Me.gStrPreferenceFolder & "MathLog.txt", True)
                                        log.WriteLine("Error - " & ex.Message & ": Math XML - " & System.IO.Path.GetFileName(xml) & ": company - " & c.Name)
                                        log.Close()
                                        log.Dispose()
                                    Finally
                                        Me.gStrEntityMath = strEntity
                                        intCurrent = intCurrent + 1
                                        Dim dbl As Decimal = (intCurrent / intTotal) * 100
                                        If Convert.ToDouble(dbl) > 100 Then
                                            dbl = 100
                                        End If
                                        If dbl < 2 Then
                                            dbl = 2
                                        End If
                                        Me.bgwMathFormulas.ReportProgress(Convert.ToInt32(dbl))
                                    End Try
                                Next
                            End If
                        ElseIf strEntity.ToUpper.StartsWith("GROUP") And Me.cboGroups.Enabled = True Then
                            If BGArgs.Group.ToUpper = "Current Lookup".ToUpper Or BGArgs.Group.ToUpper = "All Groups".ToUpper Then
                                Dim list As Act.Framework.Groups.GroupList = Nothing
                                If BGArgs.Group.ToUpper = "Current Lookup".ToUpper Then
                                    list = Me.gHostApplication.ApplicationState.CurrentGroupList
                                Else
                                    list = Me.gHostFramework.Groups.GetGroups(Nothing)
                                End If
                                intTotal = list.Count
                                For Each c As Act.Framework.Groups.Group In list
                                    ' Makes this group the application's current group before its
                                    ' formulas run.
                                    Me.gHostApplication.ApplicationState.CurrentGroup = c
                                    Try
                                        Dim contact As Act.Framework.Contacts.Contact = Nothing
                                        Dim opp As Act.Framework.Opportunities.Opportunity = Nothing

                                        If c.GetContacts(Nothing) Is Nothing = False Then
                                            If c.GetContacts(Nothing).Count > 0 Then
                                                contact = c.GetContacts(Nothing)(0)
                                            End If
                                        End If

                                        If c.GetOpportunities(Nothing, Nothing) Is Nothing = False Then
                                            If c.GetOpportunities(Nothing, Nothing).Count > 0 Then
                                                opp = c.GetOpportunities(Nothing, Nothing)(0)
                                            End If
                                        End If

                                        Dim data As Object = New DataSet
                                        data.Tables.Add(ds_RULES.Tables(0).Clone)
                                        For Each drRow As DataRow In ds_RULES.Tables(0).Select("", "OrderID")
                                            If drRow("Active") = True Then
                                                ' Groups are passed with TBL_CUSTOM, as in the
                                                ' worker version.
                                                Math.CalculateMathRow(Me.gHostApplication, Me.gHostFramework, drRow, Nothing, Nothing, Nothing, contact, Nothing, c, opp, Nothing, ACTData.ACTTableName.TBL_CUSTOM, Nothing, Me.Preferences)
                                            End If
                                        Next
                                    Catch ex As Exception
                                        Dim log = New System.IO.StreamWriter(Me.gStrPreferenceFolder & "MathLog.txt", True)
                                        log.WriteLine("Error - " & ex.Message & ": Math XML - " & System.IO.Path.GetFileName(xml) & ": group - " & c.Name)
                                        log.Close()
                                        log.Dispose()
                                    Finally
                                        Me.gStrEntityMath = strEntity
                                        intCurrent = intCurrent + 1
                                        Dim dbl As Decimal = (intCurrent / intTotal) * 100
                                        If Convert.ToDouble(dbl) > 100 Then
                                            dbl = 100
                                        End If
                                        If dbl < 2 Then
                                            dbl = 2
                                        End If
                                        Me.bgwMathFormulas.ReportProgress(Convert.ToInt32(dbl))
                                    End Try
                                Next
                            End If
                        ElseIf strEntity.ToUpper.StartsWith("OPPORTUNITY") And Me.cboOpportunities.Enabled = True Then
                            Dim list As Act.Framework.Opportunities.OpportunityList = Nothing
                            If BGArgs.Opp.ToUpper = "Current Lookup".ToUpper Or BGArgs.Opp.ToUpper = "All Opportunities".ToUpper Then
                                If BGArgs.Opp.ToUpper = "Current Lookup".ToUpper Then
                                    list = Me.gHostApplication.ApplicationState.CurrentOpportunities
                                Else
                                    list = Me.gHostFramework.Opportunities.GetOpportunities(Nothing)
                                End If
                                intTotal = list.Count
                                For Each c As Act.Framework.Opportunities.Opportunity In list
                                    ' Makes this opportunity the application's current opportunity
                                    ' before its formulas run.
                                    Me.gHostApplication.ApplicationState.CurrentOpportunity = c
                                    Try
                                        Dim contact As Act.Framework.Contacts.Contact = Nothing
                                        Dim comp As Act.Framework.Companies.Company = Nothing
                                        Dim group As Act.Framework.Groups.Group = Nothing

                                        If c.GetContacts(Nothing) Is Nothing = False Then
                                            If c.GetContacts(Nothing).Count > 0 Then
                                                contact = c.GetContacts(Nothing)(0)
                                            End If
                                        End If

                                        If c.GetCompanies(Nothing) Is Nothing = False Then
                                            If c.GetCompanies(Nothing).Count > 0 Then
                                                comp = c.GetCompanies(Nothing)(0)
                                            End If
                                        End If

                                        If c.GetGroups(Nothing) Is Nothing = False Then
                                            If c.GetGroups(Nothing).Count > 0 Then
                                                group = c.GetGroups(Nothing)(0)
                                            End If
                                        End If

                                        Dim data As Object = New DataSet
                                        data.Tables.Add(ds_RULES.Tables(0).Clone)
                                        For Each drRow As DataRow In ds_RULES.Tables(0).Select("", "OrderID")
                                            If drRow("Active") = True Then
                                                ' The opportunity goes in the opportunity slot,
                                                ' together with its first contact, company and
                                                ' group.
                                                Math.CalculateMathRow(Me.gHostApplication, Me.gHostFramework, drRow, Nothing, Nothing, Nothing, contact, comp, group, c, Nothing, ACTData.ACTTableName.TBL_CUSTOM, Nothing, Me.Preferences)
                                            End If
                                        Next
                                    Catch ex As Exception
                                        Dim log = New System.IO.StreamWriter(Me.gStrPreferenceFolder & "MathLog.txt", True)
                                        log.WriteLine("Error - " & ex.Message & ": Math XML - " & System.IO.Path.GetFileName(xml) & ": opportunity - " & c.Name)
                                        log.Close()
                                        log.Dispose()
                                    Finally
                                        Me.gStrEntityMath = strEntity
                                        intCurrent = intCurrent + 1
                                        Dim dbl As Decimal = (intCurrent / intTotal) * 100
                                        If Convert.ToDouble(dbl) > 100 Then
                                            dbl = 100
                                        End If
                                        If dbl < 2 Then
                                            dbl = 2
                                        End If
                                        Me.bgwMathFormulas.ReportProgress(Convert.ToInt32(dbl))
                                    End Try
                                Next
                            End If
                        Else
                            ' No current-record change happens in this branch. Custom records are
                            ' handed to each formula together with their manager instead.
                            If BGArgs.Tables.Contains(strEntity) And Me.grpCustom.Enabled = True Then
                                Dim customdesc As Act.Framework.CustomEntities.CustomEntityDescriptor = Nothing
                                customdesc = CustomSubEntity.GetCustomEntityDescriptor(Me.gHostFramework, strEntity)
                                Dim customemanager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex) = Me.gHostFramework.CustomEntities.GetSubEntityManager(Of CustomSubEntityGallanex)(customdesc)
                                ' Records are loaded from the current custom table only when
                                ' the caller passed no list. They are used for this folder only.
                                Dim customList As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex) = Me.gEntitytList
                                If customList Is Nothing Then
                                    customList = CustomSubEntity.GetEntityList(Of CustomSubEntityGallanex)(customemanager, Nothing, Nothing)
                                End If
                                ' intTotal counts every record in customList.
                                intTotal = customList.Count
                                ' The same drop-down-to-list mapping as in the worker version,
                                ' built once per custom folder before its records are walked.
                                Dim list As Act.Framework.Contacts.ContactList = Nothing
                                If BGArgs.Contact.ToUpper = "NONE" Then
                                    list = Nothing
                                ElseIf BGArgs.Contact.ToUpper = "Current Lookup".ToUpper Then
                                    list = Me.gHostFramework.CurrentLookupContactList
                                ElseIf BGArgs.Contact.ToUpper = "All Contacts".ToUpper Then
                                    list = Me.gHostFramework.Contacts.GetContacts(Nothing)
                                End If

                                Dim listCompany As Act.Framework.Companies.CompanyList = Nothing
                                If BGArgs.Company.ToUpper = "NONE" Then
                                    listCompany = Nothing
                                ElseIf BGArgs.Company.ToUpper = "Current Lookup".ToUpper Then
                                    listCompany = Me.gHostApplication.ApplicationState.CurrentCompanyList
                                    If listCompany Is Nothing Then
                                        listCompany = Me.gHostApplication.ApplicationState.CurrentCompanyDetailList
                                    End If
                                ElseIf BGArgs.Company.ToUpper = "All Companies".ToUpper Then
                                    listCompany = Me.gHostFramework.Companies.GetCompanies(Nothing)
                                End If

                                Dim listGroup As Act.Framework.Groups.GroupList = Nothing
                                If BGArgs.Group.ToUpper = "NONE" Then
                                    listGroup = Nothing
                                ElseIf BGArgs.Group.ToUpper = "Current Lookup".ToUpper Then
                                    listGroup = Me.gHostApplication.ApplicationState.CurrentGroupList
                                ElseIf BGArgs.Group.ToUpper = "All Groups".ToUpper Then
                                    listGroup = Me.gHostFramework.Groups.GetGroups(Nothing)
                                End If

                                Dim listOpportunity As Act.Framework.Opportunities.OpportunityList = Nothing
                                If BGArgs.Opp.ToUpper = "NONE" Then
                                    listOpportunity = Nothing
                                ElseIf BGArgs.Opp.ToUpper = "Current Lookup".ToUpper Then
                                    listOpportunity = Me.gHostApplication.ApplicationState.CurrentOpportunities
                                ElseIf BGArgs.Opp.ToUpper = "All Opportunities".ToUpper Then
                                    listOpportunity = Me.gHostFramework.Opportunities.GetOpportunities(Nothing)
                                End If


                                ' Records come from customList, so a preloaded list decides
                                ' which records run for every custom folder.
                                For Each c As CustomSubEntityGallanex In customList
                                    Try
                                        ' Skip on means only records with Completed reading False
                                        ' run, with no lookup filter and no per-formula Try.
                                        If BGArgs.Skip = True Then
                                            ' Completed is found by alias through this folder's
                                            ' manager. A True value skips every formula for the
                                            ' record, but the Finally still counts it.
                                            If CustomSubEntity.GetFieldDescriptorByAlias("Completed", customemanager).GetValue(c) = False Then
                                                Dim contact As Act.Framework.Contacts.Contact = Nothing
                                                Dim comp As Act.Framework.Companies.Company = Nothing
                                                Dim group As Act.Framework.Groups.Group = Nothing
                                                Dim opp As Act.Framework.Opportunities.Opportunity = Nothing

                                                If c.GetContacts(Nothing) Is Nothing = False Then
                                                    If c.GetContacts(Nothing).Count > 0 Then
                                                        contact = c.GetContacts(Nothing)(0)
                                                    End If
                                                End If

                                                If c.GetCompanies(Nothing) Is Nothing = False Then
                                                    If c.GetCompanies(Nothing).Count > 0 Then
                                                        comp = c.GetCompanies(Nothing)(0)
                                                    End If
                                                End If

                                                If c.GetGroups(Nothing) Is Nothing = False Then
                                                    If c.GetGroups(Nothing).Count > 0 Then
                                                        group = c.GetGroups(Nothing)(0)
                                                    End If
                                                End If

                                                If c.GetOpportunities(Nothing) Is Nothing = False Then
                                                    If c.GetOpportunities(Nothing).Count > 0 Then
                                                        opp = c.GetOpportunities(Nothing)(0)
                                                    End If
                                                End If

                                                Dim data As Object = New DataSet
                                                data.Tables.Add(ds_RULES.Tables(0).Clone)
                                                For Each drRow As DataRow In ds_RULES.Tables(0).Select("", "OrderID")
                                                    If drRow("Active") = True Then
                                                        Math.CalculateMathRow(Me.gHostApplication, Me.gHostFramework, drRow, c, customemanager, Nothing, contact, comp, group, opp, Nothing, ACTData.ACTTableName.TBL_CUSTOM, Nothing, Me.Preferences)
                                                    End If
                                                Next
                                            End If
                                        Else
                                            Dim contact As Act.Framework.Contacts.Contact = Nothing
                                            Dim comp As Act.Framework.Companies.Company = Nothing
                                            Dim group As Act.Framework.Groups.Group = Nothing
                                            Dim opp As Act.Framework.Opportunities.Opportunity = Nothing

                                            If c.GetContacts(Nothing) Is Nothing = False Then
                                                If c.GetContacts(Nothing).Count > 0 Then
                                                    contact = c.GetContacts(Nothing)(0)
                                                End If
                                            End If

                                            If c.GetCompanies(Nothing) Is Nothing = False Then
                                                If c.GetCompanies(Nothing).Count > 0 Then
                                                    comp = c.GetCompanies(Nothing)(0)
                                                End If
                                            End If

                                            If c.GetGroups(Nothing) Is Nothing = False Then
                                                If c.GetGroups(Nothing).Count > 0 Then
                                                    group = c.GetGroups(Nothing)(0)
                                                End If
                                            End If

                                            If c.GetOpportunities(Nothing) Is Nothing = False Then
                                                If c.GetOpportunities(Nothing).Count > 0 Then
                                                    opp = c.GetOpportunities(Nothing)(0)
                                                End If
                                            End If

                                            ' For example, when opened for TBL_CONTACT with
                                            ' contacts set to None and companies to All Companies,
                                            ' a record runs whenever its first company is found in
                                            ' that full company list.
                                            Dim blnRun As Boolean = False
                                            If Me.gTableName = ACTData.ACTTableName.TBL_CUSTOM Then
                                                blnRun = True
                                            Else
                                                If blnRun = False Then
                                                    If list Is Nothing = False Then
                                                        blnRun = list.Contains(contact)
                                                    End If
                                                End If
                                                If blnRun = False Then
                                                    If listCompany Is Nothing = False Then
                                                        blnRun = listCompany.Contains(comp)
                                                    End If
                                                End If
                                                If blnRun = False Then
                                                    If listGroup Is Nothing = False Then
                                                        blnRun = listGroup.Contains(group)
                                                    End If
                                                End If
                                                If blnRun = False Then
                                                    If listOpportunity Is Nothing = False Then
                                                        blnRun = listOpportunity.Contains(opp)
                                                    End If
                                                End If
                                            End If
                                            ' Filtered-out records run no formulas but are still
                                            ' counted by the Finally below.
                                            If blnRun = True Then
                                                Dim data As Object = New DataSet
                                                data.Tables.Add(ds_RULES.Tables(0).Clone)
                                                For Each drRow As DataRow In ds_RULES.Tables(0).Select("", "OrderID")
                                                    If drRow("Active") = True Then
                                                        ' A failing formula is logged here, and the
                                                        ' remaining formulas for the same record still run.
                                                        Try
                                                            Math.CalculateMathRow(Me.gHostApplication, Me.gHostFramework, drRow, c, customemanager, Nothing, contact, comp, group, opp, Nothing, ACTData.ACTTableName.TBL_CUSTOM, Nothing, Me.Preferences)
                                                        Catch ex As Exception
                                                            Dim strError As String = ""
                                                            Dim log = New System.IO.StreamWriter(Me.gStrPreferenceFolder & "MathLog.txt", True)
                                                            ' The file name and folder name in the log line
                                                            ' identify which formula file failed.
                                                            log.WriteLine("Error - " & ex.Message & ": Math XML - " & System.IO.Path.GetFileName(xml) & ": " & strEntity & " - " & intCurrent)
                                                            log.Close()
                                                            log.Dispose()
                                                        End Try
                                                        intCurrent = intCurrent + 1
                                                        Dim dbl As Decimal = (intCurrent / intTotal) * 100
                                                        If Convert.ToDouble(dbl) > 100 Then
                                                            dbl = 100
                                                        End If
                                                        If dbl < 2 Then
                                                            dbl = 2
                                                        End If
                                                        Me.bgwMathFormulas.ReportProgress(Convert.ToInt32(dbl))
                                                    End If
                                                Next
                                            End If
                                        End If
                                    Catch ex As Exception
                                        ' Logs failures from the Skip path and from reading the
                                        ' record's links, then moves on to the next record.
                                        Dim log = New System.IO.StreamWriter(Me.gStrPreferenceFolder & "MathLog.txt", True)
                                        log.WriteLine("Error - " & ex.Message & ": Math XML - " & System.IO.Path.GetFileName(xml) & ": " & strEntity & " - " & intCurrent)
                                        log.Close()
                                        log.Dispose()
                                    Finally
                                        ' Keeps the label's folder name current and advances
                                        ' progress once per record, whatever happened above.
                                        Me.gStrEntityMath = strEntity
                                        intCurrent = intCurrent + 1
                                        Dim dbl As Decimal = (intCurrent / intTotal) * 100
                                        If Convert.ToDouble(dbl) > 100 Then
                                            dbl = 100
                                        End If
                                        If dbl < 2 Then
                                            dbl = 2
                                        End If
                                        Me.bgwMathFormulas.ReportProgress(Convert.ToInt32(dbl))
                                    End Try
                                Next
                            End If
                            ' Resets the counter and bar after each custom-branch folder. Built-in
                            ' folders keep counting from where the previous file left off.
                            intCurrent = 0
                            bgwMathFormulas.ReportProgress(0)
                        End If
                    End If
                Next
            Next
        Catch ex As Exception
            ' The message is shown on the calling thread, and btnRunMathForumals_Click still shows
            ' its completion message afterwards.
            MessageBox.Show("ERROR: " & ex.Message, "Math", MessageBoxButtons.OK)
        End Try
    End Sub
#End Region
End Class
