' Edits one smart-note rule held in a DataRow that the caller passes in and owns. For a new row
' (Key is DBNull) the constructor fills defaults, PopulateUI copies the row into the controls, and
' SaveSmartRuleTable copies them back; the form closes with OK only when that save succeeds. The
' rule's conditions are saved query files in the workgroup's Queries folder. The selected category
' picks the file extension used to list, create, edit, delete and record those files, and changing
' the category rebuilds the list. The note body is RTF that can hold bracketed field tokens, and a
' preview merges them against the user's own contact record and lets the user drag and size the
' note to set its position.
Imports System.IO
Imports System.Collections.Generic
Imports Act.Framework.Contacts
Imports Act.Framework.Documents
Imports Act.Framework.Lookups
Imports Act.Framework.ItemHelp
Imports Gallanex.Common.DocEngine
Imports Gallanex.Common.Classes
Imports Act.Framework.Preferences
Imports Gallanex.Common.Utilities
Imports Act.UI
Imports DevComponents.DotNetBar
Imports Act.Framework

Public Class frmRuleEdit
  ''' <summary>
  ''' The row under edit. The form writes straight into it, so the caller sees colour changes at
  ''' once and all other fields after a successful save.
  ''' </summary>
  Private cRow As System.Data.DataRow
  Private HostApplication As Act.UI.ActApplication
  Private HostFramework As Act.Framework.ActFramework
  Private PreferencesSmartNotes As Preferences_SmartNotes
  Private PreferencesImpact As Preferences_Impact
  Private PluginMode As GallanexEnumorators.PluginMode
  Private oDSSmartRules As dsSmartNoteRules
  ''' <summary>
  ''' Per form instance, so only the first preview shows the positioning hint.
  ''' </summary>
  Private FirstTimeWarning As Boolean = True

  ''' <summary>
  ''' Builds a rounded-corner region for the preview note. The matching DeleteObject releases the
  ''' GDI handle once a managed Region has been made from it.
  ''' </summary>
  <System.Runtime.InteropServices.DllImport("Gdi32.dll")> _
  Private Shared Function CreateRoundRectRgn(ByVal nLeftRect As Integer, ByVal nTopRect As Integer, ByVal nRightRect As Integer, ByVal nBottomRect As Integer, ByVal nWidthEllipse As Integer, ByVal nHeightEllipse As Integer) As IntPtr
  End Function
  <System.Runtime.InteropServices.DllImport("Gdi32.dll")> _
  Private Shared Function DeleteObject(ByVal hObject As IntPtr) As Boolean
  End Function

  Public Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal PreferencesSmartNotes As Preferences_SmartNotes, ByVal PreferencesImpact As Preferences_Impact, ByVal oDSSmartRules As dsSmartNoteRules, ByVal cRow As System.Data.DataRow)
    InitializeComponent()
    Me.HostApplication = HostApplication
    Me.HostFramework = HostFramework
    Me.PreferencesSmartNotes = PreferencesSmartNotes
    Me.PreferencesImpact = PreferencesImpact
    Me.oDSSmartRules = oDSSmartRules
    ' The row is assigned before the default colour is set below, so the SelectedColorChanged
    ' handler finds a row and writes Color1 and Color2 into it.
    Me.cRow = cRow
    Try
      'New record
      If cRow("Key") Is DBNull.Value Then
        cRow("isEnabled") = True
        cRow("Key") = "Untitled"
        cRow("Category") = "Contacts"
        cRow("SecondsTillFade") = numTillFade.Value
        cRow("Top") = numTop.Text
        cRow("Left") = numLeft.Text
        cRow("Height") = numHeight.Text
        cRow("Width") = numWidth.Text
        cRow("GUID") = System.Guid.NewGuid
        cRow("Value1") = "Enter notes or field in this area"
        cRow("QryFilenames") = String.Empty
        UiColorButton.SelectedColor = Color.FromArgb(255, 255, 153)
      End If
      PopulateUI()
    Catch ex As Exception
    End Try
  End Sub
  ''' <summary>
  ''' Copies the row into the controls. If any field fails, the error is logged and every later
  ''' control keeps its designer value.
  ''' </summary>
  Private Sub PopulateUI()
    Try
      txtName.Text = cRow("Key")
      ' An empty category falls back to "CONTACTS". If the stored text matches no combo item,
      ' SelectedIndex stays -1 and the next line picks the first entry.
      cboApplyEntity.SelectedItem = IIf(cRow("Category").ToString = String.Empty, "CONTACTS", cRow("Category").ToString)
      If cboApplyEntity.SelectedIndex < 0 Then cboApplyEntity.SelectedIndex = 0
      If Not cRow("Color2") Is DBNull.Value Then UiColorButton.SelectedColor = Color.FromArgb(cRow("Color2"))
      ' DateTime.MinValue is read as "no expiry", the same as DBNull, and clears the picker.
      If Not cRow("Expires") Is DBNull.Value Then
        If Not cRow("Expires") = System.DateTime.MinValue Then
          dtExpires.Value = cRow("Expires")
        Else
          dtExpires.Value = Nothing
        End If
      End If
      rtfValue1.TextRTF = cRow("Value1")
      ' Only positive stored values replace the designer defaults, so a row holding 0 keeps the
      ' control's own value.
      If cRow("Top") > 0 Then numTop.Value = cRow("Top")
      If cRow("Left") > 0 Then numLeft.Value = cRow("Left")
      If cRow("Width") > 0 Then numWidth.Value = cRow("Width")
      If cRow("Height") > 0 Then numHeight.Value = cRow("Height")
      numTillFade.Value = cRow("SecondsTillFade")
      chkIsEnabled.Checked = cRow("isEnabled")
    Catch ex As Exception
      LogError.Write(ex, "PopulateUI")
    End Try
  End Sub
  ''' <summary>
  ''' Returns True only when at least one condition is checked. Any exception is logged and the
  ''' function returns its default value, False.
  ''' </summary>
  Private Function SaveSmartRuleTable() As Boolean
    Try
      ' With no query files listed, the user is sent straight to the new-query dialog. The first
      ' resulting item is pre-checked, but the save still reports failure, so the user must press
      ' Save again.
      If lstQueriesContacts.Items.Count = 0 Then
        MessageBox.Show("Please create a condition for this smart note.", "Impact", MessageBoxButtons.OK, MessageBoxIcon.Information)
        btnQueryNewContact_Click(Nothing, Nothing)
        If lstQueriesContacts.Items.Count > 0 Then lstQueriesContacts.SetItemCheckState(0, CheckState.Checked)
        Return False
      End If

      ' The row's fields are overwritten here even on paths that later return False, so a refused
      ' save still leaves these edits in the row.
      Me.cRow("isEnabled") = chkIsEnabled.Checked
      Me.cRow("Key") = txtName.Text
      Me.cRow("Category") = cboApplyEntity.SelectedItem
      ' Both colour columns get the unlightened colour here, replacing the lighter Color1 written
      ' by the colour-change handler. PopulateUI reads only Color2.
      Me.cRow("Color1") = UiColorButton.SelectedColor.ToArgb
      Me.cRow("Color2") = UiColorButton.SelectedColor.ToArgb
      Me.cRow("SecondsTillFade") = numTillFade.Value
      Me.cRow("Top") = numTop.Value
      Me.cRow("Left") = numLeft.Value
      Me.cRow("Height") = numHeight.Value
      Me.cRow("Width") = numWidth.Value
      If dtExpires.Value.HasValue = True Then
        Me.cRow("Expires") = dtExpires.Value
      Else
        Me.cRow("Expires") = DBNull.Value
      End If
      If Me.cRow("GUID") = Nothing Then
        Me.cRow("GUID") = System.Guid.NewGuid
      End If
      Me.cRow("Value1") = rtfValue1.TextRTF
      Dim sQryFiles As String = String.Empty
      ' Each checked item name gets the category's extension and the names are joined with ';'.
      ' Example: checked "A" and "B" under Contacts give "A.QRY;B.QRY", stored as ";A.QRY;B.QRY;".
      ' The outer delimiters let RefreshQueryListAll match whole names with Contains.
      For i As Integer = 0 To lstQueriesContacts.Items.Count - 1
        If lstQueriesContacts.GetItemChecked(i) Then
          Dim sExtension As String = "*.QRY"
          Select Case cboApplyEntity.SelectedItem.ToString.ToUpper
            Case "CONTACTS"
              sExtension = ".QRY"
            Case "COMPANIES"
              sExtension = ".CRY"
            Case "GROUPS"
              sExtension = ".GRY"
            Case "OPPORTUNITIES"
              sExtension = ".ORY"
          End Select
          sQryFiles = sQryFiles + IIf(sQryFiles = String.Empty, "", ";") + lstQueriesContacts.Items(i).ToString + sExtension
        End If
      Next
      Me.cRow("QryFilenames") = ";" & sQryFiles & ";"
      ' Nothing checked stores ";;" and fails the save.
      If sQryFiles = String.Empty Then
        MessageBox.Show("Please select at least one condition for this smart note.", "Impact", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Return False
      End If
      Return True

    Catch ex As Exception
      LogError.Write(ex, "SaveSmartRuleTable")
    End Try
  End Function
  ''' <summary>
  ''' Rebuilds the condition list from the Queries folder, filtered by the current category's
  ''' extension. Check states come from the stored row, so any ticks made since the last save are
  ''' replaced by the saved state.
  ''' </summary>
  Private Sub RefreshQueryListAll()
    Try
      lstQueriesContacts.Items.Clear()
      Dim AllFiles As New IO.DirectoryInfo(HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Queries\")
      Dim sExtension As String = "*.QRY"
      Select Case cboApplyEntity.SelectedItem.ToString.ToUpper
        Case "CONTACTS"
          sExtension = "*.QRY"
        Case "COMPANIES"
          sExtension = "*.CRY"
        Case "GROUPS"
          sExtension = "*.GRY"
        Case "OPPORTUNITIES"
          sExtension = "*.ORY"
        Case Else
          sExtension = "*.QRY"
      End Select
      ' The last four characters (the dot plus three-letter extension) are dropped for display:
      ' "Hot Leads.qry" is shown as "Hot Leads". It is checked when the stored list contains ";HOT
      ' LEADS.QRY;", compared case-insensitively.
      For Each Fil As IO.FileInfo In AllFiles.GetFiles(sExtension)
          If cRow("QryFilenames") Is DBNull.Value Then
            lstQueriesContacts.Items.Add(Fil.Name.Substring(0, Fil.Name.Length - 4), False)
          Else
            lstQueriesContacts.Items.Add(Fil.Name.Substring(0, Fil.Name.Length - 4), cRow("QryFilenames").ToString.ToUpper.Contains(";" & Fil.Name.Substring(0, Fil.Name.Length).ToUpper & ";"))
          End If
      Next

    Catch ex As Exception
      LogError.Write(ex, "LoadQueryList")
    End Try
  End Sub
  ''' <summary>
  ''' The dialog result stays unset when validation fails, so the form remains open for correction.
  ''' </summary>
  Private Sub uiBtnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiBtnSave.Click
    If SaveSmartRuleTable() Then
      Me.DialogResult = System.Windows.Forms.DialogResult.OK
      Me.Close()
    End If
  End Sub
  ''' <summary>
  ''' Shows a live preview of the note so the user can drag and size it. Accepting the preview
  ''' copies the new location and size back into the numeric boxes.
  ''' </summary>
  Private Sub uiBtnPosition_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiBtnPosition.Click
    ' The preview resolves the bracketed field tokens against the current user's own contact
    ' record. If the merge fails, the raw RTF with tokens is shown instead.
    Dim MergeDocs As New MergeDocuments(Me.HostApplication, Me.HostFramework, HostFramework.Contacts.GetMyRecord)
    Dim sRTF As String = rtfValue1.TextRTF
    Try
      Dim prefs As DocEngine.PreferencesDataSet
      prefs = New DocEngine.PreferencesDataSet(GallanexEnumorators.GetPreferencePath() & "\" & GallanexEnumorators.GallanexSupportFolder & "\Gallanex.Common.DocEngine\")
      sRTF = MergeDocs.MergeStringUsingBrackets(sRTF, "<", ">", HostFramework.Contacts.GetMyRecord, prefs)
    Catch ex As Exception
    End Try

    Dim myFrmEmailNote As New frmBaseNote(numTillFade.Value, PreferencesSmartNotes)
    myFrmEmailNote.NoteRTF = sRTF
    myFrmEmailNote.FooterText = Me.txtName.Text
    Try
      ' The Top box supplies the X coordinate and the Left box the Y coordinate. The enforced
      ' minimum size is 30 wide by 60 high, so a stored 10x10 previews as 30x60.
      myFrmEmailNote.SetBounds(numTop.Value, numLeft.Value, numWidth.Value, numHeight.Value)
      If myFrmEmailNote.Width < 30 Then myFrmEmailNote.Width = 30
      If myFrmEmailNote.Height < 60 Then myFrmEmailNote.Height = 60
      ' Rounds the corners with 5-pixel ellipses. A failure here only leaves the preview
      ' rectangular.
      Try : Dim hrgn As IntPtr = CreateRoundRectRgn(0, 0, myFrmEmailNote.Width, myFrmEmailNote.Height, 5, 5) : myFrmEmailNote.Region = System.Drawing.Region.FromHrgn(hrgn) : DeleteObject(hrgn) : Catch ex As Exception : End Try
      myFrmEmailNote.Refresh()
    Catch ex As Exception
    End Try
    myFrmEmailNote.BackColorGradient(Colors.Lighten(Me.UiColorButton.SelectedColor, 0.15), Me.UiColorButton.SelectedColor)
    Me.pnlMenubar.BackColor = Me.UiColorButton.SelectedColor
    myFrmEmailNote.Refresh()
    myFrmEmailNote.TestMode = True
    ' On the first preview only, the note is shown briefly behind the hint and then hidden,
    ' because ShowDialog below cannot be called on a form that is already visible.
    If FirstTimeWarning Then
      FirstTimeWarning = False
      myFrmEmailNote.Visible = True
      System.Windows.Forms.MessageBox.Show("To change the position or size of the note, move the note to your desired location then click on the 'Save size and position' button.", "Position and Size", MessageBoxButtons.OK, MessageBoxIcon.Information)
      myFrmEmailNote.Visible = False
    End If
    If myFrmEmailNote.ShowDialog = Windows.Forms.DialogResult.OK Then
      ' This mapping mirrors the SetBounds call above, so a preview that is not moved returns the
      ' same numbers. Change both places together. The position is kept within the boxes' range.
      Me.numTop.Value = System.Math.Max(Me.numTop.Minimum, System.Math.Min(Me.numTop.Maximum, myFrmEmailNote.Location.X))
      Me.numLeft.Value = System.Math.Max(Me.numLeft.Minimum, System.Math.Min(Me.numLeft.Maximum, myFrmEmailNote.Location.Y))
      Me.numHeight.Value = myFrmEmailNote.Height
      Me.numWidth.Value = myFrmEmailNote.Width
    End If
    ' The preview is disposed whatever the dialog result, and Cancel leaves the boxes unchanged.
    myFrmEmailNote.Dispose()
  End Sub
  ''' <summary>
  ''' Colour changes update the swatch panel and background group at once. Color1 gets the colour
  ''' lightened by 0.15 and Color2 the chosen colour. The Nothing check covers colour events raised
  ''' before the constructor assigns the row.
  ''' </summary>
  Private Sub UiColorButton_SelectedColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles UiColorButton.SelectedColorChanged
    Try
      Dim colorbase As Color = CType(sender, Janus.Windows.EditControls.UIColorButton).SelectedColor
      Dim colorHighlight As Color = Colors.Lighten(colorbase, 0.15)
      Me.pnlMenubar.BackColor = colorbase
      Me.grpBackground.Style.BackColor = colorHighlight
      Me.grpBackground.Style.BackColor2 = colorbase
      If Not cRow Is Nothing Then
        cRow("Color1") = colorHighlight.ToArgb
        cRow("Color2") = colorbase.ToArgb
      End If
    Catch ex As Exception
      LogError.Write(ex, "UiColorButton_SelectedColorChanged")
    End Try
  End Sub
  ''' <summary>
  ''' Maps the category to an entity mode so the field picker lists that entity's fields. The picked
  ''' name is passed as both arguments to InsertField.
  ''' </summary>
  Private Sub uibtnAdvancedEditor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uibtnAdvancedEditor.Click
    Dim EntityMode As GallanexEnumorators.ACTParentEntityMode = GallanexEnumorators.ACTParentEntityMode.Contact
    Select Case cboApplyEntity.SelectedItem.ToString.ToUpper
      Case "CONTACTS"
        EntityMode = GallanexEnumorators.ACTParentEntityMode.Contact
      Case "COMPANIES"
        EntityMode = GallanexEnumorators.ACTParentEntityMode.Company
      Case "GROUPS"
        EntityMode = GallanexEnumorators.ACTParentEntityMode.Group
      Case "OPPORTUNITIES"
        EntityMode = GallanexEnumorators.ACTParentEntityMode.Opportunity
      Case Else
        EntityMode = GallanexEnumorators.ACTParentEntityMode.Contact
    End Select
    Dim frmMerge As New frmMergeFields(HostFramework, EntityMode)

    If frmMerge.ShowDialog() = Windows.Forms.DialogResult.OK Then
      InsertField(frmMerge.SelectedFieldName, frmMerge.SelectedFieldName)
    End If
  End Sub
  ''' <summary>
  ''' Pastes a token of the form "&lt;[ACTFIELD]TBL_COMPANY.Name&gt; " for Companies. The angle
  ''' brackets are the delimiters that the preview's MergeStringUsingBrackets resolves. Only
  ''' FieldText is used in the token.
  ''' </summary>
  Public Sub InsertField(ByVal FieldText As String, ByVal FieldName As String)
    Try
      Dim EntityPrefix As String = "<[ACTFIELD]TBL_CONTACT."
      Select Case cboApplyEntity.SelectedItem.ToString.ToUpper
        Case "CONTACTS"
          EntityPrefix = "<[ACTFIELD]TBL_CONTACT."
        Case "COMPANIES"
          EntityPrefix = "<[ACTFIELD]TBL_COMPANY."
        Case "GROUPS"
          EntityPrefix = "<[ACTFIELD]TBL_GROUP."
        Case "OPPORTUNITIES"
          EntityPrefix = "<[ACTFIELD]TBL_OPPORTUNITY."
        Case Else
          EntityPrefix = "<[ACTFIELD]TBL_CONTACT."
      End Select
      rtfValue1.TextPaste(-1, -1, EntityPrefix & FieldText & "> ")
      rtfValue1.Focus()

    Catch ex As Exception
      LogError.Write(ex, "InsertField")
    End Try
  End Sub
  ''' <summary>
  ''' Opens the host's blank advanced query dialog for the category, then rescans the folder so a
  ''' newly saved query can appear in the list.
  ''' </summary>
  Private Sub btnQueryNewContact_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnQueryNewContact.Click
    Try
      Select Case cboApplyEntity.SelectedItem.ToString.ToUpper
        Case "CONTACTS" : HostApplication.UILookupManager.ShowAdvancedQuery(Nothing)
        Case "COMPANIES" : HostApplication.UILookupManager.ShowAdvancedCompanyQuery(Nothing)
        Case "GROUPS" : HostApplication.UILookupManager.ShowAdvancedGroupQuery(Nothing)
        Case "OPPORTUNITIES" : HostApplication.UILookupManager.ShowAdvancedOpportunityQuery(Nothing)
        Case Else : HostApplication.UILookupManager.ShowAdvancedQuery(Nothing)
      End Select
      RefreshQueryListAll()
    Catch ex As Exception
      LogError.Write(ex, "btnCreateQuery_Click")
    End Try
  End Sub
  ''' <summary>
  ''' Reopens the selected query by loading its criteria from the file named after the list item
  ''' plus the category's lowercase extension. A missing file makes FileMode.Open throw, which is
  ''' caught and logged.
  ''' </summary>
  Private Sub btnQueryEditContact_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnQueryEditContact.Click
    Try
      If lstQueriesContacts.SelectedIndex > -1 Then
        Select Case cboApplyEntity.SelectedItem.ToString.ToUpper
          Case "CONTACTS"
            Dim myCriteria() As Criteria
            Using fs As FileStream = New FileStream(HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Queries\" & lstQueriesContacts.SelectedItem.ToString & ".qry", FileMode.Open)
              myCriteria = HostFramework.Lookups.LoadLookupCriteria(fs)
            End Using
            HostApplication.UILookupManager.ShowAdvancedQuery(myCriteria)
          Case "COMPANIES"
            Dim myCriteria() As Criteria
            Using fs As FileStream = New FileStream(HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Queries\" & lstQueriesContacts.SelectedItem.ToString & ".cry", FileMode.Open)
              myCriteria = HostFramework.Lookups.LoadLookupCriteria(fs)
            End Using
            HostApplication.UILookupManager.ShowAdvancedCompanyQuery(myCriteria)
          Case "GROUPS"
            Dim myCriteria() As Criteria
            Using fs As FileStream = New FileStream(HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Queries\" & lstQueriesContacts.SelectedItem.ToString & ".gry", FileMode.Open)
              myCriteria = HostFramework.Lookups.LoadLookupCriteria(fs)
            End Using
            HostApplication.UILookupManager.ShowAdvancedGroupQuery(myCriteria)
          Case "OPPORTUNITIES"
            Dim myCriteria() As Criteria
            Using fs As FileStream = New FileStream(HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Queries\" & lstQueriesContacts.SelectedItem.ToString & ".ory", FileMode.Open)
              myCriteria = HostFramework.Lookups.LoadLookupCriteria(fs)
            End Using
            HostApplication.UILookupManager.ShowAdvancedOpportunityQuery(myCriteria)
          Case Else
            Dim myCriteria() As Criteria
            Using fs As FileStream = New FileStream(HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Queries\" & lstQueriesContacts.SelectedItem.ToString & ".qry", FileMode.Open)
              myCriteria = HostFramework.Lookups.LoadLookupCriteria(fs)
            End Using
            HostApplication.UILookupManager.ShowAdvancedQuery(myCriteria)
        End Select
      Else
        MessageBox.Show("Please select an item from the list.", "Smart Notes", MessageBoxButtons.OK, MessageBoxIcon.Information)
      End If
      ' Runs whether or not an item was selected, so a query saved under a new name also shows up.
      RefreshQueryListAll()
    Catch ex As Exception
      LogError.Write(ex, "btnQueryEdit_Click")
    End Try
  End Sub
  ''' <summary>
  ''' The extension defaults to ".qry" for Contacts and any unknown category. The file is deleted
  ''' only if it exists and the user answers Yes; the default button is No.
  ''' </summary>
  Private Sub btnQueryDeleteContact_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnQueryDeleteContact.Click
    Try
      If lstQueriesContacts.SelectedIndex > -1 Then
        Dim sExtension As String = ".qry"
        Select Case cboApplyEntity.SelectedItem.ToString.ToUpper
          Case "COMPANIES" : sExtension = ".cry"
          Case "GROUPS" : sExtension = ".gry"
          Case "OPPORTUNITIES" : sExtension = ".ory"
        End Select
        Dim sFilename As String = HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Queries\" & lstQueriesContacts.SelectedItem.ToString & sExtension
        If File.Exists(sFilename) Then
          If MessageBox.Show("Delete the query file named '" & lstQueriesContacts.SelectedItem.ToString & "'?", "Smart Notes", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then File.Delete(sFilename)
        End If
      Else
        MessageBox.Show("Please select an item from the list.", "Smart Notes", MessageBoxButtons.OK, MessageBoxIcon.Information)
      End If
      RefreshQueryListAll()
    Catch ex As Exception
      LogError.Write(ex, "btnQueryDelete_Click")
    End Try
  End Sub
  ''' <summary>
  ''' Changing the category swaps the listed query type. Which items are checked still comes from
  ''' the saved row, so names saved under another category's extension stay unchecked.
  ''' </summary>
  Private Sub cboEntity_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboApplyEntity.SelectedIndexChanged
    RefreshQueryListAll()
  End Sub
  ''' <summary>
  ''' Seeds the system colour dialog with the picker's current colour and applies the choice only on
  ''' OK.
  ''' </summary>
  Private Sub UiColorButton_ColorPicker_MoreColorsButtonClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles UiColorButton.ColorPicker.MoreColorsButtonClick
    Try
      Dim cd As New ColorDialog()
      cd.Color = CType(sender, Janus.Windows.EditControls.UIColorPicker).SelectedColor
      If cd.ShowDialog() = DialogResult.OK Then CType(sender, Janus.Windows.EditControls.UIColorPicker).SelectedColor = cd.Color
    Catch ex As Exception
      LogError.Write(ex, "UiColorButton_ColorPicker_MoreColorsButtonClick")
    End Try
  End Sub
End Class
