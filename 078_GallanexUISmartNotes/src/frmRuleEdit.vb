' Edits one smart-note rule held in a DataRow passed in by the caller, moving values between that
' row and the form's controls. The constructor fills defaults into a row whose Key is null,
' PopulateUI copies the row into the controls, and SaveSmartRuleTable copies them back. The
' selected entity category drives several parallel Select Case blocks: the query-file extension,
' the merge-field table prefix, the parent mode for the field picker and which advanced query
' window opens. Query files are read from the workgroup's Queries folder, and the checked ones are
' stored in the row as a semicolon-wrapped list. A preview button shows the note as it would
' appear and lets the user drag it to set its bounds.
#Region " Imports "
Imports System.Data.SqlClient
Imports xWin = Microsoft.Win32
Imports System.Drawing.SystemIcons
#End Region

Public Class frmRuleEdit

#Region " Class Level Variables "
    ''' <summary>
    ''' The rule row being edited, held by reference, so every write to it changes the caller's
    ''' dataset row directly; nothing in this form accepts or rejects those changes.
    ''' </summary>
    Private cRow As DataRow
    Private HostApplication As Act.UI.ActApplication
    Private HostFramework As Act.Framework.ActFramework
    Private PreferencesSmartNotes As Common.Classes.Preferences_SmartNotes
    Private PreferencesImpact As Common.Classes.Preferences_Impact
    Private PluginMode As Common.Utilities.GallanexEnumorators.PluginMode
    Private oDSSmartRules As Gallanex.Common.Classes.dsSmartNoteRules
    ''' <summary>
    ''' Set to False after the first preview, so the positioning hint box appears only once per form
    ''' instance.
    ''' </summary>
    Private FirstTimeWarning As Boolean = True
    ''' <summary>
    ''' GDI call that builds a rounded-rectangle region handle; used to give the preview note
    ''' rounded corners.
    ''' </summary>
    Private Declare Function CreateRoundRectRgn Lib "Gdi32.dll" (ByVal nLeftRect As Integer, ByVal nTopRect As Integer, ByVal nRightRect As Integer, ByVal nBottomRect As Integer, ByVal nWidthEllipse As Integer, ByVal nHeightEllipse As Integer) As IntPtr
    Private Declare Function DeleteObject Lib "Gdi32.dll" (ByVal hObject As IntPtr) As Boolean
#End Region

