' Lets the user set up a document-print button: which template file or extended report it uses,
' what happens before and after the document is made, how the document is named from entity
' fields, and the button's preview text and image. The constructor copies the button's stored
' values into the controls, loads the preference objects and the entity manager, and fills the
' entity-name and run-mode lists. It then calls PopulateListTemplates, which refills the template
' list and the naming-field list, and runs again when the type or entity name changes. Template,
' attach and naming settings go back to the button in btnSave_Click, but the run mode is written
' to PreferencesPrint as soon as it is picked, and the email template as soon as it is chosen.
Imports System.Windows.Forms
Imports System.ComponentModel
Imports System.IO
Imports Gallanex.Common.Classes.Objects
Imports Gallanex.Common
Imports Gallanex.Common.Data
Imports Gallanex.Common.Classes.CustomControls
Imports DevExpress.XtraEditors.Controls
Imports Gallanex.Common.Utilities
Imports Act.Framework
Imports Act.Framework.CustomEntities
Imports Act.Framework.Globals
Imports Act.Framework.MutableEntities
Imports Act.Framework.ComponentModel
Imports System.Runtime.InteropServices
Imports Gallanex.Common.DocEngine.Reports
Imports Gallanex.Common.DocEngine


Partial Public Class wzdGetPrintDocument
    Private HostFramework As ActFramework
    ''' <summary>
    ''' Decides whether templates come from the shared folder or from a folder per entity, and is
    ''' indexed by entity name to get that folder.
    ''' </summary>
    Private Preferences As Preferences_Impact
    Private PreferencesEntity As Preferences_View
    ''' <summary>
    ''' Holds the report run mode under the key "Report.RunMode.v12", which the constructor reads
    ''' and cboRunReportMode_SelectedIndexChanged writes.
    ''' </summary>
    Private PreferencesPrint As PreferencesDataSet
    ''' <summary>
    ''' Set only when a custom entity descriptor is found for Entityname. It is used to filter
    ''' extended reports by table name and to list custom entity field aliases.
    ''' </summary>
    Public Property EntityManager() As CustomSubEntityManager(Of CustomSubEntityGallanex)
    Private Property EntityDescriptor() As CustomEntityDescriptor
    Private Entityname As String = ""
    ''' <summary>
    ''' The button being edited. The constructor reads it, and btnSave_Click and
    ''' btnSelectEmailTemplate_Click write to it.
    ''' </summary>
    Private ButtonPrint As ButtonPrintDocumentGallanex

