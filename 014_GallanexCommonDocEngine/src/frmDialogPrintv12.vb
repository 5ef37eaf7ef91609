' Lets the user pick a template and one or more contacts, then produces documents for an Act
' activity or opportunity. Each constructor sets the object type and a template table, then calls
' RefreshControls, which fills the contact list, the template list box and the template list view,
' cleans the subject, and loads the option controls from the shared DocEngine.Preferences. The
' Create button writes the options back to those preferences and then calls the document engine
' once per checked contact, or once for the opportunity. The template buttons add, remove or copy
' rows in cTemplateTable, then call SaveXMLTemplatesALL and RefreshControls so that both lists
' show the change.
Imports System.IO
Imports Act.Framework
Imports Act.Framework.Contacts
Imports Act.Framework.MutableEntities
Imports Act.Framework.Activities
Imports Act.Framework.Groups
Imports Act.Framework.Opportunities
Imports Gallanex.Common.Utilities

Partial Public Class frmDialogPrintv12
    Inherits Form

#Region " Class level variables "
    ''' <summary>
    ''' Set only by the activity constructor and read by PopulateContactList and btnCreate_Click
    ''' when cObjectType is Activity.
    ''' </summary>
    Public cActivity As Act.Framework.Activities.Activity
    ''' <summary>
    ''' Set only by the opportunity constructor; it supplies the contact list, the first contact for
    ''' a shared document, and the fallback document name.
    ''' </summary>
    Public cOpportunity As Act.Framework.Opportunities.Opportunity
    ''' <summary>
    ''' Starts as the subject passed to a constructor; RefreshControls removes file-name-unsafe
    ''' characters from it before it seeds txtDocumentname.
    ''' </summary>
    Public cDocumentSubject As String = String.Empty
    ''' <summary>
    ''' Chooses which source of contacts, which template-selection preference key and which create
    ''' call the form uses.
    ''' </summary>
    Public cObjectType As ACTObjectType

    ''' <summary>
    ''' Points at the "EmailTemplates" table of one of two designer datasets. ListBoxTemplates is
    ''' bound to it, and the template buttons add and delete its rows in place.
    ''' </summary>
    Private cTemplateTable As DataTable

    ''' <summary>
    ''' Supplies the Product text used as the caption of the template message boxes.
    ''' </summary>
    Private AssemblyInfo As New AssemblyInfo

    ''' <summary>
    ''' Copy of the cleaned subject, taken in the opportunity constructor after RefreshControls;
    ''' ReturnDocumentName builds every generated name from it.
    ''' </summary>
    Private gDocumentSubject As String


    ''' <summary>
    ''' Passed in on the opportunity path and taken from DocEngine.ACTAPP on the activity path; it
    ''' is read for the default word processor preference and passed to the document engine.
    ''' </summary>
    Private HostFramework As Act.Framework.ActFramework

    ''' <summary>
    ''' Per-form preference object, separate from DocEngine.Preferences; only the opportunity
    ''' constructor sets it and only ReturnDocumentName reads it.
    ''' </summary>
    Private Preferences As Gallanex.Common.Classes.Preferences_OpportunityList

#End Region

#Region "Initialization and Dispose methods"
    ''' <summary>
    ''' Calls InitializeComponent and creates an instance of PreferencesDataSet if needed.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New(ByVal HostFramework As Act.Framework.ActFramework, ByVal Opportunity As Act.Framework.Opportunities.Opportunity, ByVal sDocumentSubject As String, ByVal Preferences As Gallanex.Common.Classes.Preferences_OpportunityList)
        InitializeComponent()
        ' Any failure during setup is logged and the form still opens with whatever controls were
        ' filled before the error.
        Try
            'load the preferences
            If DocEngine.Preferences Is Nothing Then
                ' The shared preferences are created once, under the user's Documents folder, by
                ' whichever form runs first; later forms reuse the same object.
                DocEngine.Preferences = New PreferencesDataSet(Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\Gallanex Impact V4\\Gallanex.Common.DocEngine\")
            End If
            'Load the Actitive opportunity
            Me.cOpportunity = Opportunity

            'load the host framework
            Me.HostFramework = HostFramework

            'save the preferences
            Me.Preferences = Preferences

            'Chnage the object type to opportunity
            Me.cObjectType = ACTObjectType.Opportunity

            'Save the document subject
            Me.cDocumentSubject = sDocumentSubject

            ' Must be assigned before RefreshControls, because PopulateTemplateList binds the list
            ' box to this table and PopulateTemplateGridEx walks its rows.
            Me.cTemplateTable = oDSTemplatesOpportunities.Tables("EmailTemplates")

            ' RefreshControls also cleans cDocumentSubject, which is why gDocumentSubject is
            ' copied only after this call.
            RefreshControls()

            Me.gDocumentSubject = Me.cDocumentSubject

            ' Replaces the plain subject that RefreshControls put in the box with the dated
            ' template name, when the preference asks for one.
            Me.txtDocumentname.Text = ReturnDocumentName()
        Catch ex As Exception
            ' The tag identifies the opportunity constructor in the error log.
            LogError.Write(ex, "frmDialogPrint:New:Opportunity")
        End Try

    End Sub
    ''' <summary>
    ''' Calls InitializeComponent and loads the activity and its templates.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New(ByVal Activity As Act.Framework.Activities.Activity, ByVal sEmailSubject As String)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Try

            'Save the activity
            Me.cActivity = Activity

            'load the host framework
            If Not DocEngine.ACTAPP Is Nothing Then
                ' If the add-on is not loaded, HostFramework stays Nothing, and
                ' PopulateTemplateList warns the user and stops before binding any templates.
                Me.HostFramework = DocEngine.ACTAPP.ActFramework
            End If

            ' Fixes the form to the activity branch of the populate and create methods.
            Me.cObjectType = ACTObjectType.Activity

            ' The email subject is cleaned by RefreshControls just like the opportunity subject.
            Me.cDocumentSubject = sEmailSubject

            ' Activity templates come from their own dataset, so the two kinds of template lists
            ' are kept apart.
            Me.cTemplateTable = oDSTemplatesActivities.Tables("EmailTemplates")

            ' Fills the contact list from the activity's contacts and binds the activity
            ' templates.
            RefreshControls()

        Catch ex As Exception
            ' The tag identifies the activity constructor in the error log.
            LogError.Write(ex, "frmDialogPrint:New:Activity")
        End Try

    End Sub


#End Region

#Region "Enum - Template type"
    ''' <summary>
    ''' The member name, "Activity" or "Opportunity", is passed as text to frmMain when a template
    ''' is edited.
    ''' </summary>
    Public Enum ACTObjectType
        Activity = 0
        Opportunity = 1
    End Enum
#End Region

#Region "Document name"
    ''' <summary>
    ''' Rebuilding the name on each selection keeps the template part of a dated name in step with
    ''' the chosen template.
    ''' </summary>
    Private Sub ListBoxTemplates_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBoxTemplates.SelectedIndexChanged
        Me.txtDocumentname.Text = ReturnDocumentName()
    End Sub


    ''' <summary>
    ''' Example with the date option on: subject "Acme Renewal" and template "C:\T\Craft Quote.adt"
    ''' give "Craft Quote", then "Quote", then "Acme Renewal (&lt;today&gt;) Quote".
    ''' </summary>
    Private Function ReturnDocumentName() As Object
        Dim sDocumentName As String
        Dim sTemplateName As String = String.Empty
        Dim iIndex As Integer
        Try
            ' A missing setting is written back as "FALSE", so the date option starts out off.
            If Preferences.GetValue("Print.DocumentNameWithDate") = String.Empty Then
                Preferences.SetValue("Print.DocumentNameWithDate", "FALSE")
            End If

            ' With the option off, the cleaned subject is used as is and the template plays no
            ' part.
            If Preferences.GetValue("Print.DocumentNameWithDate") = "FALSE" Then
                Return gDocumentSubject
            End If

            ' The name is built only when a template is selected.
            If Me.ListBoxTemplates.SelectedIndex >= 0 Then
                ' The list box is bound to a DataTable, so SelectedItem is a row view whose Row
                ' exposes the template path column.
                sTemplateName = Path.GetFileNameWithoutExtension(CType(Me.ListBoxTemplates.SelectedItem.Row.Item("EmailTemplateLocation"), String))

                ' "Craft " is six characters long, so Substring(6) removes exactly that prefix
                ' from the file name.
                If sTemplateName.StartsWith("Craft ") Then
                    sTemplateName = sTemplateName.Substring(6, sTemplateName.Length - 6)
                End If

                ' Fields are the subject, then the current date in parentheses, then the template
                ' name, separated by spaces.
                sDocumentName = String.Format("{0} ({1}) {2}", Me.gDocumentSubject, Format(Now(), "yyy-MM-dd"), sTemplateName)

            End If
          
        Catch ex As Exception
            ' Errors are only logged, and whatever name was built so far is returned.
            LogError.Write(ex, "ReturnDocumentName")
        End Try

        Return sDocumentName

    End Function

#End Region

#Region "Refresh methods"
    ''' <summary>
    ''' Refresh ALL controls 
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub RefreshControls()

        Try

            ' Contacts are filled first, because the unique-per-contact setting below depends on
            ' how many contacts there are.
            Me.PopulateContactList()
            ' Binds the template list box and restores the last used template selection.
            Me.PopulateTemplateList()

            ' Rebuilds the list view that the template management buttons act on.
            Me.PopulateTemplateGridEx()

            ' These replacements strip \ / : * ? ' > < | and double quotes, e.g. "Q3:
            ' Plan/Review?" becomes "Q3 PlanReview", so the subject can be used as a file name.
            Me.cDocumentSubject = Me.cDocumentSubject.Replace("\", "")
            Me.cDocumentSubject = Me.cDocumentSubject.Replace("/", "")
            Me.cDocumentSubject = Me.cDocumentSubject.Replace(":", "")
            Me.cDocumentSubject = Me.cDocumentSubject.Replace("*", "")
            Me.cDocumentSubject = Me.cDocumentSubject.Replace("?", "")
            Me.cDocumentSubject = Me.cDocumentSubject.Replace("'", "")
            Me.cDocumentSubject = Me.cDocumentSubject.Replace(">", "")
            Me.cDocumentSubject = Me.cDocumentSubject.Replace("<", "")
            Me.cDocumentSubject = Me.cDocumentSubject.Replace("|", "")
            Me.cDocumentSubject = Me.cDocumentSubject.Replace("""", "")

            ' An empty subject falls back to the opportunity name; on the activity path the box
            ' keeps its designer text.
            If Not Me.cDocumentSubject = String.Empty Then
                Me.txtDocumentname.Text = Me.cDocumentSubject
            Else
                If Not Me.cOpportunity Is Nothing Then
                    Me.txtDocumentname.Text = Me.cOpportunity.Name
                End If
            End If


            ' Choosing one document per contact only means something with two or more contacts;
            ' with zero or one the box is forced off and disabled.
            If ListBoxContacts.Items.Count > 1 Then
                ' Only the exact text "TRUE" checks the box; an empty or other value leaves it
                ' unchecked.
                Me.chkUnique.Checked = CBool(IIf(DocEngine.Preferences.GetValue("Document.UniquePerContact") = "TRUE", True, False))

                Me.chkUnique.Enabled = True

            Else
                Me.chkUnique.Enabled = False
                Me.chkUnique.Checked = False
            End If

            ' Here, and for the attach and auto-expand settings, only the exact text "FALSE"
            ' unchecks, so a setting that was never saved turns the option on.
            Me.chkCreateHistory.Checked = CBool(IIf(DocEngine.Preferences.GetValue("Document.CreateHistory") = "FALSE", False, True))

            Me.chkAttach.Checked = CBool(IIf(DocEngine.Preferences.GetValue("Document.Attach") = "FALSE", False, True))
            ' The stored text has to match one of the combo items to select it.
            If Not DocEngine.Preferences.GetValue("Document.BeforeAttach") = String.Empty Then
                Me.cboBefore.SelectedItem = DocEngine.Preferences.GetValue("Document.BeforeAttach")
            Else
                ' Default choice when no conversion setting has been saved yet.
                Me.cboBefore.SelectedItem = "No Conversion"
            End If

            If Not DocEngine.Preferences.GetValue("Document.AfterAttach") = String.Empty Then
                Me.cboAfter.SelectedItem = DocEngine.Preferences.GetValue("Document.AfterAttach")
            Else
                ' Changing this selection raises cboAfter_SelectedIndexChanged, which enables or
                ' disables the email template button.
                Me.cboAfter.SelectedItem = "Open Document"
            End If

            Me.chkAutoExpand.Checked = CBool(IIf(DocEngine.Preferences.GetValue("Document.AutoExpandLineItems") = "FALSE", False, True))

        Catch ex As Exception
            ' Errors are logged under this tag and refresh stops at the failing step.
            LogError.Write(ex, "frmEmail:New:RefreshControls")
        End Try
    End Sub

    ''' <summary>
    ''' Adds one list view item per template row whose type suits the default word processor: TPL
    ''' rows when it is the Act processor, all other rows otherwise.
    ''' </summary>
    Private Sub PopulateTemplateGridEx()
        Try
            ' Create an instance of the open file dialog box.
            Dim openFileDialog1 As New OpenFileDialog()

            ' Set filter options and filter index.
            openFileDialog1.InitialDirectory = "c:\"
            openFileDialog1.Filter = "All files (*.*)|*.*"
            openFileDialog1.FilterIndex = 2
            openFileDialog1.RestoreDirectory = True

            ' Both the list and its images are cleared first, so that repeated refreshes after
            ' add, remove or copy do not duplicate entries.
            Me.ImageList1.Images.Clear()
            Me.listViewTemplates.Items.Clear()


            Dim drow As DataRow
            Dim icon As System.Drawing.Icon
            Dim iIndex As Integer = 0

            Dim bAdded As Boolean

            ' Walks the raw Rows collection rather than the filtered view, so the type test below
            ' does the filtering.
            For Each drow In Me.cTemplateTable.Rows
                bAdded = True

                If bAdded Then
                    ' The icon comes from an embedded resource in the utilities library.
                    icon = Gallanex.Common.Utilities.Images.GetEmbeddedIcon("UI_isMissing.ico")
                Else

                End If

                ' One image is added for every row, shown or not, while iIndex counts only the
                ' items actually shown.
                ImageList1.Images.Add(icon)

                ' Reads the same word processor preference that PopulateTemplateList uses, so both
                ' lists agree on which types to show.
                Dim sDefaultWP As String = Me.HostFramework.Preferences.UserPreferences.GetStringValue("General/DefaultWordProcessor")
                If sDefaultWP = "ACT! Word Processor" Or sDefaultWP = "ACT" Then
                    ' The row filter is set on the shared DefaultView, which the bound template
                    ' list box also uses.
                    Me.cTemplateTable.DefaultView.RowFilter = "EmailTemplateType = 'TPL'"
                    ' Only TPL files are shown
                    If drow.Item("EmailTemplateType") = "TPL" Then
                        ' Columns are title, path and type; btnRemove reads column 0 for the
                        ' prompt, and the remove, edit and copy buttons read column 1 as the file
                        ' path.
                        Dim aItem As String() = New String(3) {}

                        aItem(0) = CStr(drow.Item("EmailTemplateTitle"))
                        aItem(1) = CStr(drow.Item("EmailTemplateLocation"))
                        aItem(2) = CStr(drow.Item("EmailTemplateType"))

                        ' iIndex is used as the image index for this item.
                        Dim listItem As New ListViewItem(aItem, iIndex)
                        Me.listViewTemplates.Items.Add(listItem)

                        iIndex += 1

                    End If
                Else
                    ' Only files that are not TPL files are shown.
                    If drow.Item("EmailTemplateType") <> "TPL" Then
                        ' Same column layout as the TPL branch above.
                        Dim aItem As String() = New String(3) {}

                        aItem(0) = CStr(drow.Item("EmailTemplateTitle"))
                        aItem(1) = CStr(drow.Item("EmailTemplateLocation"))
                        aItem(2) = CStr(drow.Item("EmailTemplateType"))

                        Dim listItem As New ListViewItem(aItem, iIndex)

                        ' Only non-TPL rows reach this point.
                        Me.listViewTemplates.Items.Add(listItem)
                        iIndex += 1

                    End If
                    ' Display non .TPL files
                End If


            Next
        Catch ex As Exception
            ' A failure part way through leaves the list holding only the items added so far.
            LogError.Write(ex, "PopulateTemplateGridEx")
        End Try
    End Sub

#End Region

#Region "Populate methods"
    ''' <summary>
    ''' Every contact is added already checked, so by default a create call covers all contacts.
    ''' </summary>
    Private Sub PopulateContactList()
        Dim oActivity As Activities.Activity
        Dim oActivityContact As ActivityContact
        Dim oContact As Contact
        Try
            ' Cleared first, because RefreshControls runs again after each template change.
            ListBoxContacts.Items.Clear()

            If Me.cObjectType = ACTObjectType.Activity Then
                ' Items are ActivityContact objects; btnCreate_Click casts them back and uses
                ' their Key.
                For Each oActivityContact In Me.cActivity.ActivityContacts

                    Me.ListBoxContacts.Items.Add(oActivityContact, True)
                Next

            ElseIf Me.cObjectType = ACTObjectType.Opportunity Then
                ' Items are Contact objects, which btnCreate_Click passes straight to the
                ' opportunity create call.
                For Each oContact In Me.cOpportunity.GetContacts(Nothing)

                    Me.ListBoxContacts.Items.Add(oContact, True)
                Next
            Else
                ' Unreachable for the two defined enum values; any other value leaves the list
                ' empty.
                Exit Sub
            End If

        Catch ex As Exception
            LogError.Write(ex, "PopulateContactList")
        End Try

    End Sub

    ''' <summary>
    ''' Binds the template list box through a word processor filter, then restores the template
    ''' index last used for this object type.
    ''' </summary>
    Private Sub PopulateTemplateList()
        Dim sTplSelectType As String
        Dim iIndex As Integer
        Try

            ' Check that the add-on is loaded
            If DocEngine.ACTAPP Is Nothing Then
                ' Warns and returns before any binding, so the template list stays empty.
                MessageBox.Show("ACT did not load the Gallanex DocEngine add-on.", "Gallanex Verb", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            ' Instead of reading a file per account, we will read ALL files and
            ' set the datasource filter to only show TPL type files.
            ' Alternatively, if the user is using ACT Rich text editor, show
            ' only non-tpl files.  This is for compatibility in case they accidently
            ' use a TPL file.
            '
            ' Check the Default Word Processor entry to see if ACT WordProcessor is enabled.
            Dim sDefaultWP As String = Me.HostFramework.Preferences.UserPreferences.GetStringValue("General/DefaultWordProcessor")
            ' Both "ACT! Word Processor" and "ACT" count as the built-in processor.
            If sDefaultWP = "ACT! Word Processor" Or sDefaultWP = "ACT" Then
                ' With the built-in processor only TPL rows are shown; with any other processor
                ' every row except TPL rows is shown.
                Me.cTemplateTable.DefaultView.RowFilter = "EmailTemplateType = 'TPL'"
            Else
                ' Only files that are not TPL files are shown.
                Me.cTemplateTable.DefaultView.RowFilter = "EmailTemplateType <> 'TPL'"
            End If

            ' Binding a DataTable displays its DefaultView, so the row filter set above decides
            ' which templates appear.
            Me.ListBoxTemplates.DataSource = Me.cTemplateTable
            Me.ListBoxTemplates.DisplayMember = "EmailTemplateTitle"

            ' The key decides which of the two stored template indexes is restored.
            sTplSelectType = String.Empty

            If Me.cObjectType = ACTObjectType.Activity Then
                sTplSelectType = "SelectedTemplate.Activity"
            ElseIf Me.cObjectType = ACTObjectType.Opportunity Then
                sTplSelectType = "SelectedTemplate.Opportunity"
            Else
                Exit Sub
            End If

            ' An empty value means no template has been used yet for this object type, so nothing
            ' is preselected.
            If Not DocEngine.Preferences.GetValue(sTplSelectType) = String.Empty Then
                ' This message appears only when a saved index exists but the table has no rows at
                ' all.
                If Me.cTemplateTable.Rows.Count = 0 Then
                    MessageBox.Show("Please click on the 'Templates' button to add any pre-designed email templates.", "ASE", MessageBoxButtons.OK)
                Else
                    ' The saved value is a position in the filtered list, written by
                    ' btnCreate_Click.
                    iIndex = CInt(DocEngine.Preferences.GetValue(sTplSelectType))
                    ' A saved index that is now too large is clamped to the last item, e.g. saved
                    ' 7 with five items shown selects index 4.
                    If iIndex > ListBoxTemplates.Items.Count - 1 Then
                        Me.ListBoxTemplates.SelectedIndex = Me.ListBoxTemplates.Items.Count - 1
                    Else
                        Me.ListBoxTemplates.SelectedIndex = CInt(DocEngine.Preferences.GetValue(sTplSelectType))
                    End If
                End If
            End If

        Catch ex As Exception
            ' The tag is the same for both object types.
            LogError.Write(ex, "PopulateTemplateList:Activity")
        End Try
    End Sub

#End Region

#Region "Create Document buttons"

    ''' <summary>
    ''' Control to only enable the Create button when one of more contacts is selected.
    ''' </summary>
    ''' <param name="sender">The form</param>
    ''' <param name="e">The event args</param>
    ''' <remarks></remarks>
    Private Sub CheckedListBox1_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles ListBoxContacts.ItemCheck
        ' ItemCheck fires before the checked state changes, so CheckedIndices still holds the old
        ' count and the code adjusts it by one.
        Try
            If e.NewValue = CheckState.Checked Then
                ' Example: with two contacts checked, checking a third shows "Create [3]".
                Me.btnCreate.Text = "&Create [" & (Me.ListBoxContacts.CheckedIndices.Count + 1).ToString & "]"
                Me.btnCreate.Enabled = True
            Else
                ' Example: with one contact checked, unchecking it shows "Create [0]" and disables
                ' the button.
                Me.btnCreate.Text = "&Create [" & (Me.ListBoxContacts.CheckedIndices.Count - 1).ToString & "]"
                If Me.ListBoxContacts.CheckedIndices.Count - 1 = 0 Then
                    Me.btnCreate.Enabled = False
                Else
                    Me.btnCreate.Enabled = True
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "CheckedListBox1_ItemCheck")
        End Try
    End Sub

    ''' <summary>
    ''' Control to create the document.
    ''' check on Attach to opportunity on creation
    ''' </summary>
    ''' <param name="sender">The form</param>
    ''' <param name="e">The event args</param>
    ''' <remarks></remarks>
    Private Sub btnCreate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCreate.Click
        ' Options are saved before the template check, so they persist even when creation stops
        ' for lack of a template.
        Try

            ' Values are stored as "TRUE"/"FALSE" text, matching the tests in RefreshControls.
            DocEngine.Preferences.SetValue("Document.UniquePerContact", IIf(chkUnique.Checked, "TRUE", "FALSE"))
            DocEngine.Preferences.SetValue("Document.CreateHistory", IIf(chkCreateHistory.Checked, "TRUE", "FALSE"))
            DocEngine.Preferences.SetValue("Document.Attach", IIf(chkAttach.Checked, "TRUE", "FALSE"))
            ' The combo's selected item is stored as is; RefreshControls selects it again by its
            ' text.
            DocEngine.Preferences.SetValue("Document.BeforeAttach", Me.cboBefore.SelectedItem)
            DocEngine.Preferences.SetValue("Document.AfterAttach", Me.cboAfter.SelectedItem)
            DocEngine.Preferences.SetValue("Document.AutoExpandLineItems", IIf(chkAutoExpand.Checked, "TRUE", "FALSE"))

            ''''''''''''''''''''''''''''''''''''''
            ' PRINT DOCUMENTS
            Dim bAutoExpandTable As Boolean = chkAutoExpand.Checked

            ' Nothing is created without a selected template; the form stays open so the user can
            ' choose one.
            If Me.ListBoxTemplates.SelectedItem Is Nothing Then
                MessageBox.Show("Please select a template to use when printing from the list on the bottom.", DocEngine.AssemblyInfo.Product, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            If Me.cObjectType = ACTObjectType.Activity Then
                ' Saves the position in the filtered list so that PopulateTemplateList can restore
                ' it next time.
                DocEngine.Preferences.SetValue("SelectedTemplate.Activity", CStr(ListBoxTemplates.SelectedIndex))
                ' One print call runs for each checked contact; the contact is looked up through
                ' GetCurrentContact from the ActivityContact key.
                For Each iItem As Object In ListBoxContacts.CheckedItems
                    Gallanex.Common.DocEngine.Document.ActivityPrintFromTemplate(Me.HostFramework, Me.cActivity, Me.GetCurrentContact(CType(iItem, ActivityContact).Key.ToString, False), CStr(Me.ListBoxTemplates.SelectedItem.Row.Item("EmailTemplateLocation")), Me.txtDocumentname.Text.Trim(), False, bAutoExpandTable)
                Next

            Else
                ' The same restore mechanism as the activity branch, under the opportunity key.
                DocEngine.Preferences.SetValue("SelectedTemplate.Opportunity", CStr(ListBoxTemplates.SelectedIndex))

                For Each iItem As Object In ListBoxContacts.CheckedItems

                    ' With the option on, each checked contact gets its own document built from
                    ' the same template and name.
                    If chkUnique.Checked = True Then
                        ' Create a unique document for each contact
                        Gallanex.Common.DocEngine.Document.OpportunityCreateFromTemplate(Me.HostFramework, Me.cOpportunity, CType(iItem, Contact), CStr(Me.ListBoxTemplates.SelectedItem.Row.Item("EmailTemplateLocation")), txtDocumentname.Text, chkCreateHistory.Checked, chkAttach.Checked, cboBefore.SelectedIndex, cboAfter.SelectedIndex, bAutoExpandTable)
                    Else
                        ' Create a single document for first contact and attach to opportunity.
                        Dim contact1 As Contact = Nothing
                        ' The shared document uses the opportunity's first contact, not the first
                        ' checked one; contact1 stays Nothing when the opportunity has no
                        ' contacts.
                        Dim contactList As ContactList = Nothing
                        contactList = Me.cOpportunity.GetContacts(Nothing)
                        If contactList.Count > 0 Then
                            contact1 = contactList.Item(0)
                        End If
                        ' The combo positions, not their texts, are passed to the engine.
                        Gallanex.Common.DocEngine.Document.OpportunityCreateFromTemplate(Me.HostFramework, Me.cOpportunity, contact1, CStr(Me.ListBoxTemplates.SelectedItem.Row.Item("EmailTemplateLocation")), txtDocumentname.Text, chkCreateHistory.Checked, chkAttach.Checked, cboBefore.SelectedIndex, cboAfter.SelectedIndex, bAutoExpandTable)
                        ' Leaving the loop after the first pass makes one shared document, however
                        ' many contacts are checked.
                        Exit For
                    End If
                Next
                ' Only the opportunity branch sets a result and closes the form.
                DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            End If

        Catch ex As Exception
            ' The tag identifies the create button in the error log.
            LogError.Write(ex, "btnCreate_Click")
        End Try
    End Sub

#End Region


#Region "Template buttons"

    ''' <summary>
    ''' Add a template file 
    ''' </summary>
    ''' <param name="sFileNameAndPath">The full path to the template file</param>
    ''' <remarks></remarks>
    Private Sub AddTemplate(ByVal sFileNameAndPath As String)
        ' Adds a row for a template file unless its full path is already listed, then saves and
        ' refreshes.
        Dim bExists As Boolean
        Dim oDataRow As DataRow

        Dim oEmailTemplateDataRow As DataRow
        Try

            ' Check if it exists
            bExists = False
            ' Compares the stored path column with the full path; the scan goes on to the end even
            ' after a match.
            For Each oDataRow In cTemplateTable.Rows
                If oDataRow.Item("EmailTemplateLocation") = sFileNameAndPath Then
                    bExists = True
                End If
            Next

            If bExists Then
                ' A duplicate path only shows this message; the table is left unchanged.
                MessageBox.Show("That template is in the list.", AssemblyInfo.Product, MessageBoxButtons.OK, MessageBoxIcon.Information)

            Else
                ' Example: "C:\T\Quote.adt" gives the title "Quote.adt" and the type "ADT", taken
                ' from the text after the last dot in upper case.
                oEmailTemplateDataRow = cTemplateTable.NewRow()
                oEmailTemplateDataRow.Item("Guid") = Guid.NewGuid
                oEmailTemplateDataRow.Item("EmailTemplateTitle") = sFileNameAndPath.Substring(sFileNameAndPath.LastIndexOf("\") + 1)
                oEmailTemplateDataRow.Item("EmailTemplateLocation") = sFileNameAndPath
                oEmailTemplateDataRow.Item("EmailTemplateType") = sFileNameAndPath.Substring(sFileNameAndPath.LastIndexOf(".") + 1).ToUpper()

                ' Adding the row to the shared table makes it visible to the bound list box.
                cTemplateTable.Rows.Add(oEmailTemplateDataRow)

                ' Save comes before refresh, so the stored template list already holds the new
                ' row.
                DocEngine.Preferences.SaveXMLTemplatesALL()
 
                ' Rebuilds the contacts, both template lists and the options.
                RefreshControls()

            End If

        Catch ex As Exception
            ' Rethrown rather than logged, so the calling button handler logs it under its own
            ' tag.
            Throw ex
        End Try


    End Sub

    ''' <summary>
    ''' Add button control
    ''' </summary>
    ''' <param name="sender">The form</param>
    ''' <param name="e">The event args</param>
    ''' <remarks></remarks>
    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        ' Errors from AddTemplate surface here and are logged.
        Try

            ' The first use opens in the workgroup templates folder; later uses reopen the folder
            ' of the last pick.
            If OpenFileDialog1.InitialDirectory = String.Empty Then
                OpenFileDialog1.InitialDirectory = DocEngine.ACTAPP.ActFramework.SupplementalFileManager.Workgroup.Path & "\templates\"
            End If
            ' Clears the previous pick so the dialog starts with an empty name.
            OpenFileDialog1.FileName = Nothing

            Dim sDefaultWP As String = Me.HostFramework.Preferences.UserPreferences.GetStringValue("General/DefaultWordProcessor")
            ' The first filter entry and the default extension follow the word processor, so the
            ' dialog opens on TPL or on ADT files.
            If sDefaultWP = "ACT! Word Processor" Or sDefaultWP = "ACT" Then
                OpenFileDialog1.DefaultExt = "tpl"
                OpenFileDialog1.Filter = "ACT! Word Processor Template (*.tpl)|*.tpl|Rich Text Format (*.rtf)|*.rtf|Web Document (*.htm, *html)|*.htm|Word Document (*.doc)|*.doc|All Files| *.*"

            Else
                OpenFileDialog1.DefaultExt = "adt"
                OpenFileDialog1.Filter = "Microsoft Word Template (*.adt)|*.adt|Rich Text Format (*.rtf)|*.rtf|Web Document (*.htm, *html)|*.htm|Word Document (*.doc)|*.doc|All Files| *.*"

            End If

            OpenFileDialog1.Title = "Select email tempalte"

            If OpenFileDialog1.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                ' Only a confirmed pick adds a template.
                AddTemplate(OpenFileDialog1.FileName)

                ' Example: picking "C:\T\Quote.adt" makes "C:\T\" the next starting folder.
                OpenFileDialog1.InitialDirectory = OpenFileDialog1.FileName.Substring(0, OpenFileDialog1.FileName.LastIndexOf("\")) + "\"
            End If

        Catch ex As Exception
            LogError.Write(ex, "btnAdd_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Remove button control
    ''' </summary>
    ''' <param name="sender">The form</param>
    ''' <param name="e">The event args</param>
    ''' <remarks></remarks>
    Private Sub btnRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemove.Click
        Dim sName As String
        Dim oDataROw As DataRow

        Try


            ' Removal needs exactly one selected item, because the row is found from that item's
            ' path.
            If Me.listViewTemplates.SelectedItems.Count = 1 Then

                ' Column 0 holds the template title shown in the confirmation prompt.
                sName = Me.listViewTemplates.SelectedItems.Item(0).SubItems(0).Text

                ' Confirm delete
                If MessageBox.Show("Remove template named:" & sName & "?", AssemblyInfo.Product, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then

                    ' Matches on the trimmed path column and deletes only the first matching row.
                    For Each oDataROw In cTemplateTable.Rows
                        If oDataROw.Item("EmailTemplateLocation").ToString.Trim = Me.listViewTemplates.SelectedItems.Item(0).SubItems(1).Text.ToString.Trim Then
                            oDataROw.Delete()
                            Exit For
                        End If
                    Next

                    ' Saves the template list after the row is deleted and before the lists are
                    ' rebuilt.
                    DocEngine.Preferences.SaveXMLTemplatesALL()
              
                    ' Rebuilds both template lists from the table.
                    RefreshControls()

                End If
            Else
                ' Shown when no item or more than one item is selected.
                MessageBox.Show("Please select a template form the list.", AssemblyInfo.Product, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

        Catch ex As Exception
            LogError.Write(ex, "btnRemove_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Edit button control
    ''' </summary>
    ''' <param name="sender">The form</param>
    ''' <param name="e">The event args</param>
    ''' <remarks></remarks>
    Private Sub btnEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEdit.Click
        Dim sFilename As String
        Dim oFrmMain As frmMain

        Try
            ' Acts on the first selected item only.
            If Not Me.listViewTemplates.SelectedItems.Count = 0 Then
                sFilename = Me.listViewTemplates.SelectedItems.Item(0).SubItems(1).Text
                ' TPL templates open in the frmMain editor; every other type goes to the document
                ' opener.
                If sFilename.ToUpper.EndsWith(".TPL") Then
                    ' The object type name tells frmMain whether it serves an activity or an
                    ' opportunity.
                    oFrmMain = New frmMain(DocEngine.ACTAPP, False, Nothing, Me.cObjectType.ToString)
                    oFrmMain.ShowDialog(sFilename, False)
                Else
                    Gallanex.Common.DocEngine.MergeDocuments.DocumentOpen(sFilename, Nothing)
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "btnEdit_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Attachments button control
    ''' </summary>
    ''' <param name="sender">The form</param>
    ''' <param name="e">The event args</param>
    ''' <remarks></remarks>
    Private Sub btnAttachments_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAttachments.Click
        Dim sFilename As String
        Dim oFrmMain As frmMain

        Try

        Catch ex As Exception
            LogError.Write(ex, "btnEdit_Click")
        End Try
    End Sub


    ''' <summary>
    ''' Templates button control
    ''' </summary>
    ''' <param name="sender">The form</param>
    ''' <param name="e">The event args</param>
    ''' <remarks></remarks>
    Private Sub btnTemplates_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTemplates.Click
        ' Toggles between two client heights, 650 to show the template panel and 480 to hide it;
        ' any other height expands the form.
        If Me.ClientSize.Height = 650 Then
            ' The arrow in the caption shows which way the next click will resize the form.
            Me.btnTemplates.Text = "&Templates ->"
            Me.ClientSize = New Size(Me.ClientSize.Width, 480)
        Else
            Me.btnTemplates.Text = "&Templates <-"
            Me.ClientSize = New Size(Me.ClientSize.Width, 650)
        End If
    End Sub


    ''' <summary>
    ''' Remove, Edit and Copy all need a selected template, so they are enabled only while one is
    ''' selected.
    ''' </summary>
    Private Sub listView1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles listViewTemplates.SelectedIndexChanged
        If Not Me.listViewTemplates.SelectedItems.Count = 0 Then
            Me.btnRemove.Enabled = True
            Me.btnEdit.Enabled = True
            Me.btnDup.Enabled = True
        Else
            Me.btnRemove.Enabled = False
            Me.btnEdit.Enabled = False
            Me.btnDup.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Double-clicking opens the template the same way as the Edit button.
    ''' </summary>
    Private Sub listViewTemplates_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles listViewTemplates.DoubleClick
        Dim sFilename As String
        Dim oFrmMain As frmMain
        Try
            If Not Me.listViewTemplates.SelectedItems.Count = 0 Then
                sFilename = Me.listViewTemplates.SelectedItems.Item(0).SubItems(1).Text
                If sFilename.ToUpper.EndsWith(".TPL") Then
                    oFrmMain = New frmMain(DocEngine.ACTAPP, False, Nothing, Me.cObjectType.ToString)
                    oFrmMain.ShowDialog(Me.listViewTemplates.SelectedItems.Item(0).SubItems(1).Text, False)
                Else
                    Gallanex.Common.DocEngine.MergeDocuments.DocumentOpen(sFilename, Nothing)
                End If
            End If

        Catch ex As Exception
            LogError.Write(ex, "listViewTemplates_DoubleClick")
        End Try
    End Sub

    ''' <summary>
    ''' Dup button control
    ''' </summary>
    ''' <param name="sender">The form</param>
    ''' <param name="e">The event args</param>
    ''' <remarks></remarks>
    Private Sub btnDup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDup.Click
        Dim sOldFile As String
        Dim sFilename As String
        Dim sPath As String
        Dim oSaveFileDialog As SaveFileDialog

        Try
            ' Copies the first selected template to a new file chosen by the user and lists the
            ' copy.
            If Not Me.listViewTemplates.SelectedItems.Count = 0 Then
                ' The path is upper-cased, so the split parts and the extension below are upper
                ' case as well.
                sOldFile = Me.listViewTemplates.SelectedItems.Item(0).SubItems(1).Text.ToUpper
                ' Example: "C:\T\QUOTE.TPL" splits into "QUOTE.TPL" and "C:\T\".
                sFilename = sOldFile.Substring(sOldFile.LastIndexOf("\") + 1)
                sPath = sOldFile.Substring(0, sOldFile.LastIndexOf("\") + 1)

                oSaveFileDialog = New SaveFileDialog

                ' A TPL source limits the save dialog to TPL; any other source limits it to its
                ' own extension.
                If sOldFile.ToUpper.EndsWith(".TPL") Then
                    oSaveFileDialog.Filter = "ACT Template (*.TPL)|*.TPL"
                Else
                    oSaveFileDialog.Filter = "Template (*" & System.IO.Path.GetExtension(sOldFile) & ")|*" & System.IO.Path.GetExtension(sOldFile)
                End If

                ' The save dialog opens in the source file's folder.
                oSaveFileDialog.InitialDirectory = sPath
                oSaveFileDialog.FilterIndex = 1
                oSaveFileDialog.RestoreDirectory = True

                If oSaveFileDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    ' The final argument allows an existing destination file to be overwritten.
                    File.Copy(sOldFile, oSaveFileDialog.FileName, True)
                    ' AddTemplate registers the copy unless its path is already listed, then saves
                    ' and refreshes.
                    AddTemplate(oSaveFileDialog.FileName)

                    oSaveFileDialog.InitialDirectory = oSaveFileDialog.FileName.Substring(0, oSaveFileDialog.FileName.LastIndexOf("\")) + "\"
                End If

            End If
        Catch ex As Exception
            LogError.Write(ex, "btnDup_Click")
        End Try
    End Sub

#End Region

#Region "Options panel related methods"
    ''' <summary>
    ''' The before and after actions only matter when the document is attached, so they are enabled
    ''' only then.
    ''' </summary>
    Private Sub chkAttach_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkAttach.CheckedChanged
        Me.cboBefore.Enabled = Me.chkAttach.Checked
        Me.cboAfter.Enabled = Me.chkAttach.Checked
    End Sub

    ''' <summary>
    ''' OK lets the user pick a file and stores its path as "Email.Template"; Cancel clears that
    ''' preference to an empty string.
    ''' </summary>
    Private Sub btnSelectEmailTemplate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectEmailTemplate.Click
        If MessageBox.Show("Click 'OK' to select a template on the next window." & ControlChars.Cr & _
                           ControlChars.Cr & "This template will be used to fill in the email 'body' " & ControlChars.Cr & _
                           "or could be used as the 'signature' file." & ControlChars.Cr & _
                           ControlChars.Cr & "Click 'CANCEL' to clear the current template.", DocEngine.AssemblyInfo.Product, MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = Windows.Forms.DialogResult.OK Then
            ' Uses the same starting folder rules as the Add button.
            If OpenFileDialog1.InitialDirectory = String.Empty Then
                OpenFileDialog1.InitialDirectory = DocEngine.ACTAPP.ActFramework.SupplementalFileManager.Workgroup.Path & "\templates\"
            End If
            OpenFileDialog1.FileName = Nothing

            ' Same file filters by word processor as in btnAdd_Click.
            Dim sDefaultWP As String = Me.HostFramework.Preferences.UserPreferences.GetStringValue("General/DefaultWordProcessor")
            If sDefaultWP = "ACT! Word Processor" Or sDefaultWP = "ACT" Then
                OpenFileDialog1.DefaultExt = "tpl"
                OpenFileDialog1.Filter = "ACT! Word Processor Template (*.tpl)|*.tpl|Rich Text Format (*.rtf)|*.rtf|Web Document (*.htm, *html)|*.htm|Word Document (*.doc)|*.doc|All Files| *.*"

            Else
                OpenFileDialog1.DefaultExt = "adt"
                OpenFileDialog1.Filter = "Microsoft Word Template (*.adt)|*.adt|Rich Text Format (*.rtf)|*.rtf|Web Document (*.htm, *html)|*.htm|Word Document (*.doc)|*.doc|All Files| *.*"

            End If

            OpenFileDialog1.Title = "Select email tempalte"

            If OpenFileDialog1.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                ' Only the preference is changed; the template table is not touched.
                DocEngine.Preferences.SetValue("Email.Template", OpenFileDialog1.FileName)

                ' Remembers the folder of the chosen file for the next dialog.
                OpenFileDialog1.InitialDirectory = OpenFileDialog1.FileName.Substring(0, OpenFileDialog1.FileName.LastIndexOf("\")) + "\"
            End If
        Else
            ' Cancel here clears the stored template rather than keeping it.
            DocEngine.Preferences.SetValue("Email.Template", "")
        End If

    End Sub

    ''' <summary>
    ''' The email template choice only applies when the after action is "Email Document".
    ''' </summary>
    Private Sub cboAfter_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboAfter.SelectedIndexChanged
        If Me.cboAfter.SelectedItem.ToString = "Email Document" Then
            Me.btnSelectEmailTemplate.Enabled = True
        Else
            Me.btnSelectEmailTemplate.Enabled = False
        End If
    End Sub
#End Region

#Region "Options panel preference related methods"

    ''' <summary>
    ''' Opens the options dialog on the shared preferences object and disposes it once it closes.
    ''' </summary>
    Private Sub bntOptions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bntOptions.Click
        Dim oOptions As frmDialogPrintv12Options
        Dim tablePref As PreferencesDataSet

        tablePref = DocEngine.Preferences

        ' The dialog gets the same preferences object the form uses, so any change it makes is
        ' read by the next RefreshControls.
        oOptions = New frmDialogPrintv12Options(Me.HostFramework, tablePref)
        ' Assigns back the same reference that was read above.
        DocEngine.Preferences = tablePref

        oOptions.ShowDialog()
        ' The modal dialog is disposed as soon as it closes.
        oOptions.Dispose()
    End Sub

#End Region

End Class