#Region " Editor Events "
    ''' <summary>
    ''' Each argument is stored before the row is touched, because PopulateUI and the event handlers
    ''' it triggers read these fields.
    ''' </summary>
    Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal PreferencesSmartNotes As Gallanex.Common.Classes.Preferences_SmartNotes, ByVal PreferencesImpact As Gallanex.Common.Classes.Preferences_Impact, ByVal oDSSmartRules As Gallanex.Common.Classes.dsSmartNoteRules, ByVal cRow As DataRow)

        InitializeComponent()

        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.PreferencesSmartNotes = PreferencesSmartNotes
        Me.PreferencesImpact = PreferencesImpact
        Me.oDSSmartRules = oDSSmartRules

        Me.cRow = cRow
        Try
            ' A null Key marks a fresh row, which gets default values before anything is shown.
            If cRow("Key") Is DBNull.Value Then
                cRow("isEnabled") = True
                cRow("Key") = "Untitled"
                cRow("Category") = "Contacts"
                ' Default size, position and fade time are taken from the designer values of the
                ' numeric controls, so a new rule starts wherever the form was laid out.
                cRow("SecondsTillFade") = Me.numTillFade.Value
                cRow("Top") = Me.numTop.Text
                cRow("Left") = Me.numLeft.Text
                cRow("Height") = Me.numHeight.Text
                cRow("Width") = Me.numWidth.Text
                cRow("GUID") = Guid.NewGuid
                cRow("Value1") = "Enter notes or field in this area"
                cRow("QryFilenames") = String.Empty
            End If
            ' Runs after cRow is assigned; setting the category and color controls inside it
            ' raises their change handlers, which read and write cRow.
            PopulateUI()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub PopulateUI()
        Try
            Me.txtName.Text = cRow("Key")
            ' An empty Category falls back to "CONTACTS"; selecting it raises
            ' SelectedIndexChanged, which rebuilds the query list from the row's stored filenames.
            Me.cboApplyEntity.SelectedItem = IIf(cRow("Category").ToString = String.Empty, "CONTACTS", cRow("Category").ToString)
            ' If the stored category text is not one of the list items, the selection stays at -1,
            ' so the first item is forced.
            If Me.cboApplyEntity.SelectedIndex < 0 Then Me.cboApplyEntity.SelectedIndex = 0

            Me.rtfValue1.BackColor = Color.Transparent
            If cRow("Color2") IsNot DBNull.Value Then
                ' The row keeps colors as ARGB integers. Setting the button raises its change
                ' handler, which writes a lightened Color1 and this Color2 back into the row.
                Me.UiColorButton.SelectedColor = System.Drawing.Color.FromArgb(cRow("Color2"))
            End If

            If cRow("Expires") IsNot DBNull.Value Then
                ' DateTime.MinValue is treated like no date and clears the picker, so the control
                ' shows an empty value rather than year 1.
                If Not cRow("Expires") = DateTime.MinValue Then
                    Me.dtExpires.Value = cRow("Expires")
                Else
                    Me.dtExpires.Value = Nothing
                End If
            End If

            ' Value1 holds RTF markup rather than plain text, and it may contain the bracketed
            ' merge fields inserted by InsertField.
            Me.rtfValue1.TextRTF = cRow("Value1")
            Me.numTop.Value = cRow("Top")
            Me.numLeft.Value = cRow("Left")
            Me.numWidth.Value = cRow("Width")
            Me.numHeight.Value = cRow("Height")
            Me.numTillFade.Value = cRow("SecondsTillFade")
            Me.chkIsEnabled.Checked = cRow("isEnabled")
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "PopulateUI")
        End Try
    End Sub

    ''' <summary>
    ''' Writes every control back into cRow; it does not close the form or save the dataset.
    ''' </summary>
    Private Sub SaveSmartRuleTable()
        Dim iCount As Integer
        Dim sExt As String
        Dim sList As String
        Try
            cRow("isEnabled") = Me.chkIsEnabled.Checked
            cRow("Key") = Me.txtName.Text
            cRow("Category") = Me.cboApplyEntity.SelectedItem
            ' Both columns get the base color here, replacing the lightened Color1 that the
            ' color-change handler stored.
            cRow("Color1") = Me.UiColorButton.SelectedColor.ToArgb
            cRow("Color2") = Me.UiColorButton.SelectedColor.ToArgb
            cRow("SecondsTillFade") = Me.numTillFade.Value
            cRow("Top") = Me.numTop.Value
            cRow("Left") = Me.numLeft.Value
            cRow("Height") = Me.numHeight.Value
            cRow("Width") = Me.numWidth.Value
            If Me.dtExpires.Value.HasValue Then
                cRow("Expires") = Me.dtExpires.Value
            Else
                cRow("Expires") = DBNull.Value
            End If

            If cRow("GUID") = Nothing Then
                cRow("GUID") = Guid.NewGuid
            End If

            cRow("Value1") = Me.rtfValue1.TextRTF

            ' Builds the list of checked queries. Example: "Hot Leads" and "Open" checked under
            ' COMPANIES give "Hot Leads.CRY;Open.CRY", stored below as ";Hot Leads.CRY;Open.CRY;".
            sList = String.Empty
            For iCount = 0 To Me.lstQueriesContacts.Items.Count - 1
                If Me.lstQueriesContacts.GetItemChecked(iCount) = True Then
                    sExt = ("*.QRY")
                    ' Maps the category to the extension appended to each checked name;
                    ' RefreshQueryListAll compares against the stored list in upper case, so this
                    ' case difference does not matter there.
                    Select Case Me.cboApplyEntity.SelectedItem.ToString.ToUpper
                        Case "CONTACTS" : sExt = ".QRY"
                        Case "COMPANIES" : sExt = ".CRY"
                        Case "GROUPS" : sExt = ".GRY"
                        Case "OPPORTUNITIES" : sExt = ".ORY"
                    End Select
                    sList = sList + IIf(sList = String.Empty, "", ";") + Me.lstQueriesContacts.Items(iCount).ToString + sExt
                End If
            Next
            ' Wrapping in ";" lets every name, first and last included, be matched as
            ' ";NAME.EXT;". With nothing checked the value is ";;".
            cRow("QryFilenames") = ";" + sList + ";"

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "SaveSmartRuleTable")
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the checklist from the query files on disk for the current category. It runs on
    ''' category change, at load through PopulateUI, and after each query button.
    ''' </summary>
    Private Sub RefreshQueryListAll()
        Try
            Dim sExt As String

            Me.lstQueriesContacts.Items.Clear()
            ' The folder is the host framework's workgroup path plus "\Queries\"; the query
            ' buttons below build file paths the same way.
            Dim di As New IO.DirectoryInfo(Me.HostFramework.SupplementalFileManager.Workgroup.Path.ToString + "\Queries\")
            sExt = ("*.QRY")

            ' Only files whose extension matches the category are listed.
            Select Case Me.cboApplyEntity.SelectedItem.ToString.ToUpper
                Case "CONTACTS" : sExt = ("*.QRY")
                Case "COMPANIES" : sExt = ("*.CRY")
                Case "GROUPS" : sExt = ("*.GRY")
                Case "OPPORTUNITIES" : sExt = ("*.ORY")
                Case Else : sExt = ("*.QRY")
            End Select

            Dim aryFi As IO.FileInfo() = di.GetFiles(sExt)
            Dim fi As IO.FileInfo
            For Each fi In aryFi
                If cRow("QryFilenames") Is DBNull.Value Then
                    ' The last four characters, the dot and the three-letter extension, are cut
                    ' for display. Example: "Hot Leads.qry" shows as "Hot Leads". With no stored
                    ' list, nothing starts checked.
                    Me.lstQueriesContacts.Items.Add(fi.Name.Substring(0, fi.Name.Length - 4), False)
                Else
                    ' A file is checked when its full upper-cased name wrapped in ";" appears in
                    ' the upper-cased stored list. Example: "hot leads.qry" matches via ";HOT
                    ' LEADS.QRY;". Checks come from the stored value, so ticks made since the form
                    ' opened are reset by every refresh.
                    Me.lstQueriesContacts.Items.Add(fi.Name.Substring(0, fi.Name.Length - 4), cRow("QryFilenames").ToString.ToUpper.Contains(";" + fi.Name.Substring(0, fi.Name.Length).ToUpper + ";"))
                End If
            Next

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "LoadQueryList")
        End Try

    End Sub

    ''' <summary>
    ''' Only updates the row; what happens to the row afterwards is up to the caller.
    ''' </summary>
    Private Sub uiBtnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnSave.Click
        SaveSmartRuleTable()
    End Sub

    ''' <summary>
    ''' Shows a preview note built from the current control values. If the user confirms, its final
    ''' bounds are copied back into the numeric controls.
    ''' </summary>
    Private Sub uiBtnPosition_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnPosition.Click
        Dim oMerge As Gallanex.Common.DocEngine.MergeDocuments = New Gallanex.Common.DocEngine.MergeDocuments(Me.HostFramework, Me.HostFramework.Contacts.GetMyRecord())
        Dim srtOutput As String = Me.rtfValue1.TextRTF
        Try
            ' Replaces each <...> field with values from the current user's own contact record; if
            ' the merge throws, the unmerged RTF is previewed.
            srtOutput = oMerge.MergeStringUsingBrackets(srtOutput, "<", ">", Me.HostFramework.Contacts.GetMyRecord())
        Catch ex As Exception
            ' Nothing here
        End Try

        Dim oNote As New Common.Classes.frmBaseNote(Me.numTillFade.Value, Me.PreferencesSmartNotes)
        oNote.NoteRTF = srtOutput
        oNote.FooterText = Me.txtName.Text
        Try
            ' SetBounds takes x, y, width, height, so numTop supplies X and numLeft supplies Y.
            ' The read-back below uses the same pairing, so values round-trip.
            oNote.SetBounds(Me.numTop.Value, Me.numLeft.Value, Me.numWidth.Value, Me.numHeight.Value)
            ' Keeps the preview at least 30 wide and 60 high.
            If oNote.Width < 30 Then oNote.Width = 30
            If oNote.Height < 60 Then oNote.Height = 60
            Try
                ' Corner ellipse of 5 by 5 pixels over the note's full size; the handle is freed
                ' once the Region is made from it.
                Dim hrgn As IntPtr = CreateRoundRectRgn(0, 0, oNote.Width, oNote.Height, 5, 5)
                oNote.Region = System.Drawing.Region.FromHrgn(hrgn)
                DeleteObject(hrgn)
            Catch ex As Exception
            End Try
            oNote.Refresh()
        Catch ex As Exception
        End Try
        oNote.BackColorGradient(Gallanex.Common.Utilities.Colors.Lighten(Me.UiColorButton.SelectedColor, 0.15), Me.UiColorButton.SelectedColor)
        Me.pnlMenubar.BackColor = Me.UiColorButton.SelectedColor
        oNote.Refresh()
        oNote.TestMode = True
        ' On the first preview only, the note is made visible behind the hint box and hidden again
        ' before ShowDialog opens it modally.
        If Me.FirstTimeWarning Then
            Me.FirstTimeWarning = False
            oNote.Visible = True
            Windows.Forms.MessageBox.Show("To change the position or size of the note, move the note to your desired location then click on the 'Save size and position' button.", "Position and Size", MessageBoxButtons.OK, MessageBoxIcon.Information)
            oNote.Visible = False
        End If
        ' OK means the user accepted the note's new location and size.
        If oNote.ShowDialog = DialogResult.OK Then
            ' The position is kept within the NumericUpDown range. Height and width must stay
            ' within that range, or an exception is raised here.
            Me.numTop.Value = System.Math.Max(Me.numTop.Minimum, System.Math.Min(Me.numTop.Maximum, oNote.Location.X))
            ' Y of the preview is stored in numLeft, matching the SetBounds call above.
            Me.numLeft.Value = System.Math.Max(Me.numLeft.Minimum, System.Math.Min(Me.numLeft.Maximum, oNote.Location.Y))
            Me.numHeight.Value = oNote.Height
            Me.numWidth.Value = oNote.Width
        End If
        oNote.Dispose()

    End Sub

    ''' <summary>
    ''' The selected color is the gradient's lower color and a 0.15-lightened copy is the upper one.
    ''' Color1 gets the lightened value and Color2 the base.
    ''' </summary>
    Private Sub UiColorButton_SelectedColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles UiColorButton.SelectedColorChanged
        Try
            Dim colorBase As Color = CType(sender, Janus.Windows.EditControls.UIColorButton).SelectedColor
            Dim colorLite As Color = Gallanex.Common.Utilities.Colors.Lighten(colorBase, 0.15)
            Me.pnlMenubar.BackColor = colorBase
            Me.grpBackground.Style.BackColor = colorLite
            Me.grpBackground.Style.BackColor2 = colorBase
            ' The handler may be raised before the constructor assigns cRow, such as while the
            ' designer code runs, so the row is written only once it exists.
            If Not cRow Is Nothing Then
                cRow("Color1") = colorLite.ToArgb
                cRow("Color2") = colorBase.ToArgb
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "UiColorButton_SelectedColorChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Maps the category to the parent mode for the field picker; unknown categories act as
    ''' contacts.
    ''' </summary>
    Private Sub uibtnAdvancedEditor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uibtnAdvancedEditor.Click
        Dim oParentMode As Gallanex.Common.Classes.GallanexEnums.ACTParentEntityMode = Gallanex.Common.Classes.GallanexEnums.ACTParentEntityMode.Entity
        Select Case Me.cboApplyEntity.SelectedItem.ToString.ToUpper
            Case "CONTACTS" : oParentMode = Gallanex.Common.Classes.GallanexEnums.ACTParentEntityMode.Entity
            Case "COMPANIES" : oParentMode = Gallanex.Common.Classes.GallanexEnums.ACTParentEntityMode.Company
            Case "GROUPS" : oParentMode = Gallanex.Common.Classes.GallanexEnums.ACTParentEntityMode.Group
            Case "OPPORTUNITIES" : oParentMode = Gallanex.Common.Classes.GallanexEnums.ACTParentEntityMode.Opportunity
            Case Else : oParentMode = Gallanex.Common.Classes.GallanexEnums.ACTParentEntityMode.Entity
        End Select

        Dim frmEditor As New frmMergeFields(Me.HostFramework, oParentMode)
        If frmEditor.ShowDialog = DialogResult.OK Then
            ' The picked field name is passed as both arguments; only the first reaches the
            ' inserted text.
            InsertField(frmEditor.SelectedFieldName, frmEditor.SelectedFieldName)
        End If
    End Sub

    ''' <summary>
    ''' Inserts a merge field tag into the note text. Example: field "Phone" under GROUPS gives
    ''' "&lt;[ACTFIELD]TBL_GROUP.Phone&gt; ", whose angle brackets are the delimiters the preview
    ''' merge looks for.
    ''' </summary>
    Sub InsertField(ByVal FieldText As String, ByVal FieldName As String)
        Try
            Dim strLeft As String = "<[ACTFIELD]TBL_CONTACT."
            Select Case Me.cboApplyEntity.SelectedItem.ToString.ToUpper
                Case "CONTACTS" : strLeft = "<[ACTFIELD]TBL_CONTACT."
                Case "COMPANIES" : strLeft = "<[ACTFIELD]TBL_COMPANY."
                Case "GROUPS" : strLeft = "<[ACTFIELD]TBL_GROUP."
                Case "OPPORTUNITIES" : strLeft = "<[ACTFIELD]TBL_OPPORTUNITY."
                Case Else : strLeft = "<[ACTFIELD]TBL_CONTACT."
            End Select
            ' The trailing space separates the tag from whatever is typed next; focus returns to
            ' the editor so typing can continue.
            Me.rtfValue1.TextPaste(-1, -1, strLeft + FieldText + "> ")
            Me.rtfValue1.Focus()
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "InsertField")
        End Try
    End Sub
#End Region

#Region " Query Events "

    ''' <summary>
    ''' Opens the host's blank advanced query window for the category, then rebuilds the list so new
    ''' query files appear.
    ''' </summary>
    Private Sub btnQueryNewContact_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnQueryNewContact.Click
        Try
            Select Case Me.cboApplyEntity.SelectedItem.ToString.ToUpper
                Case "CONTACTS" : Me.HostApplication.UILookupManager.ShowAdvancedQuery(Nothing)
                Case "COMPANIES" : Me.HostApplication.UILookupManager.ShowAdvancedCompanyQuery(Nothing)
                Case "GROUPS" : Me.HostApplication.UILookupManager.ShowAdvancedGroupQuery(Nothing)
                Case "OPPORTUNITIES" : Me.HostApplication.UILookupManager.ShowAdvancedOpportunityQuery(Nothing)
                Case Else : Me.HostApplication.UILookupManager.ShowAdvancedQuery(Nothing)
            End Select
            ' Rebuilding resets the checks from the stored row value.
            RefreshQueryListAll()
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "btnCreateQuery_Click")
        End Try
    End Sub

    Private Sub btnQueryEditContact_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnQueryEditContact.Click
        Try
            ' The list shows names without extensions, so each branch appends the lower-case
            ' extension of its category to rebuild the file path.
            If (Me.lstQueriesContacts.SelectedIndex > -1) Then
                Select Case Me.cboApplyEntity.SelectedItem.ToString.ToUpper
                    Case "CONTACTS"
                        Dim LookupCriteria As Act.Framework.Lookups.Criteria()
                        Using filStream As New IO.FileStream(Me.HostFramework.SupplementalFileManager.Workgroup.Path.ToString + "\Queries\" + Me.lstQueriesContacts.SelectedItem.ToString + ".qry", System.IO.FileMode.Open)
                            ' The file stream is closed before the query window opens, since it is
                            ' only needed to read the criteria.
                            LookupCriteria = Me.HostFramework.Lookups.LoadLookupCriteria(filStream)
                        End Using
                        Me.HostApplication.UILookupManager.ShowAdvancedQuery(LookupCriteria)
                    Case "COMPANIES"
                        Dim LookupCriteria As Act.Framework.Lookups.Criteria()
                        Using filStream As New IO.FileStream(Me.HostFramework.SupplementalFileManager.Workgroup.Path.ToString + "\Queries\" + Me.lstQueriesContacts.SelectedItem.ToString + ".cry", System.IO.FileMode.Open)
                            LookupCriteria = Me.HostFramework.Lookups.LoadLookupCriteria(filStream)
                        End Using
                        Me.HostApplication.UILookupManager.ShowAdvancedCompanyQuery(LookupCriteria)
                    Case "GROUPS"
                        Dim LookupCriteria As Act.Framework.Lookups.Criteria()
                        Using filStream As New IO.FileStream(Me.HostFramework.SupplementalFileManager.Workgroup.Path.ToString + "\Queries\" + Me.lstQueriesContacts.SelectedItem.ToString + ".gry", System.IO.FileMode.Open)
                            LookupCriteria = Me.HostFramework.Lookups.LoadLookupCriteria(filStream)
                        End Using
                        Me.HostApplication.UILookupManager.ShowAdvancedGroupQuery(LookupCriteria)
                    Case "OPPORTUNITIES"
                        Dim LookupCriteria As Act.Framework.Lookups.Criteria()
                        Using filStream As New IO.FileStream(Me.HostFramework.SupplementalFileManager.Workgroup.Path.ToString + "\Queries\" + Me.lstQueriesContacts.SelectedItem.ToString + ".ory", System.IO.FileMode.Open)
                            LookupCriteria = Me.HostFramework.Lookups.LoadLookupCriteria(filStream)
                        End Using
                        Me.HostApplication.UILookupManager.ShowAdvancedOpportunityQuery(LookupCriteria)
                    Case Else
                        Dim LookupCriteria As Act.Framework.Lookups.Criteria()
                        Using filStream As New IO.FileStream(Me.HostFramework.SupplementalFileManager.Workgroup.Path.ToString + "\Queries\" + Me.lstQueriesContacts.SelectedItem.ToString + ".qry", System.IO.FileMode.Open)
                            LookupCriteria = Me.HostFramework.Lookups.LoadLookupCriteria(filStream)
                        End Using
                        Me.HostApplication.UILookupManager.ShowAdvancedQuery(LookupCriteria)
                End Select
            Else
                System.Windows.Forms.MessageBox.Show("Please select an item from the list.", "Smart Notes", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
            RefreshQueryListAll()
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "btnQueryEdit_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the selected query file after confirmation; the default button is No. A file that no
    ''' longer exists is skipped without a message.
    ''' </summary>
    Private Sub btnQueryDeleteContact_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnQueryDeleteContact.Click
        Try
            If (Me.lstQueriesContacts.SelectedIndex > -1) Then
                ' Contacts and any unknown category keep ".qry".
                Dim sExt As String = ".qry"
                Select Case Me.cboApplyEntity.SelectedItem.ToString.ToUpper
                    Case "COMPANIES" : sExt = ".cry"
                    Case "GROUPS" : sExt = ".gry"
                    Case "OPPORTUNITIES" : sExt = ".ory"
                End Select
                Dim sFilename As String = HostFramework.SupplementalFileManager.Workgroup.Path.ToString + "\Queries\" + Me.lstQueriesContacts.SelectedItem.ToString + sExt
                If System.IO.File.Exists(sFilename) Then
                    If System.Windows.Forms.MessageBox.Show("Delete the query file named '" + Me.lstQueriesContacts.SelectedItem.ToString + "'?", "Smart Notes", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                        System.IO.File.Delete(sFilename)
                    End If
                End If
            Else
                System.Windows.Forms.MessageBox.Show("Please select an item from the list.", "Smart Notes", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
            ' The list is rebuilt even when the user declines, the selection was empty or the file
            ' was missing.
            RefreshQueryListAll()
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "btnQueryDelete_Click")
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' A category change swaps the listed query files for those of the new entity type.
    ''' </summary>
    Private Sub cboEntity_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboApplyEntity.SelectedIndexChanged
        RefreshQueryListAll()
    End Sub

    Private Sub UiColorButton_ColorPicker_MoreColorsButtonClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles UiColorButton.ColorPicker.MoreColorsButtonClick
        Try
            ' procedure is called when user clicks the Standard Color Dialog box onscreen
            ' show the dialog and set the colorpicker.selected color to the one picked by user
            Dim colorDialog As Windows.Forms.ColorDialog = New Windows.Forms.ColorDialog
            ' The dialog opens on the picker's current color and writes back only when the user
            ' confirms.
            colorDialog.Color = CType(sender, Janus.Windows.EditControls.UIColorPicker).SelectedColor
            If colorDialog.ShowDialog = DialogResult.OK Then
                CType(sender, Janus.Windows.EditControls.UIColorPicker).SelectedColor = colorDialog.Color
            End If

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "UiColorButton_ColorPicker_MoreColorsButtonClick")
        End Try

    End Sub
End Class
