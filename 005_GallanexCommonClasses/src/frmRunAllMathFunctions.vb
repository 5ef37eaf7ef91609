' Runs every stored math formula file against chosen sets of CRM records. The constructors note
' which table opened the form and enable only its selectors. Load fills the custom-table list, and
' each combo change goes through UpdateUI to decide whether Run is allowed. Run copies the choices
' into a BGArgs and calls MathFormulas_DoWork inline. That method walks the formula folders, picks
' one pass per file by folder name, and hands each active formula row, with a record and its first
' related entities, to Math.CalculateMathRow. Failures are counted and appended to MathLog.txt,
' and progress reaches the ProgressChanged handler through bgwMathFormulas.ReportProgress, with
' the folder name shared in gStrEntityMath.
Option Strict Off
Option Explicit On
Imports Act.Framework.CustomEntities
Imports System.Data.OleDb
Imports Act.UI
Imports Act.Framework.Companies
Imports Act.Platform.Utility
Imports System.IO
Imports Act.Shared
Imports Gallanex.Common.Utilities
Public NotInheritable Class frmRunAllMathFunctions
    ''' <summary>
    ''' Holds the host application. Before each record runs, the passes make it the host's current
    ''' contact, company, group or opportunity through ApplicationState. The company, group and
    ''' opportunity Current Lookup scopes also read their lists from it.
    ''' </summary>
    Dim gHostApplication As ActApplication
    ''' <summary>
    ''' Gives data access to the contact, company, group, opportunity and custom record lists. It
    ''' also supplies the workgroup path that holds the formula folders and the opportunity product
    ''' manager used by the product formulas.
    ''' </summary>
    Dim gHostFramework As Act.Framework.ActFramework
    ''' <summary>
    ''' Manager for the "Policies" custom table, set in both constructors. In this form only
    ''' MakePolicy creates records through it.
    ''' </summary>
    Dim PolicyEntityManager As CustomEntityManager(Of CustomSubEntityGallanex)
    ''' <summary>
    ''' The table the form was opened for. It decides which selectors the constructors enable and
    ''' whether UpdateUI allows a run while every combo is at None. It also decides whether every
    ''' record qualifies in the custom pass without consulting the chosen lists.
    ''' </summary>
    Dim gTableName As ACTData.ACTTableName
    ''' <summary>
    ''' Written in each pass's Finally block just before ReportProgress and read by the
    ''' ProgressChanged handler, so the label shows the folder of the record that has just finished.
    ''' </summary>
    Dim gStrEntityMath As String
    ''' <summary>
    ''' Supplies the product formula set through GetMathFunctionsDataSet when Update Products is
    ''' checked. Every other formula set is read from the XML files in the folders.
    ''' </summary>
    Dim Preferences As Preferences_Impact
    ''' <summary>
    ''' Ends in a backslash, so every place that opens the log appends "MathLog.txt" straight onto
    ''' it. Load creates the folder if it is missing.
    ''' </summary>
    Dim gStrPreferenceFolder As String = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\\Gallanex Impact V11\"
    ''' <summary>
    ''' Set only by the first constructor. When it is present it replaces the per-table record fetch
    ''' in the custom pass, so every custom folder that runs walks this same list, whatever table
    ''' the folder names.
    ''' </summary>
    Dim gEntitytList As CustomEntityList(Of CustomSubEntityGallanex)

    ''' <summary>
    ''' Opens the dialog with a ready list of custom records, while the other overload leaves the
    ''' list Nothing. Both overloads repeat the same enabling steps, so any change to which
    ''' selectors a table unlocks has to be made in each of them.
    ''' </summary>
    Public Sub New(ByVal HostApplication As Act.UI.ActApplication,
                   ByVal HostFramework As Act.Framework.ActFramework,
                   ByVal TableName As ACTData.ACTTableName,
                   ByVal Preferences As Preferences_Impact,
                   ByVal entityList As CustomEntityList(Of CustomSubEntityGallanex))

        ' This call is required by the designer.
        InitializeComponent()
        gHostApplication = HostApplication
        gHostFramework = HostFramework
        gTableName = TableName
        Me.Preferences = Preferences
        gEntitytList = entityList
        ' The designer leaves every selector disabled. Only the ones for the calling table are
        ' enabled here. NONE, or any table not listed, enables all of them.
        If gTableName = ACTData.ACTTableName.NONE Then
            cboContact.Enabled = True
            cboCompanies.Enabled = True
            cboGroups.Enabled = True
            cboOpportunities.Enabled = True
            grpCustom.Enabled = True
        Else
            ' With TBL_CONTACT, for example, only cboContact is enabled. The company, group,
            ' opportunity and custom folders then all fail their Enabled tests in
            ' MathFormulas_DoWork, even when formula files exist for them.
            Select Case gTableName
                Case ACTData.ACTTableName.TBL_CONTACT
                    cboContact.Enabled = True
                Case ACTData.ACTTableName.TBL_COMPANY
                    cboCompanies.Enabled = True
                Case ACTData.ACTTableName.TBL_GROUP
                    cboGroups.Enabled = True
                Case ACTData.ACTTableName.TBL_OPPORTUNITY
                    cboOpportunities.Enabled = True
                Case ACTData.ACTTableName.TBL_CUSTOM
                    grpCustom.Enabled = True
                Case Else
                    cboContact.Enabled = True
                    cboCompanies.Enabled = True
                    cboGroups.Enabled = True
                    cboOpportunities.Enabled = True
                    grpCustom.Enabled = True
            End Select
        End If
        ' This is the entity manager for the "Policies" custom table.
        PolicyEntityManager = CustomSubEntity.GetEntityManager(gHostApplication.ActFramework, "Policies")
    End Sub
    ''' <summary>
    ''' This overload takes no entity list. The custom-table pass then loads the list itself from
    ''' the table's entity manager.
    ''' </summary>
    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework,
                   ByVal TableName As ACTData.ACTTableName, ByVal Preferences As Preferences_Impact)

        ' This call is required by the designer.
        InitializeComponent()
        gHostApplication = HostApplication
        gHostFramework = HostFramework
        gTableName = TableName
        Me.Preferences = Preferences
        ' Kept identical to the enabling block in the other constructor.
        If gTableName = ACTData.ACTTableName.NONE Then
            cboContact.Enabled = True
            cboCompanies.Enabled = True
            cboGroups.Enabled = True
            cboOpportunities.Enabled = True
            grpCustom.Enabled = True
        Else
            Select Case gTableName
                Case ACTData.ACTTableName.TBL_CONTACT
                    cboContact.Enabled = True
                Case ACTData.ACTTableName.TBL_COMPANY
                    cboCompanies.Enabled = True
                Case ACTData.ACTTableName.TBL_GROUP
                    cboGroups.Enabled = True
                Case ACTData.ACTTableName.TBL_OPPORTUNITY
                    cboOpportunities.Enabled = True
                Case ACTData.ACTTableName.TBL_CUSTOM
                    grpCustom.Enabled = True
                Case Else
                    cboContact.Enabled = True
                    cboCompanies.Enabled = True
                    cboGroups.Enabled = True
                    cboOpportunities.Enabled = True
                    grpCustom.Enabled = True
            End Select
        End If
        ' Built the same way as in the first overload, so MakePolicy has its manager whichever
        ' constructor created the form.
        PolicyEntityManager = CustomSubEntity.GetEntityManager(gHostApplication.ActFramework, "Policies")

    End Sub
    ''' <summary>
    ''' Runs when the form first shows. An exception anywhere in it is passed to LogError.Write and
    ''' skips the rest of the setup. A failure while reading the descriptors, for instance, leaves
    ''' the combos at None but the custom list only partly filled.
    ''' </summary>
    Private Sub frmAboutBox_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Try
            ' The folder must exist before the log file is written into it.
            If Not Directory.Exists(gStrPreferenceFolder) Then
                Directory.CreateDirectory(gStrPreferenceFolder)
            End If
            ' Index 2 is "None" in every combo, so nothing is selected at first. UpdateUI then
            ' leaves the run button disabled.
            cboContact.SelectedIndex = 2
            cboCompanies.SelectedIndex = 2
            cboGroups.SelectedIndex = 2
            cboOpportunities.SelectedIndex = 2
            ' Runs after all four combos are set. With all of them at None it disables Run unless
            ' the form was opened for a custom table. Each SelectedIndex change also raises that
            ' combo's SelectedIndexChanged handler, which calls UpdateUI as well.
            UpdateUI()

            ' Only custom sub-entity descriptors are read, and the list box keeps the order in
            ' which the framework returns them.
            Dim cds As CustomEntityDescriptor() = gHostFramework.CustomEntities.GetCustomSubEntities

            For Each cd As CustomEntityDescriptor In cds
                Dim ename As String = cd.Name.ToString
                ename = cd.Name.ToString()
                ' With no Option Compare statement, Select Case compares strings case-sensitively.
                ' A descriptor whose name differs from one of the four below only in letter case
                ' is therefore still added to the list.
                Select Case ename
                    ' These sub-entities are kept out of the custom-table list, so their formula
                    ' folders are never run.
                    Case "TOOLKITEXTENDED_OPPORTUN"
                        'Do nothing
                    Case "GALLANEX_RELATION"
                        'Do nothing
                    Case "TOOLKITEXTENDED_ACTIVITY"
                        'Do nothing
                    Case "TOOLKITEXTENDED_ACTV"
                        'Do nothing
                    Case Else
                        ' The list item text is the descriptor name, and a formula folder must
                        ' carry exactly that name.
                        lbCustomTables.Items.Add(cd.Name.ToString())
                End Select
            Next
        Catch ex As Exception
            LogError.Write(ex, "frmAboutBox:Load")
        End Try

    End Sub
    ''' <summary>
    ''' Disables Run and shows the bar before the pass, then hands the button back to UpdateUI
    ''' afterwards. The work runs inline, so this handler returns only once every folder has been
    ''' processed or the run has ended early.
    ''' </summary>
    Private Sub btnRunMathForumals_Click(sender As Object, e As EventArgs) Handles btnRunMathForumals.Click
        pbImport.Visible = True
        lblEntityMath.Visible = True
        btnRunMathForumals.Enabled = False
        ' DoEvents lets the bar and label paint before the long synchronous run starts.
        Application.DoEvents()

        ' The combo texts and selected table names are copied here, which fixes the scope of the
        ' run at this moment. chkUpdateProducts and the selectors' Enabled flags are read live
        ' inside MathFormulas_DoWork instead.
        Dim args As New BGArgs
        args.Contact = cboContact.Text
        args.Company = cboCompanies.Text
        args.Group = cboGroups.Text
        args.Opp = cboOpportunities.Text
        ' Custom tables are passed by name and later compared with the formula folder names.
        For Each item As String In lbCustomTables.SelectedItems
            args.AddTableItem(item)
        Next
        ' Only the custom-table pass reads Skip. The contact, company, group and opportunity
        ' passes ignore it.
        args.Skip = cbxSkipCompleted.Checked
        ' The run is a direct call on the UI thread, not through the background worker. DoEvents
        ' calls inside it let the labels and bar repaint between records.
        MathFormulas_DoWork(args)
        ' btnCancel has DialogResult Cancel, so after a run it closes the dialog. The caption is
        ' changed to match.
        btnCancel.Text = "Close"
        ' The run button was disabled above, and UpdateUI turns it back on according to the
        ' current selections.
        UpdateUI()
        ' The message is shown however the run ended. That includes after Exit Sub in the
        ' opportunity pass and after the outer handler has already shown an error.
        MessageBox.Show("Run all math functions complete.")
    End Sub
    ''' <summary>
    ''' Walks every contact field descriptor and returns the first whose display name equals
    ''' fieldname once both are upper-cased, or Nothing when none does. For example, "contact id2"
    ''' matches a field displayed as "Contact ID2". MakeContact and MakePolicy call GetValue on the
    ''' result at once, so a Nothing return makes that call throw, and their empty Catch turns it
    ''' into a False result.
    ''' </summary>
    Private Function GetFieldDescriptor(ByVal fieldname As String) As Act.Framework.Contacts.ContactFieldDescriptor
        Try
            For Each fd As Act.Framework.Contacts.ContactFieldDescriptor In gHostFramework.Contacts.GetFieldDescriptors()
                If fieldname.ToUpper = fd.DisplayName.ToUpper Then
                    Return fd
                End If
            Next
        Catch ex As Exception
            Throw ex
        End Try
        Return Nothing
    End Function
    ''' <summary>
    ''' Copies one numbered set of person fields held on contact c into a contact of its own. It
    ''' reads the first and last name, ID, phone, extension, e-mail and birthday fields for
    ''' strNumber and searches for a contact with that first and last name. Only when none is found
    ''' does it create one, link it to cCompany and blank the numbered fields on c. With strNumber
    ''' "2" it reads fields such as "First Name 2" and "ID Phone 2 Extension".
    ''' </summary>
    Private Function MakeContact(ByVal c As Act.Framework.Contacts.Contact, ByVal strNumber As String, ByVal cCompany As Act.Framework.Companies.Company) As Boolean
        ' Stays False if any step throws. It becomes True once the search, and any creation,
        ' finish. A search that finds a match creates nothing and still returns True.
        MakeContact = False
        Try
            Dim fldFirstName1 As Act.Framework.Contacts.ContactFieldDescriptor = Nothing
            fldFirstName1 = Contacts.GetContactFieldDescriptorByANY("First Name " & strNumber, gHostApplication.ActFramework)
            Dim strFirstName1 As String = String.Empty
            strFirstName1 = fldFirstName1.GetValue(c)
            Dim fldLastName1 As Act.Framework.Contacts.ContactFieldDescriptor = Nothing
            fldLastName1 = Contacts.GetContactFieldDescriptorByANY("Last Name " & strNumber, gHostApplication.ActFramework)
            Dim strLastName1 As String = String.Empty
            strLastName1 = fldLastName1.GetValue(c)
            Dim fldIDStatus1 As Act.Framework.Contacts.ContactFieldDescriptor = Nothing
            fldIDStatus1 = GetFieldDescriptor("Contact ID" & strNumber)
            Dim strIDStatus1 As String = String.Empty
            strIDStatus1 = fldIDStatus1.GetValue(c)
            Dim fldPhone1 As Act.Framework.Contacts.ContactFieldDescriptor = Nothing
            fldPhone1 = Contacts.GetContactFieldDescriptorByANY("ID Phone " & strNumber & " Phone", gHostApplication.ActFramework)
            Dim strPhone1 As String = String.Empty
            strPhone1 = fldPhone1.GetValue(c)
            Dim fldExt1 As Act.Framework.Contacts.ContactFieldDescriptor = Nothing
            fldExt1 = Contacts.GetContactFieldDescriptorByANY("ID Phone " & strNumber & " Extension", gHostApplication.ActFramework)
            Dim strExt1 As String = String.Empty
            strExt1 = fldExt1.GetValue(c)
            Dim fldEmail1 As Act.Framework.Contacts.ContactFieldDescriptor = Nothing
            fldEmail1 = Contacts.GetContactFieldDescriptorByANY("ID Email " & strNumber, gHostApplication.ActFramework)
            Dim strEmail1 As String = String.Empty
            strEmail1 = fldEmail1.GetValue(c)
            Dim fldBirthDate1 As Act.Framework.Contacts.ContactFieldDescriptor = Nothing
            fldBirthDate1 = Contacts.GetContactFieldDescriptorByANY("Birthday " & strNumber, gHostApplication.ActFramework)
            Dim strBirthDate1 As String = String.Empty
            strBirthDate1 = fldBirthDate1.GetValue(c)

            'find the contact with the name
            Dim lc As Act.Framework.Lookups.ContactLookup
            Dim cs As Act.Framework.Contacts.ContactList
            Dim fldFirstName As Act.Framework.Contacts.ContactFieldDescriptor = Nothing
            fldFirstName = Contacts.GetContactFieldDescriptorByANY("First Name", gHostApplication.ActFramework)
            Dim fldLastName As Act.Framework.Contacts.ContactFieldDescriptor = Nothing
            fldLastName = Contacts.GetContactFieldDescriptorByANY("Last Name", gHostApplication.ActFramework)
            Dim oper As Act.Framework.Lookups.OperatorEnum = 1
            Dim ccFirstname As Act.Framework.Lookups.CriteriaColumn
            ccFirstname = gHostApplication.ActFramework.Lookups.GetCriteriaColumn(fldFirstName)
            Dim ccLastname As Act.Framework.Lookups.CriteriaColumn
            ccLastname = gHostApplication.ActFramework.Lookups.GetCriteriaColumn(fldLastName)

            ' An array bound of 1 gives two criteria, indices 0 and 1. First name is joined by And
            ' to last name, and the second criterion carries End as the final one. Both search
            ' values are trimmed before matching.
            Dim cts(1) As Act.Framework.Lookups.Criteria
            cts(0) = New Act.Framework.Lookups.Criteria(Act.Framework.Lookups.LogicalOperator.And, Nothing, Nothing, ccFirstname, oper, strFirstName1.Trim())
            cts(1) = New Act.Framework.Lookups.Criteria(Act.Framework.Lookups.LogicalOperator.End, Nothing, Nothing, ccLastname, oper, strLastName1.Trim())

            ' GetContacts(Nothing) on the resulting lookup returns every match, and only its Count
            ' decides whether a new contact is made.
            lc = gHostApplication.ActFramework.Lookups.LookupContactsReplace(cts, True, True)
            cs = lc.GetContacts(Nothing)
            If cs.Count = 0 Then
                ' The full name passed to SetNameParts is the first and last name joined by one
                ' space, so "A" and "B" give "A B", with an empty middle part.
                Dim newc As Act.Framework.Contacts.Contact = gHostFramework.Contacts.CreateContact
                'create the contact
                newc.ContactFields.SetNameParts(strFirstName1 & " " & strLastName1, strFirstName1, "", strLastName1)
                'add contact id
                Dim fldIDStatus As Act.Framework.Contacts.ContactFieldDescriptor = Nothing
                fldIDStatus = Contacts.GetContactFieldDescriptorByANY("ID/Status", gHostApplication.ActFramework)
                fldIDStatus.SetValue(newc, strIDStatus1)

                'add phone
                Dim fldPhone As Act.Framework.Contacts.ContactFieldDescriptor = Nothing
                fldPhone = Contacts.GetContactFieldDescriptorByANY("Phone", gHostApplication.ActFramework)
                fldPhone.SetValue(newc, strPhone1)

                'add ext
                Dim fldExt As Act.Framework.Contacts.ContactFieldDescriptor = Nothing
                fldExt = Contacts.GetContactFieldDescriptorByANY("Extension", gHostApplication.ActFramework)
                fldExt.SetValue(newc, strExt1)

                'add email
                Dim fldEmail As Act.Framework.Contacts.ContactFieldDescriptor = Nothing
                fldEmail = Contacts.GetContactFieldDescriptorByANY("E-mail", gHostApplication.ActFramework)
                fldEmail.SetValue(newc, strEmail1)

                'add birthdate
                Dim fldBirthDate As Act.Framework.Contacts.ContactFieldDescriptor = Nothing
                fldBirthDate = Contacts.GetContactFieldDescriptorByANY("Birth Date", gHostApplication.ActFramework)
                ' The birth date is written only when the source text is not empty. Text that
                ' Convert.ToDateTime cannot parse throws here, before newc.Update. The function
                ' then returns False without blanking any source field.
                If Not String.IsNullOrEmpty(strBirthDate1) Then
                    fldBirthDate.SetValue(newc, Convert.ToDateTime(strBirthDate1))
                End If

                newc.SetCompanyLink(cCompany)

                ' The new contact is saved before the source fields are blanked, so a failure
                ' while blanking leaves the data present in both records rather than removed from
                ' both.
                newc.Update()

                'remove the contact info from the Policy table
                fldFirstName1.SetValue(c, "")
                fldLastName1.SetValue(c, "")
                fldIDStatus1.SetValue(c, "")
                fldPhone1.SetValue(c, "")
                fldExt1.SetValue(c, "")
                fldEmail1.SetValue(c, "")
                fldBirthDate1.SetValue(c, "")
                ' The blanked numbered fields on c are written back in this single update, after
                ' all seven have been set to empty strings.
                c.Update()
            End If

            MakeContact = True
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Creates one policy for company com from two contact fields on con, named by display name in
    ''' ExpDate1 and ExpDate2 and found through GetFieldDescriptor. When the first value is Nothing
    ''' and the second is not, the first is built from the second. A policy is created only when
    ''' both values are present. True is returned only after p.Update succeeds.
    ''' </summary>
    Private Function MakePolicy(ByVal com As Act.Framework.Companies.Company, ByVal con As Act.Framework.Contacts.Contact, _
                                ByVal ExpDate1 As String, ByVal ExpDate2 As String, ByVal strType As String) As Boolean
        MakePolicy = False
        Try
            Dim fldExpDate1 As Act.Framework.Contacts.ContactFieldDescriptor = Nothing
            fldExpDate1 = GetFieldDescriptor(ExpDate1)
            Dim strExpDate1 As String = String.Empty
            strExpDate1 = fldExpDate1.GetValue(con)

            Dim fldExpDate2 As Act.Framework.Contacts.ContactFieldDescriptor = Nothing
            fldExpDate2 = GetFieldDescriptor(ExpDate2)
            Dim strExpDate2 As String = String.Empty
            strExpDate2 = fldExpDate2.GetValue(con)
            ' An empty string is not Nothing, so an empty first field is kept as it is. Only a
            ' Nothing value gets the substitution.
            If strExpDate1 Is Nothing And strExpDate2 IsNot Nothing Then
                strExpDate1 = strExpDate2 & "/12" 'In case the user forgot the date. We cannot use 12/31, due to its errors.
            End If
            'create the policy and attach back to the office
            If strExpDate1 IsNot Nothing And strExpDate2 IsNot Nothing Then
                Dim p As CustomSubEntityGallanex = Nothing
                p = PolicyEntityManager.CreateCustomEntity
                ' The policy is linked to its company through a one-item company list built from
                ' com.
                p.SetCompanies(gHostApplication.ActFramework.Companies.GetCompanyAsCompanyList(com))
                ' Convert.ToDateTime throws on text it cannot parse, including an empty string.
                ' That happens after CreateCustomEntity but before p.Update, and the function then
                ' returns False.
                CustomSubEntity.GetFieldDescriptorByANYString("Expirationdate", PolicyEntityManager).SetValue(p, Convert.ToDateTime(strExpDate1))
                CustomSubEntity.GetFieldDescriptorByANYString("Type", PolicyEntityManager).SetValue(p, strType)

                p.Update()
                MakePolicy = True
            End If
        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' gStrEntityMath is set just before each per-record report, so the label names the folder
    ''' being processed.
    ''' </summary>
    Private Sub bgwMathFormulas_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwMathFormulas.ProgressChanged
        ' e.ProgressPercentage is the Integer handed to ReportProgress. Every caller passes 0, the
        ' floor of 2, or a percentage already clamped to 100, so the bar is never given a value
        ' above its maximum.
        lblEntityMath.Text = "Running math for " & gStrEntityMath & "..."
        pbImport.Value = e.ProgressPercentage
    End Sub
    ''' <summary>
    ''' Hides the bar and label and re-enables Run. It is tied to the worker's completion event, so
    ''' it runs only when bgwMathFormulas finishes a RunWorkerAsync call.
    ''' </summary>
    Private Sub bgwMathFormulas_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwMathFormulas.RunWorkerCompleted
        MessageBox.Show("Run all math functions complete.")
        pbImport.Visible = False
        lblEntityMath.Visible = False
        btnRunMathForumals.Enabled = True
        Application.DoEvents()
    End Sub
    ''' <summary>
    ''' Runs the whole formula pass synchronously on the calling thread. For each formula file it
    ''' reads the XML into myData1, takes the table name from the folder and enters exactly one
    ''' pass: contacts, companies, groups, opportunities with optional products, or a custom table.
    ''' The counters i and j are shared by all passes. Each pass resets j to 0, sets i to its record
    ''' count and advances j once per record in its Finally block.
    ''' </summary>
    Private Sub MathFormulas_DoWork(args As BGArgs)
        ' Each subfolder of Gallanex\Toolkit under the workgroup path holds the formula files for
        ' one table. The list is read inside the Try below, so a missing Toolkit folder is reported
        ' there.
        Dim Directories As String() = Nothing

        Dim m As BGArgs = args
        ' i is the divisor for every progress percentage and j the number of finished records in
        ' the current pass. Both are locals of this call.
        Dim i As Integer = 0
        Dim j As Integer = 0
        j = Convert.ToInt32(Convert.ToDecimal("0"))
        ' Cursor.Current lasts only until Windows Forms resets the cursor, so the product loop
        ' sets it again after each formula row and after each product.
        Cursor.Current = Cursors.WaitCursor
        ' The log is cleared at the start, so it holds only this run's errors. If the delete
        ' fails, the failure is ignored and new entries are appended after the old ones.
        If IO.File.Exists(gStrPreferenceFolder & "MathLog.txt") Then
            Try
                IO.File.Delete(gStrPreferenceFolder & "MathLog.txt")
            Catch ex As Exception

            End Try

        End If

        ' Any exception not caught per record stops all remaining folders and shows one message.
        ' This includes an unreadable XML file or a file with no tables.
        Try
            Dim CountErrors As Integer = 0
            ' GetDirectories returns only the direct subfolders of the Toolkit folder, in no
            ' guaranteed order. The passes therefore run in whatever order the file system lists
            ' them, and a formula in one folder cannot count on another folder having run first.
            Directories = Directory.GetDirectories(gHostFramework.SupplementalFileManager.Workgroup.Path.ToString() & "\Gallanex\Toolkit\")

            For Each direct As String In Directories
                ' A folder may hold several files whose names end in "MathFunctions.xml". Each one
                ' is read and run as a separate pass over the same records.
                Dim files As String() = Directory.GetFiles(direct, "*MathFunctions.xml")
                For Each fileCustom As String In files
                    ' The bar drops to 0 for each formula file. gStrEntityMath is not yet set for
                    ' this file, so the label still names the previous folder.
                    bgwMathFormulas.ReportProgress(0)
                    Dim myData1 As New DataSet
                    ' Without an inline schema ReadXml infers string columns, so the OrderID sort
                    ' below is textual and "10" comes before "2". The rows also need an Active
                    ' column, and the name column that the opportunity, product and custom error
                    ' lines read.
                    myData1.ReadXml(fileCustom)
                    Dim strTable As String = String.Empty
                    Dim di As New DirectoryInfo(direct)
                    ' Only the folder's own name counts, not its path. After upper-casing,
                    ' "Contacts" and "contact_2" both start the contact pass. "Companies" does not
                    ' start with "COMPANY" and falls to the custom-table branch, and so does
                    ' "Opportunities".
                    strTable = di.Name

                    ' The folder name prefix picks the entity type. A name matching none of
                    ' CONTACT, COMPANY, GROUP or OPPORTUNITY is treated as a custom table. The
                    ' Enabled test applies the table restriction set in the constructor.
                    If strTable.ToUpper.StartsWith("CONTACT") And cboContact.Enabled Then
                        ' A folder whose prefix matches but whose selector is disabled leaves this
                        ' branch and drops down the ElseIf chain to the custom branch. There it
                        ' runs only if a selected custom table has the same name and grpCustom is
                        ' enabled. A formula table with no rows skips the pass and leaves the
                        ' status and progress untouched.
                        If myData1.Tables(0).Rows.Count > 0 Then
                            lblStatus.Text = "Status: Contacts"
                            j = 0
                            Application.DoEvents()
                            ' Any other scope text, including "None", leaves this pass without
                            ' touching a contact.
                            If m.Contact.ToUpper = "Current Lookup".ToUpper Or m.Contact.ToUpper = "All Contacts".ToUpper Then
                                Dim cs As Act.Framework.Contacts.ContactList = Nothing
                                If m.Contact.ToUpper = "Current Lookup".ToUpper Then
                                    cs = gHostFramework.CurrentLookupContactList
                                ElseIf m.Contact.ToUpper = "All Contacts".ToUpper Then
                                    cs = gHostFramework.Contacts.GetContacts(Nothing)
                                End If
                                i = cs.Count
                                For Each c As Act.Framework.Contacts.Contact In cs
                                    ' Each record is made the host's current contact before its
                                    ' formulas run.
                                    gHostApplication.ApplicationState.CurrentContact = c
                                    ' One Try wraps the whole formula loop, so the first failing
                                    ' formula abandons the remaining formulas for this contact and
                                    ' writes a single log line. The opportunity and custom passes
                                    ' instead catch each formula row separately.
                                    Try
                                        'check math
                                        Dim cp As Act.Framework.Opportunities.Opportunity = Nothing
                                        Dim cm As Act.Framework.Companies.Company = Nothing
                                        If c.GetOpportunities(Nothing, Nothing) IsNot Nothing Then
                                            If c.GetOpportunities(Nothing, Nothing).Count > 0 Then
                                                ' Only the first linked opportunity is passed to the
                                                ' formulas, and any others are ignored. The same
                                                ' first-item rule applies to every related entity
                                                ' below.
                                                cp = c.GetOpportunities(Nothing, Nothing)(0)
                                            End If
                                        End If
                                        If c.CompanyID.ToString <> "00000000-0000-0000-0000-000000000000" Then
                                            cm = Companies.GetCompanyByGuid(gHostFramework, c.CompanyID)
                                        End If
                                        Dim da As Object = New System.Data.DataSet
                                        da.Tables.Add(myData1.Tables(0).clone)
                                        ' Formulas run in ascending OrderID order, and rows whose
                                        ' Active column is not True are skipped. Only the first
                                        ' table of the formula file is used.
                                        For Each R As System.Data.DataRow In myData1.Tables(0).Select("", "OrderID")
                                            If R("Active") = True Then
                                                ' In every call in this form, slots seven to ten
                                                ' hold a contact, company, group and opportunity, in
                                                ' that order, or Nothing. The record being processed
                                                ' takes the slot of its own type, and the table enum
                                                ' names the pass. Here the contact sits in the
                                                ' contact slot, its company in the company slot and
                                                ' its first opportunity in the opportunity slot.
                                                Math.CalculateMathRow(gHostApplication, gHostFramework, R, Nothing, Nothing, Nothing, c, cm, Nothing, cp, Nothing, ACTData.ACTTableName.TBL_CONTACT, Nothing)
                                            End If
                                        Next
                                    Catch ex As Exception
                                        CountErrors += 1
                                        ' The append flag creates the file if it does not exist.
                                        ' Each entry opens and closes the file, so lines already
                                        ' written survive if the run stops.
                                        Dim fs1 As New StreamWriter(gStrPreferenceFolder & "MathLog.txt", True)
                                        fs1.WriteLine("Error - " & ex.Message & ": Math XML - " & IO.Path.GetFileName(fileCustom) & ": contact - " & c.FullName)
                                        fs1.Close()
                                        fs1.Dispose()
                                    Finally
                                        ' This block also runs when a formula failed, so a failing
                                        ' record still advances j and the bar.
                                        gStrEntityMath = strTable
                                        j += 1
                                        ' "/" on two Integers is floating division in Visual
                                        ' Basic, so j = 3 and i = 250 give 1.2, not 0. The floor
                                        ' of 2 shows some fill from the first record. The cap of
                                        ' 100 is needed because ProgressBar.Value throws outside
                                        ' its 0 to 100 range. When the list is empty the loop body
                                        ' never runs, so i = 0 never reaches this division.
                                        Dim pD As Decimal = New Decimal(j / i * 100)
                                        If pD > 100 Then
                                            pD = New Decimal(100)
                                        End If
                                        If pD < 2 Then
                                            pD = New Decimal(2)
                                        End If
                                        ' ReportProgress takes an Integer, and with Option Strict
                                        ' Off the Decimal is converted with rounding half to even.
                                        ' So 50.5 is reported as 50 and 33.33 as 33.
                                        bgwMathFormulas.ReportProgress(pD)
                                    End Try
                                Next
                            End If
                        End If

                    ElseIf strTable.ToUpper.StartsWith("COMPANY") And cboCompanies.Enabled Then
                        If myData1.Tables(0).Rows.Count > 0 Then
                            lblStatus.Text = "Status: Companies"
                            j = 0
                            Application.DoEvents()
                            If m.Company.ToUpper = "Current Lookup".ToUpper Or m.Company.ToUpper = "All Companies".ToUpper Then
                                Dim cs As Act.Framework.Companies.CompanyList = Nothing
                                If m.Company.ToUpper = "Current Lookup".ToUpper Then
                                    ' Same fallback as for custom tables: the detail list is used
                                    ' when no company list is current.
                                    cs = gHostApplication.ApplicationState.CurrentCompanyList
                                    If cs Is Nothing Then
                                        cs = gHostApplication.ApplicationState.CurrentCompanyDetailList
                                    End If
                                Else
                                    cs = gHostFramework.Companies.GetCompanies(Nothing)
                                End If
                                ' If both the current company list and the detail list are
                                ' Nothing, cs.Count throws here and the outer handler ends the
                                ' whole run.
                                i = cs.Count
                                ' Same structure as the contact pass. The company is made current,
                                ' and its first linked contact and first linked opportunity are
                                ' passed alongside it, with no group.
                                For Each c As Act.Framework.Companies.Company In cs
                                    gHostApplication.ApplicationState.CurrentCompany = c
                                    Try
                                        'check math
                                        Dim cp As Act.Framework.Contacts.Contact = Nothing
                                        Dim cm As Act.Framework.Opportunities.Opportunity = Nothing
                                        If c.GetContacts(Nothing) IsNot Nothing Then
                                            If c.GetContacts(Nothing).Count > 0 Then
                                                cp = c.GetContacts(Nothing)(0)
                                            End If
                                        End If
                                        If c.GetOpportunities(Nothing, Nothing) IsNot Nothing Then
                                            If c.GetOpportunities(Nothing, Nothing).Count > 0 Then
                                                cm = c.GetOpportunities(Nothing, Nothing)(0)
                                            End If
                                        End If
                                        Dim da As Object = New System.Data.DataSet
                                        da.Tables.Add(myData1.Tables(0).clone)
                                        For Each R As System.Data.DataRow In myData1.Tables(0).Select("", "OrderID")
                                            If R("Active") = True Then
                                                Math.CalculateMathRow(gHostApplication, gHostFramework, R, Nothing, Nothing, Nothing, cp, c, Nothing, cm, Nothing, ACTData.ACTTableName.TBL_COMPANY, Nothing)
                                            End If
                                        Next
                                    Catch ex As Exception
                                        CountErrors += 1
                                        Dim fs1 As New StreamWriter(gStrPreferenceFolder & "MathLog.txt", True)
                                        fs1.WriteLine("Error - " & ex.Message & ": Math XML - " & IO.Path.GetFileName(fileCustom) & ": company - " & c.Name)
                                        fs1.Close()
                                        fs1.Dispose()
                                    Finally
                                        gStrEntityMath = strTable
                                        j += 1
                                        Dim pD As Decimal = New Decimal(j / i * 100)
                                        If pD > 100 Then
                                            pD = New Decimal(100)
                                        End If
                                        If pD < 2 Then
                                            pD = New Decimal(2)
                                        End If
                                        bgwMathFormulas.ReportProgress(pD)
                                    End Try
                                Next
                            End If
                        End If

                    ElseIf strTable.ToUpper.StartsWith("GROUP") And cboGroups.Enabled Then
                        If myData1.Tables(0).Rows.Count > 0 Then
                            lblStatus.Text = "Status: Groups"
                            j = 0
                            Application.DoEvents()
                            If m.Group.ToUpper = "Current Lookup".ToUpper Or m.Group.ToUpper = "All Groups".ToUpper Then
                                Dim cs As Act.Framework.Groups.GroupList = Nothing
                                If m.Group.ToUpper = "Current Lookup".ToUpper Then
                                    cs = gHostApplication.ApplicationState.CurrentGroupList
                                Else
                                    cs = gHostFramework.Groups.GetGroups(Nothing)
                                End If
                                ' Groups have no fallback list. A Nothing CurrentGroupList makes
                                ' cs.Count throw here, and the outer handler ends the run.
                                i = cs.Count
                                For Each c As Act.Framework.Groups.Group In cs
                                    gHostApplication.ApplicationState.CurrentGroup = c
                                    Try
                                        'check math
                                        Dim cp As Act.Framework.Contacts.Contact = Nothing
                                        Dim cm As Act.Framework.Opportunities.Opportunity = Nothing
                                        If c.GetContacts(Nothing) IsNot Nothing Then
                                            If c.GetContacts(Nothing).Count > 0 Then
                                                cp = c.GetContacts(Nothing)(0)
                                            End If
                                        End If
                                        If c.GetOpportunities(Nothing, Nothing) IsNot Nothing Then
                                            If c.GetOpportunities(Nothing, Nothing).Count > 0 Then
                                                cm = c.GetOpportunities(Nothing, Nothing)(0)
                                            End If
                                        End If
                                        Dim da As Object = New System.Data.DataSet
                                        da.Tables.Add(myData1.Tables(0).clone)
                                        For Each R As System.Data.DataRow In myData1.Tables(0).Select("", "OrderID")
                                            If R("Active") = True Then
                                                ' The group sits in the group slot with its first
                                                ' linked contact and opportunity. The company slot
                                                ' is Nothing.
                                                Math.CalculateMathRow(gHostApplication, gHostFramework, R, Nothing, Nothing, Nothing, cp, Nothing, c, cm, Nothing, ACTData.ACTTableName.TBL_GROUP, Nothing)
                                            End If
                                        Next
                                    Catch ex As Exception
                                        CountErrors += 1
                                        Dim fs1 As New StreamWriter(gStrPreferenceFolder & "MathLog.txt", True)
                                        fs1.WriteLine("Error - " & ex.Message & ": Math XML - " & IO.Path.GetFileName(fileCustom) & ": group - " & c.Name)
                                        fs1.Close()
                                        fs1.Dispose()
                                    Finally
                                        gStrEntityMath = strTable
                                        j += 1
                                        Dim pD As Decimal = New Decimal(j / i * 100)
                                        If pD > 100 Then
                                            pD = New Decimal(100)
                                        End If
                                        If pD < 2 Then
                                            pD = New Decimal(2)
                                        End If
                                        bgwMathFormulas.ReportProgress(pD)
                                    End Try
                                Next
                            End If
                        End If

                    ElseIf strTable.ToUpper.StartsWith("OPPORTUNITY") And cboOpportunities.Enabled Then
                        ' myDataProd is declared Object, so Tables and Rows on it are resolved by
                        ' late binding under Option Strict Off.
                        Dim myDataProd As Object = New DataSet
                        ' This empty table is a placeholder, so the Rows.Count test below reads 0
                        ' instead of failing when products are not being updated.
                        myDataProd.Tables.Add(New DataTable)
                        Dim prodc As DataRow()
                        If chkUpdateProducts.Checked Then
                            ' Product formulas come from the preferences object under
                            ' "PRODUCT_SERVICE", not from a file in the folder, and are sorted by
                            ' OrderID once here. prodc is left unassigned when the box is
                            ' unchecked, and the product loop is guarded by the same checkbox.
                            myDataProd = Preferences.GetMathFunctionsDataSet("PRODUCT_SERVICE")
                            prodc = myDataProd.Tables(0).Select("", "OrderID")
                        End If
                        ' The opportunity pass runs when either the opportunity formula file or
                        ' the product formula set has rows. A folder with no opportunity formulas
                        ' can still drive the product formulas.
                        If myData1.Tables(0).Rows.Count > 0 Or myDataProd.tables(0).Rows.Count > 0 Then
                            lblStatus.Text = "Status: Opportunities"
                            j = 0
                            ' The bar shows the 2 percent floor before the list is fetched,
                            ' because a prompt may appear next.
                            bgwMathFormulas.ReportProgress(2)
                            Application.DoEvents()
                            If m.Opp.ToUpper = "Current Lookup".ToUpper Or m.Opp.ToUpper = "All Opportunities".ToUpper Then
                                Dim cs As Act.Framework.Opportunities.OpportunityList = Nothing
                                If m.Opp.ToUpper = "Current Lookup".ToUpper Then
                                    cs = gHostApplication.ApplicationState.CurrentOpportunities
                                Else
                                    cs = gHostFramework.Opportunities.GetOpportunities(Nothing)
                                End If
                                ' Only this pass tests its list for Nothing before counting. With
                                ' All Opportunities chosen, answering Yes repeats the same
                                ' GetOpportunities call.
                                If cs Is Nothing Then
                                    If MessageBox.Show("There are no opportunities in the current lookup." & vbCr & vbCr & "Do you want to use all opportunties?", "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = Windows.Forms.DialogResult.Yes Then
                                        cs = gHostFramework.Opportunities.GetOpportunities(Nothing)
                                    Else
                                        ' Exit Sub ends the whole run, not only this folder. Later
                                        ' folders are skipped and the error-log prompt is never
                                        ' reached, but the click handler still shows its
                                        ' completion message.
                                        Exit Sub
                                    End If
                                End If
                                ' i counts opportunities only, so the number of products under
                                ' each opportunity has no effect on the bar.
                                i = cs.Count
                                For Each c As Act.Framework.Opportunities.Opportunity In cs
                                    gHostApplication.ApplicationState.CurrentOpportunity = c
                                    Try
                                        'check math
                                        Dim cp As Act.Framework.Contacts.Contact = Nothing
                                        Dim cm As Act.Framework.Companies.Company = Nothing
                                        Dim cg As Act.Framework.Groups.Group = Nothing
                                        If c.GetContacts(Nothing) IsNot Nothing Then
                                            If c.GetContacts(Nothing).Count > 0 Then
                                                cp = c.GetContacts(Nothing)(0)
                                            End If
                                        End If
                                        If c.GetCompanies(Nothing) IsNot Nothing Then
                                            If c.GetCompanies(Nothing).Count > 0 Then
                                                cm = c.GetCompanies(Nothing)(0)
                                            End If
                                        End If
                                        If c.GetGroups(Nothing) IsNot Nothing Then
                                            If c.GetGroups(Nothing).Count > 0 Then
                                                cg = c.GetGroups(Nothing)(0)
                                            End If
                                        End If
                                        Dim da As Object = New System.Data.DataSet
                                        da.Tables.Add(myData1.Tables(0).clone)
                                        For Each R As System.Data.DataRow In myData1.Tables(0).Select("", "OrderID")
                                            If R("Active") = True Then
                                                ' Each formula row has its own Try, so a failing
                                                ' formula is logged and counted while the later
                                                ' formulas still run for the same opportunity.
                                                Try
                                                    Math.CalculateMathRow(gHostApplication, gHostFramework, R, Nothing, Nothing, Nothing, cp, cm, cg, c, Nothing, ACTData.ACTTableName.TBL_OPPORTUNITY, Nothing)

                                                Catch ex As Exception
                                                    CountErrors += 1
                                                    Dim fs1 As New StreamWriter(gStrPreferenceFolder & "MathLog.txt", True)
                                                    ' The formula's "name" column is included, so each
                                                    ' log line shows which formula failed on which
                                                    ' opportunity.
                                                    fs1.WriteLine("Error in " + R("name") + "  error:" & ex.Message & ": Math XML - " & IO.Path.GetFileName(fileCustom) & ": opportunity - " & c.Name)
                                                    fs1.Close()
                                                    fs1.Dispose()
                                                End Try
                                            End If
                                        Next
                                    Catch ex As Exception
                                        ' This catch handles failures outside a single formula row
                                        ' for this opportunity, such as reading its contacts,
                                        ' companies or groups.
                                        CountErrors += 1
                                        Dim fs1 As New StreamWriter(gStrPreferenceFolder & "MathLog.txt", True)
                                        fs1.WriteLine("Error - " & ex.Message & ": Math XML - " & IO.Path.GetFileName(fileCustom) & ": opportunity - " & c.Name)
                                        fs1.Close()
                                        fs1.Dispose()
                                    Finally
                                        gStrEntityMath = strTable
                                        j += 1
                                        Dim pD As Decimal = New Decimal(j / i * 100)
                                        If pD > 100 Then
                                            pD = New Decimal(100)
                                        End If
                                        If pD < 2 Then
                                            pD = New Decimal(2)
                                        End If
                                        bgwMathFormulas.ReportProgress(pD)
                                    End Try
                                    ' Products run after the opportunity's own formulas and
                                    ' outside its Try. This block has a Finally but no Catch, so
                                    ' an exception from GetProducts ends the whole run through the
                                    ' outer handler.
                                    If chkUpdateProducts.Checked Then
                                        'do products
                                        Try
                                            For Each p As Act.Framework.Opportunities.OpportunityProduct In c.GetProducts(Nothing)
                                                ' prodc is loaded once per opportunity folder and
                                                ' reused for every product of every opportunity.
                                                ' Each product gets the active product formulas in
                                                ' OrderID order.
                                                For Each R As System.Data.DataRow In prodc
                                                    If R("Active") = True Then
                                                        Try
                                                            ' The product is passed twice, in the fourth and
                                                            ' eleventh slots, with the product manager in the
                                                            ' sixth and this form in the last. The opportunity
                                                            ' fills the opportunity slot, and contact, company
                                                            ' and group are Nothing.
                                                            Math.CalculateMathRow(gHostApplication, gHostFramework, R, p, Nothing, gHostFramework.Products.OpportunityProductManager, Nothing, Nothing, Nothing, c, p, ACTData.ACTTableName.TBL_PRODUCTS, Me)

                                                        Catch ex As Exception
                                                            CountErrors += 1
                                                            Dim fs1 As New StreamWriter(gStrPreferenceFolder & "MathLog.txt", True)
                                                            ' Product failures are logged by product name under
                                                            ' the opportunity label.
                                                            fs1.WriteLine("Error in " + R("name") + "  error:" & ex.Message & ": Math XML - " & IO.Path.GetFileName(fileCustom) & ": opportunity - " & p.Name)
                                                            fs1.Close()
                                                            fs1.Dispose()
                                                        End Try
                                                    End If
                                                    Cursor.Current = Cursors.WaitCursor
                                                Next
                                                Cursor.Current = Cursors.WaitCursor
                                            Next
                                        Finally
                                        End Try
                                    End If
                                Next
                            End If

                        End If
                    Else
                        'Custom Entities
                        If myData1.Tables(0).Rows.Count > 0 Then

                            ' This is an exact, case-sensitive match of the folder name against
                            ' the table names chosen in the list box. Those items come from
                            ' descriptor names, so a folder must be named exactly like its custom
                            ' table.
                            If m.Tables.Contains(strTable) And grpCustom.Enabled Then
                                Dim EntityDesr As CustomEntityDescriptor = Nothing
                                EntityDesr = CustomSubEntity.GetCustomEntityDescriptor(gHostFramework, strTable)
                                ' The descriptor is found by the folder name, so the folder must
                                ' name an existing custom table.
                                Dim entityManager As CustomSubEntityManager(Of CustomSubEntityGallanex) = gHostFramework.CustomEntities.GetSubEntityManager(Of CustomSubEntityGallanex)(EntityDesr)
                                ' With a list from the constructor, i is that list's count and
                                ' every selected custom folder walks the same records. Without
                                ' one, the records are fetched from the manager of the table the
                                ' folder names.
                                Dim customList As CustomEntityList(Of CustomSubEntityGallanex) = gEntitytList
                                If customList Is Nothing Then
                                    customList = CustomSubEntity.GetEntityList(entityManager, Nothing, Nothing)
                                End If


                                ' i is the custom record count, which is the divisor for this
                                ' table's progress percentage.
                                i = customList.Count

                                Dim cs As Act.Framework.Contacts.ContactList = Nothing
                                ' The combo text is "None", and upper-casing makes it match
                                ' "NONE". A Nothing list here means that entity type does not
                                ' filter records.
                                If m.Contact.ToUpper = "NONE" Then
                                    cs = Nothing
                                ElseIf m.Contact.ToUpper = "Current Lookup".ToUpper Then
                                    cs = gHostFramework.CurrentLookupContactList
                                ElseIf m.Contact.ToUpper = "All Contacts".ToUpper Then
                                    cs = gHostFramework.Contacts.GetContacts(Nothing)
                                End If

                                Dim ccom As Act.Framework.Companies.CompanyList = Nothing
                                If m.Company.ToUpper = "NONE" Then
                                    ccom = Nothing
                                ElseIf m.Company.ToUpper = "Current Lookup".ToUpper Then
                                    ' When the host has no company list in the current lookup, the
                                    ' company detail list is used instead.
                                    ccom = gHostApplication.ApplicationState.CurrentCompanyList
                                    If ccom Is Nothing Then
                                        ccom = gHostApplication.ApplicationState.CurrentCompanyDetailList
                                    End If
                                ElseIf m.Company.ToUpper = "All Companies".ToUpper Then
                                    ccom = gHostFramework.Companies.GetCompanies(Nothing)
                                End If

                                Dim cgrp As Act.Framework.Groups.GroupList = Nothing
                                If m.Group.ToUpper = "NONE" Then
                                    cgrp = Nothing
                                ElseIf m.Group.ToUpper = "Current Lookup".ToUpper Then
                                    cgrp = gHostApplication.ApplicationState.CurrentGroupList
                                ElseIf m.Group.ToUpper = "All Groups".ToUpper Then
                                    cgrp = gHostFramework.Groups.GetGroups(Nothing)
                                End If

                                Dim cop As Act.Framework.Opportunities.OpportunityList = Nothing
                                If m.Opp.ToUpper = "NONE" Then
                                    cop = Nothing
                                ElseIf m.Opp.ToUpper = "Current Lookup".ToUpper Then
                                    cop = gHostApplication.ApplicationState.CurrentOpportunities
                                ElseIf m.Opp.ToUpper = "All Opportunities".ToUpper Then
                                    cop = gHostFramework.Opportunities.GetOpportunities(Nothing)
                                End If

                                ' Every record reaches the Finally below, whether it runs, is
                                ' passed over by Completed or by doit, or fails, so j equals i
                                ' when the table is done.
                                For Each c As CustomSubEntityGallanex In customList
                                    Try
                                        ' With Skip on, the contact, company, group and
                                        ' opportunity lists are not consulted. Only the Completed
                                        ' flag decides whether a record runs.
                                        If m.Skip Then
                                            'here we are going to check if it has been completed already
                                            If CustomSubEntity.GetFieldDescriptorByAlias("Completed", entityManager).GetValue(c) = False Then
                                                Dim cp As Act.Framework.Contacts.Contact = Nothing
                                                Dim cm As Act.Framework.Companies.Company = Nothing
                                                Dim cg As Act.Framework.Groups.Group = Nothing
                                                Dim co As Act.Framework.Opportunities.Opportunity = Nothing
                                                If c.GetContacts(Nothing) IsNot Nothing Then
                                                    If c.GetContacts(Nothing).Count > 0 Then
                                                        cp = c.GetContacts(Nothing)(0)
                                                    End If
                                                End If
                                                If c.GetCompanies(Nothing) IsNot Nothing Then
                                                    If c.GetCompanies(Nothing).Count > 0 Then
                                                        cm = c.GetCompanies(Nothing)(0)
                                                    End If
                                                End If
                                                If c.GetGroups(Nothing) IsNot Nothing Then
                                                    If c.GetGroups(Nothing).Count > 0 Then
                                                        cg = c.GetGroups(Nothing)(0)
                                                    End If
                                                End If
                                                If c.GetOpportunities(Nothing) IsNot Nothing Then
                                                    If c.GetOpportunities(Nothing).Count > 0 Then
                                                        co = c.GetOpportunities(Nothing)(0)
                                                    End If
                                                End If
                                                Dim da As Object = New System.Data.DataSet
                                                da.Tables.Add(myData1.Tables(0).Clone)
                                                For Each R As System.Data.DataRow In myData1.Tables(0).Select("", "OrderID")
                                                    If R("Active") = True Then
                                                        Try
                                                            Math.CalculateMathRow(gHostApplication, gHostFramework, R, c, entityManager, Nothing, cp, cm, cg, co, Nothing, ACTData.ACTTableName.TBL_CUSTOM, Nothing)
                                                        Catch ex As Exception
                                                            CountErrors += 1
                                                            Dim fs1 As New StreamWriter(gStrPreferenceFolder & "MathLog.txt", True)
                                                            fs1.WriteLine("Error in " + R("name") + "  error:" & ex.Message & ": Math XML - " & IO.Path.GetFileName(fileCustom) & ": " & strTable)
                                                            fs1.Close()
                                                            fs1.Dispose()
                                                        End Try

                                                    End If
                                                Next
                                            End If
                                        Else
                                            Dim cp As Act.Framework.Contacts.Contact = Nothing
                                            Dim cm As Act.Framework.Companies.Company = Nothing
                                            Dim cg As Act.Framework.Groups.Group = Nothing
                                            Dim co As Act.Framework.Opportunities.Opportunity = Nothing

                                            If c.GetContacts(Nothing) IsNot Nothing Then
                                                If c.GetContacts(Nothing).Count > 0 Then
                                                    cp = c.GetContacts(Nothing)(0)
                                                End If
                                            End If
                                            If c.GetCompanies(Nothing) IsNot Nothing Then
                                                If c.GetCompanies(Nothing).Count > 0 Then
                                                    cm = c.GetCompanies(Nothing)(0)
                                                End If
                                            End If

                                            If c.GetGroups(Nothing) IsNot Nothing Then
                                                If c.GetGroups(Nothing).Count > 0 Then
                                                    cg = c.GetGroups(Nothing)(0)
                                                End If
                                            End If

                                            If c.GetOpportunities(Nothing) IsNot Nothing Then
                                                If c.GetOpportunities(Nothing).Count > 0 Then
                                                    co = c.GetOpportunities(Nothing)(0)
                                                End If
                                            End If

                                            ' Example: opened for contacts, with Contact at "All
                                            ' Contacts" and Company at "Current Lookup". A record
                                            ' whose first contact is not in the contact list still
                                            ' runs if its first company is in the current company
                                            ' list.
                                            Dim doit As Boolean = False
                                            ' When the form was opened for a custom table, every
                                            ' record qualifies. Otherwise a record qualifies if
                                            ' its first linked contact, company, group or
                                            ' opportunity is in the matching chosen list, checked
                                            ' in that order. The first match wins, and a list left
                                            ' at None is ignored.
                                            If gTableName = ACTData.ACTTableName.TBL_CUSTOM Then
                                                doit = True
                                            Else
                                                If doit = False Then
                                                    If cs IsNot Nothing Then
                                                        doit = cs.Contains(cp)
                                                    End If
                                                End If
                                                If doit = False Then
                                                    If ccom IsNot Nothing Then
                                                        doit = ccom.Contains(cm)
                                                    End If
                                                End If
                                                If doit = False Then
                                                    If cgrp IsNot Nothing Then
                                                        doit = cgrp.Contains(cg)
                                                    End If

                                                End If
                                                If doit = False Then
                                                    If cop IsNot Nothing Then
                                                        doit = cop.Contains(co)
                                                    End If
                                                End If
                                            End If
                                            ' With Skip off and every list at None, no record
                                            ' qualifies unless the form was opened for a custom
                                            ' table. That is the same combination in which
                                            ' UpdateUI disables Run.
                                            If doit Then
                                                Dim da As Object = New System.Data.DataSet
                                                da.Tables.Add(myData1.Tables(0).clone)
                                                Dim rows() As System.Data.DataRow = myData1.Tables(0).Select("", "OrderID")
                                                For Each R As System.Data.DataRow In rows
                                                    If R("Active") = True Then
                                                        ' pD here is reported once per active formula row,
                                                        ' on top of the per-record report in the Finally.
                                                        ' With i = 10 and j = 4, every row reports 40, and
                                                        ' the Finally then reports 50.
                                                        Dim pD As Decimal
                                                        Try
                                                            Math.CalculateMathRow(gHostApplication, gHostFramework, R, c, entityManager, Nothing, cp, cm, cg, co, Nothing, ACTData.ACTTableName.TBL_CUSTOM, Nothing)
                                                        Catch ex As Exception
                                                            CountErrors += 1
                                                            Dim fs1 As New StreamWriter(gStrPreferenceFolder & "MathLog.txt", True)
                                                            fs1.WriteLine("Error in " + R("name") + "  error:" & ex.Message & ": Math XML - " & IO.Path.GetFileName(fileCustom) & ": " & strTable)
                                                            fs1.Close()
                                                            fs1.Dispose()
                                                        End Try
                                                        ' j advances only in the Finally below, once per
                                                        ' record, so this shows the current record's position.
                                                        pD = New Decimal(j / i * 100)
                                                        If pD > 100 Then
                                                            pD = New Decimal(100)
                                                        End If
                                                        If pD < 2 Then
                                                            pD = New Decimal(2)
                                                        End If
                                                        bgwMathFormulas.ReportProgress(pD)
                                                    End If
                                                Next
                                            End If
                                        End If
                                    Catch ex As Exception
                                        CountErrors += 1
                                        Dim fs1 As New StreamWriter(gStrPreferenceFolder & "MathLog.txt", True)
                                        ' j is logged so a failing record can be located by its
                                        ' position within the table's pass.
                                        fs1.WriteLine("Error - " & ex.Message & ": Math XML - " & IO.Path.GetFileName(fileCustom) & ": " & strTable & " - " & j)
                                        fs1.Close()
                                        fs1.Dispose()
                                    Finally
                                        gStrEntityMath = strTable
                                        j += 1
                                        ' This is the same calculation as the other passes.
                                        Dim pD As Decimal = New Decimal(j / i * 100)
                                        If pD > 100 Then
                                            pD = New Decimal(100)
                                        End If
                                        If pD < 2 Then
                                            pD = New Decimal(2)
                                        End If
                                        bgwMathFormulas.ReportProgress(pD)
                                    End Try
                                Next
                            End If
                            ' Resetting to 0 after each custom file starts the next file's count
                            ' and bar from empty.
                            j = 0
                            bgwMathFormulas.ReportProgress(0)
                        End If
                    End If
                Next
            Next
            ' The prompt appears only if at least one failure was counted. Process.Start opens the
            ' log with whatever program is associated with .txt files.
            If CountErrors <> 0 Then
                If MessageBox.Show("There were errors in some of the math formulas. View the error log now?", "Error", MessageBoxButtons.YesNo, MessageBoxIcon.Error) = Windows.Forms.DialogResult.Yes Then
                    Process.Start(gStrPreferenceFolder & "MathLog.txt")
                End If
            End If

        Catch ex As Exception
            ' Because the error-log prompt sits inside this Try, an early failure also skips that
            ' prompt. Any lines already written stay in MathLog.txt.
            MessageBox.Show("ERROR: " & ex.Message, "Math", MessageBoxButtons.OK)
        End Try
    End Sub
    ''' <summary>
    ''' Each selector change re-runs UpdateUI, which sets both the products checkbox and the Run
    ''' button again.
    ''' </summary>
    Private Sub cboContact_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboContact.SelectedIndexChanged
        UpdateUI()
    End Sub
    Private Sub cboCompanies_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboCompanies.SelectedIndexChanged
        UpdateUI()
    End Sub
    Private Sub cboGroups_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboGroups.SelectedIndexChanged
        UpdateUI()
    End Sub
    Private Sub cboOpportunities_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboOpportunities.SelectedIndexChanged
        UpdateUI()
    End Sub
    ''' <summary>
    ''' This handler has no Handles clause, so its own declaration attaches it to no event.
    ''' </summary>
    Private Sub cboProducts_SelectedIndexChanged(sender As Object, e As EventArgs)
        UpdateUI()
    End Sub
    Private Sub UpdateUI()
        ' Index 2 is "None". Products can only be updated when some opportunities are chosen.
        chkUpdateProducts.Enabled = Not (cboOpportunities.SelectedIndex = 2)
        ' Run is enabled when any of the four combos is not None, or when the form was opened for
        ' a custom table.
        If cboContact.Text.ToUpper = "None".ToUpper And cboCompanies.Text.ToUpper = "None".ToUpper And cboGroups.Text.ToUpper = "None".ToUpper And cboOpportunities.Text.ToUpper = "none".ToUpper And gTableName <> ACTData.ACTTableName.TBL_CUSTOM Then
            btnRunMathForumals.Enabled = False
        Else
            btnRunMathForumals.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' BGArgs holds a snapshot of the dialog's choices when Run is clicked. The texts are the combo
    ''' captions, which MathFormulas_DoWork compares case-insensitively.
    ''' </summary>
    Public Class BGArgs
        Private strContact As String
        Private strCompany As String
        Private strGroup As String
        Private strOpp As String
        ''' <summary>
        ''' Starts as an empty list, so AddTableItem works without Tables being assigned first.
        ''' ArrayList.Contains compares strings with String.Equals, which makes the folder match
        ''' case-sensitive.
        ''' </summary>
        Private arTables As New ArrayList
        ''' <summary>
        ''' False by default, so a BGArgs whose Skip is never set runs every qualifying custom
        ''' record.
        ''' </summary>
        Private blnSkip As Boolean

        Public Property Contact() As String
            Get
                Return strContact
            End Get
            Set(ByVal Value As String)
                strContact = Value
            End Set
        End Property
        Public Property Company() As String
            Get
                Return strCompany
            End Get
            Set(ByVal Value As String)
                strCompany = Value
            End Set
        End Property
        Public Property Group() As String
            Get
                Return strGroup
            End Get
            Set(ByVal Value As String)
                strGroup = Value
            End Set
        End Property
        Public Property Opp() As String
            Get
                Return strOpp
            End Get
            Set(ByVal Value As String)
                strOpp = Value
            End Set
        End Property
        ''' <summary>
        ''' This holds the selected custom table names, compared exactly against formula folder
        ''' names.
        ''' </summary>
        Public Property Tables() As ArrayList
            Get
                Return arTables
            End Get
            Set(ByVal Value As ArrayList)
                ' Replacing the list discards any names added earlier through AddTableItem. A
                ' Nothing value makes the Contains call in the custom pass throw, and the outer
                ' handler then ends the run.
                arTables = Value
            End Set
        End Property
        ''' <summary>
        ''' Appends without checking for duplicates. A name added twice changes nothing, because the
        ''' custom pass only asks Contains.
        ''' </summary>
        Public Sub AddTableItem(ByVal value As String)
            arTables.Add(value)
        End Sub
        Public Property Skip() As Boolean
            Get
                Return blnSkip
            End Get
            Set(ByVal Value As Boolean)
                blnSkip = Value
            End Set
        End Property
    End Class

    Private Sub bgwMathFormulas_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgwMathFormulas.DoWork

    End Sub
End Class