#Region "Properties"
    ''' <summary>
    ''' Gives the file extension used as the template-folder mask: "TPL" when the default word
    ''' processor preference is "ACT! Word Processor" or "ACT", and "DOC" for any other value,
    ''' including an empty one.
    ''' </summary>
    Private ReadOnly Property TemplateExtensions() As String
        Get
            Dim sFileExt As String = String.Empty
            Select Case HostFramework.Preferences.UserPreferences.GetStringValue("General/DefaultWordProcessor")
                Case "ACT! Word Processor", "ACT"
                    sFileExt = "TPL"
                Case Else
                    sFileExt = "DOC"
            End Select
            Return sFileExt
        End Get
    End Property
#End Region

#Region " Constructors "


    Public Sub New(ByVal HostFramework As ActFramework, ByVal Entityname As String, ByVal ButtonPrintDocumentGallanex As ButtonPrintDocumentGallanex)
        MyBase.New()
        InitializeComponent()
        Me.HostFramework = HostFramework
        Me.Entityname = Entityname
        ButtonPrint = ButtonPrintDocumentGallanex
        ' The stored text "_blank" means no text, so it is shown as an empty box and an empty
        ' preview caption.
        txtButtonText.Text = CStr(IIf(ButtonPrint.ButtonText = "_blank", "", ButtonPrint.ButtonText))
        uiBtnDesign.Text = txtButtonText.Text
        uiBtnDesign.ImageOptions.Image = ButtonPrint.Image
        chkPreviewEmail.Checked = ButtonPrint.PreviewEmail

        ' Attach steps are stored as list indices, so the item order in both lists must match the
        ' stored numbers. cboBefore is set first because cboAfter's change handler may override
        ' it. For example, a stored AfterAttach of 3 forces cboBefore to 4, whatever BeforeAttach
        ' held.
        Me.cboBefore.SelectedIndex = Me.ButtonPrint.BeforeAttach
        Me.cboAfter.SelectedIndex = Me.ButtonPrint.AfterAttach
        btnSave.Enabled = True

        Try
            Me.PreferencesPrint = New PreferencesDataSet(GallanexEnumorators.GetPreferencePath & "\" & GallanexEnumorators.GallanexSupportFolder & "\Gallanex.Common.DocEngine\")
            Dim sPreferencesPathToImpact As String = GallanexEnumorators.GetPreferencePath & "\" & GallanexEnumorators.GallanexSupportFolder & "Gallanex.UI.Toolkit\"
            Me.PreferencesEntity = New Preferences_View(sPreferencesPathToImpact, Me.HostFramework.SupplementalFileManager.Workgroup.Path.ToString(), Me.HostFramework.CurrentDatabase, Me.Entityname, False, String.Empty)
            Me.Preferences = New Preferences_Impact(sPreferencesPathToImpact, Me.HostFramework.SupplementalFileManager.Workgroup.Path.ToString(), Me.HostFramework.CurrentDatabase)
            ' If no descriptor is found, EntityManager stays Nothing and only the built-in entity
            ' paths below can use it safely.
            Me.EntityDescriptor = CustomSubEntity.GetCustomEntityDescriptor(Me.HostFramework, Entityname)
            If Not EntityDescriptor Is Nothing Then
                Me.EntityManager = CType(Me.HostFramework.CustomEntities.GetSubEntityManager(Of CustomSubEntityGallanex)(Me.EntityDescriptor), CustomSubEntityManager(Of CustomSubEntityGallanex))
            End If

            cboDocEntityName.Items.Clear()
            ' The form's own entity comes first, so the fallback of index 0 below selects it.
            cboDocEntityName.Items.Add(Me.Entityname)
            cboDocEntityName.Items.Add("Contact")
            cboDocEntityName.Items.Add("Company")
            cboDocEntityName.Items.Add("Group")
            cboDocEntityName.Items.Add("Opportunity")


            If ButtonPrint.DocEntityName <> String.Empty Then
                cboDocEntityName.SelectedValue = ButtonPrint.DocEntityName
            Else
                If cboDocEntityName.Items.Count > 0 Then cboDocEntityName.SelectedIndex = 0
            End If
            ' The order of these items must match the index mapping here and in
            ' cboRunReportMode_SelectedIndexChanged. Index 0 to 4 correspond to ProcessAutoRun,
            ' InternalRun, InternalAutoRun, ProcessStart and ProcessStartAdmin.
            cboRunReportMode.Items.Add(New ObjectNamed(RunMode.ProcessAutoRun, "Process Create ( Autorun )"))
            cboRunReportMode.Items.Add(New ObjectNamed(RunMode.InternalRun, "Prompt for criteria"))
            cboRunReportMode.Items.Add(New ObjectNamed(RunMode.InternalAutoRun, "No prompt (uses last criteria)"))
            cboRunReportMode.Items.Add(New ObjectNamed(RunMode.ProcessStart, "External Prompt for criteria"))
            cboRunReportMode.Items.Add(New ObjectNamed(RunMode.ProcessStartAdmin, "External No prompt (uses last criteria and local admin)"))
            cboRunReportMode.DisplayMember = "Name"
            ' For example, a stored "InternalAutoRun" selects index 2, shown as "No prompt (uses
            ' last criteria)". An empty or unknown value falls to index 0.
            Dim sRunMode As String = Me.PreferencesPrint.GetValue("Report.RunMode.v12")
            Select Case sRunMode
                Case "ProcessAutoRun"
                    cboRunReportMode.SelectedIndex = 0
                Case "InternalRun"
                    cboRunReportMode.SelectedIndex = 1
                Case "InternalAutoRun"
                    cboRunReportMode.SelectedIndex = 2
                Case "ProcessStart"
                    cboRunReportMode.SelectedIndex = 3
                Case "ProcessStartAdmin"
                    cboRunReportMode.SelectedIndex = 4
                Case Else
                    cboRunReportMode.SelectedIndex = 0
            End Select

        Catch ex As Exception
            ' A failure anywhere in the preference or entity setup is logged, and construction
            ' goes on to the type and template setup below.
            LogError.Write(ex, "wzdGetPrintDocument")
        End Try
        ' Index 0 lists template files from the preference folder, and index 1 lists extended
        ' reports from the ReportsX properties file.
        CboType.Enabled = True
        CboType.SelectedIndex = 0
        PopulateListTemplates()

    End Sub


#End Region

    ''' <summary>
    ''' Rebuilds the template list for the current type and entity, selects the button's saved
    ''' template where it can, and then rebuilds the naming-field list for the selected document
    ''' entity.
    ''' </summary>
    Private Sub PopulateListTemplates()
        ' Both handlers are detached while the list is cleared and refilled, so those changes
        ' neither toggle Save nor call back into this method. Re-adding them at the end keeps
        ' exactly one subscription each, including the Handles one on lstTemplates.
        RemoveHandler lstTemplates.SelectedIndexChanged, AddressOf ListBox1_SelectedIndexChanged
        RemoveHandler CboType.SelectedIndexChanged, AddressOf CboType_SelectedIndexChanged
        lstTemplates.Items.Clear()
        If CboType.SelectedIndex = 1 Then
            Dim fldrNewReportsFolder As String = String.Concat(HostFramework.SupplementalFileManager.Workgroup.Path.ToString(), "\Gallanex\ReportsX\")
            If IO.Directory.Exists(fldrNewReportsFolder) Then
                Dim sReportsPropertiesFile As String = String.Concat(fldrNewReportsFolder, "\Extended Reports Properties.xml")
                If IO.File.Exists(sReportsPropertiesFile) Then
                    ' The columns are declared before ReadXml so the rows read from the file take
                    ' these types, for example Boolean for Dataset and Autorun.
                    Dim tblXMLRows As New DataTable("CustomReports")
                    tblXMLRows.Columns.Add("Dataset", GetType(Boolean))
                    tblXMLRows.Columns.Add("Category", GetType(String))
                    tblXMLRows.Columns.Add("ReportName", GetType(String))
                    tblXMLRows.Columns.Add("Description", GetType(String))
                    tblXMLRows.Columns.Add("Author", GetType(String))
                    tblXMLRows.Columns.Add("HideReportRunner", GetType(String))
                    tblXMLRows.Columns.Add("AccessInContacts", GetType(String))
                    tblXMLRows.Columns.Add("AccessInCompanies", GetType(String))
                    tblXMLRows.Columns.Add("AccessInGroups", GetType(String))
                    tblXMLRows.Columns.Add("AccessInOpportunities", GetType(String))
                    tblXMLRows.Columns.Add("AccessInTaskList", GetType(String))
                    tblXMLRows.Columns.Add("AccessInCustom", GetType(String))
                    tblXMLRows.Columns.Add("CustomTableName", GetType(String))
                    tblXMLRows.Columns.Add("Security", GetType(String))
                    tblXMLRows.Columns.Add("Location", GetType(String))
                    tblXMLRows.Columns.Add("Edited", GetType(String))
                    tblXMLRows.Columns.Add("Autorun", GetType(Boolean))
                    tblXMLRows.Columns.Add("Table", GetType(String))

                    tblXMLRows.ReadXml(sReportsPropertiesFile)
                    For Each aRow As DataRow In tblXMLRows.Rows
                        ' Entityname is compared exactly as written, so only the upper-case
                        ' built-in names list every report row. Any other name lists a row only
                        ' when its CustomTableName matches the custom entity's display name,
                        ' ignoring case. For example, "projects" matches "Projects". Each item is
                        ' shown as the report name plus ".REPX".
                        Select Case Me.Entityname
                            Case "CONTACT"
                                Me.lstTemplates.Items.Add(New ImageListBoxItem(aRow("ReportName") + ".REPX", 0))
                            Case "COMPANY"
                                Me.lstTemplates.Items.Add(New ImageListBoxItem(aRow("ReportName") + ".REPX", 0))
                            Case "GROUP"
                                Me.lstTemplates.Items.Add(New ImageListBoxItem(aRow("ReportName") + ".REPX", 0))
                            Case "OPPORTUNITY"
                                Me.lstTemplates.Items.Add(New ImageListBoxItem(aRow("ReportName") + ".REPX", 0))
                            Case "TASKLIST"
                                Me.lstTemplates.Items.Add(New ImageListBoxItem(aRow("ReportName") + ".REPX", 0))
                            Case Else
                                If Not Me.EntityManager Is Nothing Then
                                    If aRow("CustomTableName").ToString.ToUpper = Me.EntityManager.ManagedEntity.DisplayName.ToUpper Then
                                        Me.lstTemplates.Items.Add(New ImageListBoxItem(aRow("ReportName") + ".REPX", 0))
                                    End If
                                End If
                        End Select
                    Next
                End If
            End If
        Else
            Dim sFolder As String = String.Empty
            ' The shared setting picks the shared folder. Otherwise Preferences supplies the
            ' folder set up for this entity.
            If Me.Preferences.SharedPreferences Then
                sFolder = PreferencesEntity.PreferenceFolderShared
            Else
                sFolder = Me.Preferences(Me.Entityname)
            End If
            Dim oFiles() As IO.FileInfo
            Dim oFolder As New DirectoryInfo(sFolder)
            ' The mask is "*.TPL" or "*.DOC". A three-letter extension pattern in GetFiles also
            ' matches longer extensions, so "*.DOC" returns ".docx" files as well.
            oFiles = oFolder.GetFiles("*." & TemplateExtensions.ToString)
            For Each oFile As FileInfo In oFiles
                ' Files whose names begin with "~" are left out of the list.
                If Not oFile.Name.StartsWith("~") Then Me.lstTemplates.Items.Add(New ImageListBoxItem(oFile.Name, 0))
            Next
            ' Select nothing first
            Me.lstTemplates.SelectedIndex = -1

            ' The saved TemplateNameAndPath holds a workgroup-relative path, so only its file name
            ' is compared with the list items.
            For Each itm As DevExpress.XtraEditors.Controls.ImageListBoxItem In Me.lstTemplates.Items
                If itm.Value = IO.Path.GetFileName(Me.ButtonPrint.TemplateNameAndPath) Then
                    Me.lstTemplates.SelectedItem = itm
                    Exit For
                End If
            Next

            'Just make the first report selected.
            If Me.lstTemplates.SelectedIndex = -1 And Me.lstTemplates.Items.Count > 0 Then
                ' Save is enabled here directly because ListBox1_SelectedIndexChanged is detached
                ' at this point and will not react to this selection.
                Me.lstTemplates.SelectedIndex = 0
                Me.btnSave.Enabled = True
            End If
        End If
        AddHandler lstTemplates.SelectedIndexChanged, AddressOf ListBox1_SelectedIndexChanged
        AddHandler CboType.SelectedIndexChanged, AddressOf CboType_SelectedIndexChanged


        Try
            cboDocEntityField.Items.Clear()

            ' The selected document entity decides where the field names come from. Built-in
            ' entities list DisplayName from their field descriptors, and a custom entity lists
            ' its field aliases. Fields without a name are skipped.
            Select Case cboDocEntityName.SelectedValue.ToString.ToUpper
                Case "ACTIVITY"
                    For Each field As DBFieldDescriptor In Me.HostFramework.Activities.GetFieldDescriptors()
                        If Not field.DisplayName Is Nothing Then cboDocEntityField.Items.Add(field.DisplayName)
                    Next
                Case "COMPANY"
                    For Each field As DBFieldDescriptor In Me.HostFramework.Companies.GetFieldDescriptors()
                        If Not field.DisplayName Is Nothing Then cboDocEntityField.Items.Add(field.DisplayName)
                    Next
                Case "CONTACT"
                    For Each field As DBFieldDescriptor In Me.HostFramework.Contacts.GetFieldDescriptors()
                        If Not field.DisplayName Is Nothing Then cboDocEntityField.Items.Add(field.DisplayName)
                    Next
                Case "GROUP"
                    For Each field As DBFieldDescriptor In Me.HostFramework.Groups.GetFieldDescriptors()
                        If Not field.DisplayName Is Nothing Then cboDocEntityField.Items.Add(field.DisplayName)
                    Next
                Case "OPPORTUNITY"
                    For Each field As DBFieldDescriptor In Me.HostFramework.Opportunities.GetFieldDescriptors()
                        If Not field.DisplayName Is Nothing Then cboDocEntityField.Items.Add(field.DisplayName)
                    Next
                Case Else  ' GENERIC
                    For Each field As Act.Framework.CustomEntities.CustomEntityFieldDescriptor In Me.EntityManager.GetCustomEntityFieldDescriptors
                        If Not field.Alias Is Nothing Then cboDocEntityField.Items.Add(field.Alias)
                    Next
            End Select
            cboDocEntityField.Sorted = True

            chkDocNameAppendDate.Checked = ButtonPrint.AppendDate
            chkDocNameUseField.Checked = ButtonPrint.NameFromFields
            ' These lists are usable only when naming from fields is on, the same rule that
            ' chkDocNameUseField_CheckedChanged applies.
            Me.cboDocEntityName.Enabled = Me.chkDocNameUseField.Checked
            Me.cboDocEntityField.Enabled = Me.chkDocNameUseField.Checked
            ' The saved field is restored when there is one. Otherwise the first field is chosen
            ' so Save always has a value to store.
            If ButtonPrint.DocEntityField <> String.Empty Then
                cboDocEntityField.SelectedValue = ButtonPrint.DocEntityField
            Else
                If cboDocEntityField.Items.Count > 0 Then cboDocEntityField.SelectedIndex = 0
            End If

        Catch ex As Exception
            LogError.Write(ex, "LoadListTemplates:Fields")
        End Try


    End Sub
    ''' <summary>
    ''' Save is allowed only while a template is selected.
    ''' </summary>
    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles lstTemplates.SelectedIndexChanged
        Try
            If lstTemplates.SelectedIndex = -1 Then
                btnSave.Enabled = False
            Else
                btnSave.Enabled = True
            End If
        Catch ex As Exception
            LogError.Write(ex, "ListBox1_SelectedIndexChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Each change first resets the default state: cboBefore enabled, preview hidden and the
    ''' template button disabled. It then applies the rules for the chosen index. Index 2 allows an
    ''' email body template and preview. Index 3 locks cboBefore at 4. Index 4 and index 5 lock it
    ''' at 0, and index 5 turns the template button into "Manage Faxes".
    ''' </summary>
    Private Sub cboAfter_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboAfter.SelectedIndexChanged
        cboBefore.Enabled = True
        chkPreviewEmail.Visible = False
        btnSelectEmailTemplate.Enabled = False
        If Me.cboAfter.SelectedIndex = 2 Then '' email
            ' Shows the current email template's name without its folder or extension.
            btnSelectEmailTemplate.Text = "Email Body : " & Computer.JustFileNameNoExt(ButtonPrint.TemplateEmail)
            btnSelectEmailTemplate.Enabled = True
            chkPreviewEmail.Visible = True

        ElseIf Me.cboAfter.SelectedIndex = 3 Then '' Direct Email
            cboBefore.Enabled = False
            cboBefore.SelectedIndex = 4
            chkPreviewEmail.Visible = True
        ElseIf Me.cboAfter.SelectedIndex = 4 Then '' Print Direct
            cboBefore.Enabled = False
            cboBefore.SelectedIndex = 0
        ElseIf Me.cboAfter.SelectedIndex = 5 Then
            cboBefore.Enabled = False
            cboBefore.SelectedIndex = 0
            btnSelectEmailTemplate.Text = "Manage Faxes"
            btnSelectEmailTemplate.Enabled = True
        Else
            btnSelectEmailTemplate.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' When index 5 is selected, this only shows a message. Otherwise OK lets the user pick an
    ''' email body file, and Cancel clears the button's TemplateEmail at once, without waiting for
    ''' Save.
    ''' </summary>
    Private Sub btnSelectEmailTemplate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectEmailTemplate.Click

        If Me.cboAfter.SelectedIndex = 5 Then
            MessageBox.Show("Cannot open 'Windows Fax and Scan' directly. You need to click on the Windows START button and select 'Windows fax and Scan'", "Impact", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        If MessageBox.Show("Click 'OK' to select a template on the next window." & vbCr & vbCr & _
                                    "This template will be used to fill in the email 'body' " & vbCr & _
                                    "or could be used as the 'signature' file." & vbCr & vbCr & _
                                    "Click 'CANCEL' to clear the current template." _
                                    , "Impact", MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = Windows.Forms.DialogResult.OK Then

            ' The workgroup templates folder is used only the first time. After that the folder of
            ' the last chosen file is kept.
            If OpenFileDialog1.InitialDirectory = String.Empty Then
                OpenFileDialog1.InitialDirectory = HostFramework.SupplementalFileManager.Workgroup.Path & "\templates\"
            End If
            OpenFileDialog1.FileName = Nothing
            ' Uses the same word processor preference as TemplateExtensions to choose the default
            ' extension and the filter order.
            Select Case Me.HostFramework.Preferences.UserPreferences.GetStringValue("General/DefaultWordProcessor")
                Case "ACT! Word Processor", "ACT"
                    OpenFileDialog1.DefaultExt = "tpl"
                    OpenFileDialog1.Filter = "ACT! Word Processor Template (*.tpl)|*.tpl|Rich Text Format (*.rtf)|*.rtf|Web Document (*.htm, *html)|*.htm|Word Document (*.doc)|*.doc|All Files| *.*"
                Case Else
                    OpenFileDialog1.DefaultExt = "adt"
                    OpenFileDialog1.Filter = "Microsoft Word Template (*.adt)|*.adt|Rich Text Format (*.rtf)|*.rtf|Web Document (*.htm, *html)|*.htm|Word Document (*.doc)|*.doc|All Files| *.*"
            End Select

            OpenFileDialog1.Title = "Select template"
            If OpenFileDialog1.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                ButtonPrint.TemplateEmail = OpenFileDialog1.FileName
                btnSelectEmailTemplate.Text = "Email Body : " & Computer.JustFileNameNoExt(ButtonPrint.TemplateEmail)
                ' Remembers the chosen file's folder with a trailing backslash. For example,
                ' "C:\T\Body.adt" gives "C:\T\".
                OpenFileDialog1.InitialDirectory = OpenFileDialog1.FileName.Substring(0, OpenFileDialog1.FileName.LastIndexOf("\")) & "\"
            End If
        Else
            ButtonPrint.TemplateEmail = ""
            btnSelectEmailTemplate.Text = "Email Body : " & Computer.JustFileNameNoExt(ButtonPrint.TemplateEmail)

        End If
    End Sub
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Try
            If lstTemplates.SelectedItem Is Nothing Then
                ' With nothing selected, the literal "Print ..." is stored as the template.
                ButtonPrint.TemplateNameAndPath = "Print ..."
            Else
                Dim sTemplateFullPath As String = String.Empty
                ' The stored path is the folder the list was read from with the workgroup prefix
                ' removed, plus the file name. For example, folder "C:\WG\Gallanex\T\" with
                ' workgroup "C:\WG" gives "\GALLANEX\T\Letter.doc". The folder part comes out upper
                ' case, because ToUpper is used to make the Replace case-insensitive.
                Dim sListFolder As String
                ' The folder is chosen the same way as in PopulateListTemplates, so the stored
                ' path points to the folder the list was built from.
                If CboType.SelectedIndex = 1 Then
                    sListFolder = String.Concat(HostFramework.SupplementalFileManager.Workgroup.Path.ToString(), "\Gallanex\ReportsX\")
                ElseIf Me.Preferences.SharedPreferences Then
                    sListFolder = PreferencesEntity.PreferenceFolderShared
                Else
                    sListFolder = Me.Preferences(Me.Entityname)
                End If
                sTemplateFullPath = sListFolder.ToUpper.Replace(Me.HostFramework.SupplementalFileManager.Workgroup.Path.ToString().ToUpper, "")
                sTemplateFullPath += CType(Me.lstTemplates.SelectedItem, DevExpress.XtraEditors.Controls.ImageListBoxItem).Value
                ButtonPrint.TemplateNameAndPath = sTemplateFullPath
            End If
            ' TemplateEmail is not written here because btnSelectEmailTemplate_Click already set
            ' it on the button.
            ButtonPrint.PreviewEmail = chkPreviewEmail.Checked
            ButtonPrint.BeforeAttach = Me.cboBefore.SelectedIndex
            ButtonPrint.AfterAttach = Me.cboAfter.SelectedIndex
            ButtonPrint.AppendDate = chkDocNameAppendDate.Checked
            ButtonPrint.NameFromFields = chkDocNameUseField.Checked
            ButtonPrint.DocEntityName = cboDocEntityName.SelectedValue
            ButtonPrint.DocEntityField = cboDocEntityField.SelectedValue

            ' The form closes only when every value was written. If an exception occurs, it is
            ' logged and the form stays open.
            Me.Close()
        Catch ex As Exception
            LogError.Write(ex, "btnSave_Click")
        End Try
    End Sub

#Region "Button Design Events"
    Private Sub uiBtnGetImage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImage.Click
        Try
            ' Browsing starts in the plugin's icon folder under the application's startup path.
            Dim sFolder As String = System.Windows.Forms.Application.StartupPath & "\Plugins\Gallanex Computing\CustomViewIcons\"
            Dim myStream As IO.Stream
            Dim dlgImage As New OpenFileDialog()
            dlgImage.Filter = "Image Files(*.BMP;*.JPG;*.GIF;*.PNG)|*.BMP;*.JPG;*.GIF;*.PNG"
            dlgImage.InitialDirectory = sFolder
            dlgImage.Title = "Impact Suite"
            If dlgImage.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                myStream = New IO.FileStream(dlgImage.FileName, IO.FileMode.Open, IO.FileAccess.Read)
                Using myStream
                    Using img As System.Drawing.Image = System.Drawing.Image.FromStream(myStream)
                        ' Copying into a new Bitmap separates the image from the stream. An image
                        ' from Image.FromStream needs its stream kept open, and here the stream is
                        ' disposed straight after.
                        uiBtnDesign.ImageOptions.Image = New System.Drawing.Bitmap(img)
                    End Using
                End Using
            End If
        Catch ex As Exception
            LogError.Write(ex, "uiBtnGetImage_Click")
        End Try
    End Sub
    Private Sub IButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImageRemove.Click
        uiBtnDesign.ImageOptions.Image = Nothing
    End Sub
    ''' <summary>
    ''' Runs on TextChanged, so the preview button caption follows every edit. The sender is
    ''' expected to be a TextBoxRounded.
    ''' </summary>
    Private Sub txtButtonText_KeyUp(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtButtonText.TextChanged
        With CType(sender, TextBoxRounded)
            uiBtnDesign.Text = .Text
        End With
    End Sub
    ''' <summary>
    ''' The preview button only shows a message and has no other effect.
    ''' </summary>
    Private Sub uiBtnDesign_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnDesign.Click
        MessageBox.Show("Thank you!", "Impact", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub
    Private Sub chkDocNameUseField_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDocNameUseField.CheckedChanged
        cboDocEntityName.Enabled = chkDocNameUseField.Checked
        cboDocEntityField.Enabled = chkDocNameUseField.Checked
    End Sub

    ''' <summary>
    ''' A new entity name reruns the whole population, so both the template list and the field list
    ''' are rebuilt.
    ''' </summary>
    Private Sub cboDocEntityName_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboDocEntityName.SelectedIndexChanged
        PopulateListTemplates()
    End Sub
#End Region


    ''' <summary>
    ''' The run mode is saved to PreferencesPrint on every change, including the selection the
    ''' constructor makes. As a result, an unknown stored value is rewritten as "ProcessAutoRun".
    ''' Any index outside 0 to 4 also stores "ProcessAutoRun".
    ''' </summary>
    Private Sub cboRunReportMode_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboRunReportMode.SelectedIndexChanged
        Select Case cboRunReportMode.SelectedIndex
            Case 0
                Me.PreferencesPrint.SetValue("Report.RunMode.v12", "ProcessAutoRun")
            Case 1
                Me.PreferencesPrint.SetValue("Report.RunMode.v12", "InternalRun")
            Case 2
                Me.PreferencesPrint.SetValue("Report.RunMode.v12", "InternalAutoRun")
            Case 3
                Me.PreferencesPrint.SetValue("Report.RunMode.v12", "ProcessStart")
            Case 4
                Me.PreferencesPrint.SetValue("Report.RunMode.v12", "ProcessStartAdmin")
            Case Else
                Me.PreferencesPrint.SetValue("Report.RunMode.v12", "ProcessAutoRun")
        End Select
    End Sub

    ''' <summary>
    ''' Attached only by AddHandler in PopulateListTemplates, so type changes made before its first
    ''' run do not repopulate the lists.
    ''' </summary>
    Private Sub CboType_SelectedIndexChanged(sender As Object, e As EventArgs)
        PopulateListTemplates()
    End Sub
End Class
