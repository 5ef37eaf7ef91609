' A modal picker for choosing a custom entity type, browsing its records in an embedded grid view,
' and narrowing them to one of twenty saved, named bundles before confirming with OK. Choosing an
' entity runs RefreshSubItems, which rebuilds the view and then fills the field list and bundle
' labels. Choosing a bundle radio runs SetPrefValue, which stores the slot, may open the builder
' dialog, and applies the grid filter. Bundle state lives in the preferences store under keys
' prefixed with the entity name, such as "<entity>.SetName.Set3" and "<entity>.Guids.Set3".
' Callers read the result through the three Get methods after the dialog returns OK.
Imports Act.Framework.ComponentModel
Imports Act.Framework.CustomEntities
Imports Act.UI
Imports Gallanex.Common.Toolkit
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.Objects
Imports Gallanex.Common.Views
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Gallanex.Toolkit
Public Class frmSelectEntityAndSubItemBatch

  Private HostApplication As ActApplication
  Private HostFramework As Act.Framework.ActFramework
  ''' <summary>
  ''' Declared as Object, so every GetValue, SetValue and LoadModulesDataSet call on it is
  ''' late-bound. The constructor receives a Preferences_Impact, and each bundle name, bundle list
  ''' and chosen field for every entity is read from and written to it.
  ''' </summary>
  Private Preferences As Object


  ''' <summary>
  ''' 0 means "show all" with no filter, and 1 to 20 name a bundle slot. SetPrefValue and the Show
  ''' All handler set it; OpenSetBuilder and SetGridExDataBinding use it to build the "Set&lt;n&gt;"
  ''' preference keys.
  ''' </summary>
  Public Property CurrentSetNumber As Int32 = 0

  ''' <summary>
  ''' Returns the entity name of the view now shown. The OK paths also pass it to the
  ''' required-fields check. Any exception is logged and Nothing is returned.
  ''' </summary>
  Public Function GetSelectedParentEntityName() As String
    Try
      Return usrViewGeneric1.EntityName
    Catch ex As Exception
      LogError.Write(ex, "GetSelectedParentEntityName")
    End Try
    Return Nothing
  End Function

  ''' <summary>
  ''' Takes the ID of the first entry in the view's sub-entity list. If the list is empty, the index
  ''' throws, the exception is logged, and Return Nothing yields Guid.Empty because Guid is a value
  ''' type.
  ''' </summary>
  Public Function GetSelectedParentEntityID() As System.Guid
    Try
      Return usrViewGeneric1.GetCustomSubEntityList(True)(0).ID
    Catch ex As Exception
      LogError.Write(ex, "GetSelectedParentEntityID")
    End Try
    Return Nothing
  End Function

  ''' <summary>
  ''' Has no As clause, so it returns Object. It passes the view's list of selected sub-entities
  ''' straight through, or Nothing after logging a failure.
  ''' </summary>
  Public Function GetCustomSubEntityList()
    Try
      Return usrViewGeneric1.GetCustomSubEntityListSelected(True)
    Catch ex As Exception
      LogError.Write(ex, "GetCustomSubEntityList")
    End Try
    Return Nothing
  End Function

  ''' <summary>
  ''' The combo is filled only with display names of module rows flagged as custom tables, then
  ''' sorted. The passed entity name is matched case-insensitively, so "projects" selects
  ''' "Projects".
  ''' </summary>
  Public Sub New(ByVal HostApplication As Act.UI.ActApplication, HostFramework As Act.Framework.ActFramework, Preferences As Preferences_Impact, CurrentEntityName As String)
    MyBase.New()

    InitializeComponent()

    Try
      Me.HostApplication = HostApplication
      Me.HostFramework = HostFramework
      Me.Preferences = Preferences
      ' Preferences here is the typed parameter, not the Object field, so this call is bound at
      ' compile time.
      Dim d As DataTable = Preferences.LoadModulesDataSet(HostFramework)
      For Each o As ModuleOptions.AvailViewsRow In d.Rows
        If o.ViewIsCustomTable Then Me.cboEntityNames.Items.Add(o.ViewCustomTableDisplayName)
      Next
      cboEntityNames.Sorted = True
      For Each o In cboEntityNames.Items
        If o.ToString.ToUpper = CurrentEntityName.ToUpper Then
          cboEntityNames.SelectedItem = o
          Exit For
        End If
      Next
      cboEntityNames.SelectedItem = CurrentEntityName
      ' Builds the initial view for the name as passed, before any selection handler exists.
      RefreshSubItems(CurrentEntityName)
      ' The selection handler is attached only after the initial selection is set. Setting
      ' SelectedItem earlier therefore does not trigger a second, redundant RefreshSubItems during
      ' construction.
      AddHandler Me.cboEntityNames.SelectedIndexChanged, AddressOf cboEntityNames_SelectedIndexChanged
    Catch ex As Exception
      LogError.Write(ex, "frmSelectEntityAndSubItem:New")
    End Try

  End Sub

  ''' <summary>
  ''' Replaces the embedded view with a fresh one for the given entity and re-enables OK. An empty
  ''' name leaves the current view untouched. The helpers called afterwards read
  ''' cboEntityNames.SelectedItem, not cEntityName, so the combo selection and the argument should
  ''' agree.
  ''' </summary>
  Private Sub RefreshSubItems(cEntityName As String)
    Try
      uiBtnAddSelected.Enabled = True
      If cEntityName <> String.Empty Then
        ' The old view is taken out of the panel and disposed before its replacement is created,
        ' so repeated entity switches do not pile up controls.
        If Me.usrViewGeneric1 IsNot Nothing Then
          pnlView.Controls.Remove(Me.usrViewGeneric1)
          Me.usrViewGeneric1.Dispose()
        End If

        Me.usrViewGeneric1 = New usrViewGeneric(Me.HostApplication, HostFramework, Nothing, GallanexEnumorators.EntityViewMode.None, GallanexEnumorators.EntityTabMode.Hidden, Nothing, ACTData.ACTTableName.TBL_CUSTOM, cEntityName, Preferences, True, String.Empty, String.Empty, "AttachTO_" & cEntityName, GallanexEnumorators.HostApplicationType.Act)
        Me.usrViewGeneric1.Visible = True
        pnlView.Controls.Add(usrViewGeneric1)
        ' The view is loaded for the first time and its list is filled before the field list and
        ' bundle labels are built from it.
        usrViewGeneric1.RefreshFirstTime()
        usrViewGeneric1.RefreshList()

        'Dock the register
        usrViewGeneric1.Dock = DockStyle.Fill
        ' The new view replaces the old one in pnlView; bringing it to the front keeps it
        ' visible over the panel's other controls.
        usrViewGeneric1.BringToFront()

        ' SetFieldNames must run before any filtering, because it assigns EntityManager, which
        ' OpenSetBuilder and SetGridExDataBinding depend on.
        SetFieldNames()
        SetSetNames()
        ' EventDoubleClicked is referenced through the type, so it is a Shared event across all
        ' view instances. Removing before adding keeps exactly one subscription for this form no
        ' matter how often the view is rebuilt.
        RemoveHandler Views.usrViewGeneric.EventDoubleClicked, AddressOf usrViewGeneric_EventDoubleClicked
        AddHandler Views.usrViewGeneric.EventDoubleClicked, AddressOf usrViewGeneric_EventDoubleClicked
      End If
    Catch ex As Exception
      LogError.Write(ex, "RefreshSubItems")
    End Try
  End Sub


  ''' <summary>
  ''' A double-click in any view closes the dialog with OK, but only when the required-fields check
  ''' passes. Otherwise the form stays open.
  ''' </summary>
  Private Sub usrViewGeneric_EventDoubleClicked(sender As Object, e As Object)
    Try
      If DataSchema.CheckForRequiredFields(Me.HostFramework, Me.GetSelectedParentEntityName, True) Then
        DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
      End If
    Catch ex As Exception
      LogError.Write(ex, "frmEntitySelect:usrViewGeneric_EventDoubleClicked")
    End Try
  End Sub

  ''' <summary>
  ''' Same acceptance rule as a double-click: OK is returned only if the required-fields check for
  ''' the shown entity returns True.
  ''' </summary>
  Private Sub uiBtnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnAddSelected.Click
    Try
      If DataSchema.CheckForRequiredFields(Me.HostFramework, Me.GetSelectedParentEntityName, True) Then
        DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
      End If
    Catch ex As Exception
      LogError.Write(ex, "frmEntitySelect:uiBtnOK_Click")
    End Try
  End Sub

  ''' <summary>
  ''' Cancel closes without any check, so the Get methods should not be relied on when the result is
  ''' Cancel.
  ''' </summary>
  Private Sub uiBtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnCancel.Click
    DialogResult = System.Windows.Forms.DialogResult.Cancel
    Me.Close()
  End Sub

  ''' <summary>
  ''' Rebuilds the view for the current entity whenever the checkbox changes.
  ''' </summary>
  Private Sub chkShowCompleted_CheckedChanged(sender As Object, e As EventArgs) Handles chkShowCompleted.CheckedChanged
    RefreshSubItems(Me.cboEntityNames.SelectedItem)
  End Sub

  ''' <summary>
  ''' The Shared event would otherwise keep this closed form subscribed and still reachable from
  ''' every view's double-click.
  ''' </summary>
  Private Sub frmSelectEntityAndSubItemBatch_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
    RemoveHandler Views.usrViewGeneric.EventDoubleClicked, AddressOf usrViewGeneric_EventDoubleClicked
  End Sub

  ''' <summary>
  ''' Re-subscribes when the form is shown again after being hidden, undoing the removal done on
  ''' close. It does this only once an entity is selected.
  ''' </summary>
  Private Sub frmSelectEntityAndSubItemBatch_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
    If Me.Visible AndAlso Me.cboEntityNames.SelectedItem IsNot Nothing Then
      RemoveHandler Views.usrViewGeneric.EventDoubleClicked, AddressOf usrViewGeneric_EventDoubleClicked
      AddHandler Views.usrViewGeneric.EventDoubleClicked, AddressOf usrViewGeneric_EventDoubleClicked
    End If
  End Sub

  Private Sub cboEntityNames_SelectedIndexChanged(sender As Object, e As EventArgs)
    RefreshSubItems(cboEntityNames.SelectedItem)
  End Sub

  ''' <summary>
  ''' Assigned by SetFieldNames for the selected entity. It is Nothing if no manager is found, and
  ''' in that case the field list holds only the blank entry.
  ''' </summary>
  Private Property EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)

  ''' <summary>
  ''' Fills the field combo with the text-like fields of the entity (text, boolean, memo and option
  ''' list) that a bundle can be keyed on. Internal bookkeeping fields are skipped, matched by
  ''' upper-cased display name. Each entry is labelled with its display name, or its alias when the
  ''' display name is Nothing.
  ''' </summary>
  Private Sub SetFieldNames()
    Try
      EntityManager = CustomSubEntity.GetEntityManager(Me.HostFramework, cboEntityNames.SelectedItem)
      cboEntityFields.Items.Clear()
      ' The blank placeholder comes first, so SelectedIndex 0 means "no field chosen" in
      ' cboEntityFields_SelectedIndexChanged.
      cboEntityFields.Items.Add(New ObjectNamed("", ""))
      If EntityManager IsNot Nothing Then
        For Each oCEF As CustomEntityFieldDescriptor In EntityManager.GetFieldDescriptors
          If (oCEF.ACTFieldType = Act.Framework.Database.FieldDataType.Text) Or (oCEF.ACTFieldType = Act.Framework.Database.FieldDataType.Boolean) Or (oCEF.ACTFieldType = Act.Framework.Database.FieldDataType.Memo) Or (oCEF.ACTFieldType = Act.Framework.Database.FieldDataType.OptionList) Then
            Select Case oCEF.DisplayName.toupper
              ' These empty Case arms exist only to exclude the listed fields; anything not named
              ' here reaches Case Else and is added.
              Case "ColorInList".ToUpper
              Case "PositionInList".ToUpper

              Case "ChildEntityID".ToUpper
              Case "ChildEntityName".ToUpper
              Case "ParentEntityID".ToUpper
              Case "ParentEntityName".ToUpper
              Case "Record Creator".ToUpper
              Case "Last Edited by".ToUpper
              Case "Record Manager".ToUpper
              Case Else
                cboEntityFields.Items.Add(New ObjectNamed(oCEF.ColumnName, IIf(oCEF.DisplayName = Nothing, oCEF.Alias, oCEF.DisplayName)))
            End Select
          End If
        Next
      End If
      cboEntityFields.DisplayMember = "Name"
      cboEntityFields.Sorted = True
      ' Restores the field saved for this entity by comparing each entry's Text with the stored
      ' preference. The blank entry is skipped so an unset preference does not select it.
      For Each o As ObjectNamed In cboEntityFields.Items
        If o.Text <> String.Empty Then
          If o.Text = Preferences.GetValue(cboEntityNames.SelectedItem + ".SetName.CustomField") Then
            cboEntityFields.SelectedItem = o
            Exit For
          End If
        End If

      Next

    Catch ex As Exception
      LogError.Write(ex, "SetFieldNames")
    End Try
  End Sub

  ''' <summary>
  ''' The builder panel is enabled only for a real field (index above 0). The choice is saved per
  ''' entity, so restoring it in SetFieldNames also writes the same value back.
  ''' </summary>
  Private Sub cboEntityFields_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboEntityFields.SelectedIndexChanged
    Try
      pnlBuilder.Enabled = cboEntityFields.SelectedIndex > 0

      Preferences.SetValue(cboEntityNames.SelectedItem + ".SetName.CustomField", CType(cboEntityFields.SelectedItem, ObjectNamed).Text)

    Catch ex As Exception
      LogError.Write(ex, "cboEntityFields_SelectedIndexChanged")
    End Try
  End Sub

  ''' <summary>
  ''' Gives each of the twenty slots a default name "Bundle n" when none is stored, then labels each
  ''' radio with its name and item count. The count is the number of pipe-separated parts minus one.
  ''' A stored list "Red|Blue|" splits into three parts and shows "[2]", and an empty list shows
  ''' "[0]".
  ''' </summary>
  Private Sub SetSetNames()
    Try
      If Preferences.GetValue(cboEntityNames.SelectedItem + ".SetName.Set1") = String.Empty Then Preferences.SetValue(cboEntityNames.SelectedItem + ".SetName.Set1", "Bundle 1")
      If Preferences.GetValue(cboEntityNames.SelectedItem + ".SetName.Set2") = String.Empty Then Preferences.SetValue(cboEntityNames.SelectedItem + ".SetName.Set2", "Bundle 2")
      If Preferences.GetValue(cboEntityNames.SelectedItem + ".SetName.Set3") = String.Empty Then Preferences.SetValue(cboEntityNames.SelectedItem + ".SetName.Set3", "Bundle 3")
      If Preferences.GetValue(cboEntityNames.SelectedItem + ".SetName.Set4") = String.Empty Then Preferences.SetValue(cboEntityNames.SelectedItem + ".SetName.Set4", "Bundle 4")
      If Preferences.GetValue(cboEntityNames.SelectedItem + ".SetName.Set5") = String.Empty Then Preferences.SetValue(cboEntityNames.SelectedItem + ".SetName.Set5", "Bundle 5")
      If Preferences.GetValue(cboEntityNames.SelectedItem + ".SetName.Set6") = String.Empty Then Preferences.SetValue(cboEntityNames.SelectedItem + ".SetName.Set6", "Bundle 6")
      If Preferences.GetValue(cboEntityNames.SelectedItem + ".SetName.Set7") = String.Empty Then Preferences.SetValue(cboEntityNames.SelectedItem + ".SetName.Set7", "Bundle 7")
      If Preferences.GetValue(cboEntityNames.SelectedItem + ".SetName.Set8") = String.Empty Then Preferences.SetValue(cboEntityNames.SelectedItem + ".SetName.Set8", "Bundle 8")
      If Preferences.GetValue(cboEntityNames.SelectedItem + ".SetName.Set9") = String.Empty Then Preferences.SetValue(cboEntityNames.SelectedItem + ".SetName.Set9", "Bundle 9")
      If Preferences.GetValue(cboEntityNames.SelectedItem + ".SetName.Set10") = String.Empty Then Preferences.SetValue(cboEntityNames.SelectedItem + ".SetName.Set10", "Bundle 10")
      If Preferences.GetValue(cboEntityNames.SelectedItem + ".SetName.Set11") = String.Empty Then Preferences.SetValue(cboEntityNames.SelectedItem + ".SetName.Set11", "Bundle 11")
      If Preferences.GetValue(cboEntityNames.SelectedItem + ".SetName.Set12") = String.Empty Then Preferences.SetValue(cboEntityNames.SelectedItem + ".SetName.Set12", "Bundle 12")
      If Preferences.GetValue(cboEntityNames.SelectedItem + ".SetName.Set13") = String.Empty Then Preferences.SetValue(cboEntityNames.SelectedItem + ".SetName.Set13", "Bundle 13")
      If Preferences.GetValue(cboEntityNames.SelectedItem + ".SetName.Set14") = String.Empty Then Preferences.SetValue(cboEntityNames.SelectedItem + ".SetName.Set14", "Bundle 14")
      If Preferences.GetValue(cboEntityNames.SelectedItem + ".SetName.Set15") = String.Empty Then Preferences.SetValue(cboEntityNames.SelectedItem + ".SetName.Set15", "Bundle 15")
      If Preferences.GetValue(cboEntityNames.SelectedItem + ".SetName.Set16") = String.Empty Then Preferences.SetValue(cboEntityNames.SelectedItem + ".SetName.Set16", "Bundle 16")
      If Preferences.GetValue(cboEntityNames.SelectedItem + ".SetName.Set17") = String.Empty Then Preferences.SetValue(cboEntityNames.SelectedItem + ".SetName.Set17", "Bundle 17")
      If Preferences.GetValue(cboEntityNames.SelectedItem + ".SetName.Set18") = String.Empty Then Preferences.SetValue(cboEntityNames.SelectedItem + ".SetName.Set18", "Bundle 18")
      If Preferences.GetValue(cboEntityNames.SelectedItem + ".SetName.Set19") = String.Empty Then Preferences.SetValue(cboEntityNames.SelectedItem + ".SetName.Set19", "Bundle 19")
      If Preferences.GetValue(cboEntityNames.SelectedItem + ".SetName.Set20") = String.Empty Then Preferences.SetValue(cboEntityNames.SelectedItem + ".SetName.Set20", "Bundle 20")

      If Not cboEntityNames.SelectedItem = Nothing Then

        Me.uiRadSet1.Text = Preferences.GetValue(cboEntityNames.SelectedItem + ".SetName.Set1") + " " + "[" + (Preferences.GetValue(cboEntityNames.SelectedItem + ".Guids.Set1").ToString.Split("|").Length - 1).ToString + "]"
        Me.uiRadSet2.Text = Preferences.GetValue(cboEntityNames.SelectedItem + ".SetName.Set2") + " " + "[" + (Preferences.GetValue(cboEntityNames.SelectedItem + ".Guids.Set2").ToString.Split("|").Length - 1).ToString + "]"
        Me.uiRadSet3.Text = Preferences.GetValue(cboEntityNames.SelectedItem + ".SetName.Set3") + " " + "[" + (Preferences.GetValue(cboEntityNames.SelectedItem + ".Guids.Set3").ToString.Split("|").Length - 1).ToString + "]"
        Me.uiRadSet4.Text = Preferences.GetValue(cboEntityNames.SelectedItem + ".SetName.Set4") + " " + "[" + (Preferences.GetValue(cboEntityNames.SelectedItem + ".Guids.Set4").ToString.Split("|").Length - 1).ToString + "]"
        Me.uiRadSet5.Text = Preferences.GetValue(cboEntityNames.SelectedItem + ".SetName.Set5") + " " + "[" + (Preferences.GetValue(cboEntityNames.SelectedItem + ".Guids.Set5").ToString.Split("|").Length - 1).ToString + "]"
        Me.uiRadSet6.Text = Preferences.GetValue(cboEntityNames.SelectedItem + ".SetName.Set6") + " " + "[" + (Preferences.GetValue(cboEntityNames.SelectedItem + ".Guids.Set6").ToString.Split("|").Length - 1).ToString + "]"
        Me.uiRadSet7.Text = Preferences.GetValue(cboEntityNames.SelectedItem + ".SetName.Set7") + " " + "[" + (Preferences.GetValue(cboEntityNames.SelectedItem + ".Guids.Set7").ToString.Split("|").Length - 1).ToString + "]"
        Me.uiRadSet8.Text = Preferences.GetValue(cboEntityNames.SelectedItem + ".SetName.Set8") + " " + "[" + (Preferences.GetValue(cboEntityNames.SelectedItem + ".Guids.Set8").ToString.Split("|").Length - 1).ToString + "]"
        Me.uiRadSet9.Text = Preferences.GetValue(cboEntityNames.SelectedItem + ".SetName.Set9") + " " + "[" + (Preferences.GetValue(cboEntityNames.SelectedItem + ".Guids.Set9").ToString.Split("|").Length - 1).ToString + "]"
        Me.uiRadSet10.Text = Preferences.GetValue(cboEntityNames.SelectedItem + ".SetName.Set10") + " " + "[" + (Preferences.GetValue(cboEntityNames.SelectedItem + ".Guids.Set10").ToString.Split("|").Length - 1).ToString + "]"
        Me.uiRadSet11.Text = Preferences.GetValue(cboEntityNames.SelectedItem + ".SetName.Set11") + " " + "[" + (Preferences.GetValue(cboEntityNames.SelectedItem + ".Guids.Set11").ToString.Split("|").Length - 1).ToString + "]"
        Me.uiRadSet12.Text = Preferences.GetValue(cboEntityNames.SelectedItem + ".SetName.Set12") + " " + "[" + (Preferences.GetValue(cboEntityNames.SelectedItem + ".Guids.Set12").ToString.Split("|").Length - 1).ToString + "]"
        Me.uiRadSet13.Text = Preferences.GetValue(cboEntityNames.SelectedItem + ".SetName.Set13") + " " + "[" + (Preferences.GetValue(cboEntityNames.SelectedItem + ".Guids.Set13").ToString.Split("|").Length - 1).ToString + "]"
        Me.uiRadSet14.Text = Preferences.GetValue(cboEntityNames.SelectedItem + ".SetName.Set14") + " " + "[" + (Preferences.GetValue(cboEntityNames.SelectedItem + ".Guids.Set14").ToString.Split("|").Length - 1).ToString + "]"
        Me.uiRadSet15.Text = Preferences.GetValue(cboEntityNames.SelectedItem + ".SetName.Set15") + " " + "[" + (Preferences.GetValue(cboEntityNames.SelectedItem + ".Guids.Set15").ToString.Split("|").Length - 1).ToString + "]"
        Me.uiRadSet16.Text = Preferences.GetValue(cboEntityNames.SelectedItem + ".SetName.Set16") + " " + "[" + (Preferences.GetValue(cboEntityNames.SelectedItem + ".Guids.Set16").ToString.Split("|").Length - 1).ToString + "]"
        Me.uiRadSet17.Text = Preferences.GetValue(cboEntityNames.SelectedItem + ".SetName.Set17") + " " + "[" + (Preferences.GetValue(cboEntityNames.SelectedItem + ".Guids.Set17").ToString.Split("|").Length - 1).ToString + "]"
        Me.uiRadSet18.Text = Preferences.GetValue(cboEntityNames.SelectedItem + ".SetName.Set18") + " " + "[" + (Preferences.GetValue(cboEntityNames.SelectedItem + ".Guids.Set18").ToString.Split("|").Length - 1).ToString + "]"
        Me.uiRadSet19.Text = Preferences.GetValue(cboEntityNames.SelectedItem + ".SetName.Set19") + " " + "[" + (Preferences.GetValue(cboEntityNames.SelectedItem + ".Guids.Set19").ToString.Split("|").Length - 1).ToString + "]"
        Me.uiRadSet20.Text = Preferences.GetValue(cboEntityNames.SelectedItem + ".SetName.Set20") + " " + "[" + (Preferences.GetValue(cboEntityNames.SelectedItem + ".Guids.Set20").ToString.Split("|").Length - 1).ToString + "]"
      End If
    Catch ex As Exception
      LogError.Write(ex, "SetSetNames")
    End Try
  End Sub

  ''' <summary>
  ''' Switches the active slot: it stores it as "&lt;entity&gt;.SelectedSet", records it in
  ''' CurrentSetNumber, and enables Build only for a real slot. For an empty slot it offers to open
  ''' the builder at once. The grid filter is re-applied last so it reflects any list just saved by
  ''' the builder.
  ''' </summary>
  Private Sub SetPrefValue(nSetNumber As Integer)
    Try
      If Not cboEntityNames.SelectedItem = Nothing Then

        Preferences.SetValue(Me.cboEntityNames.SelectedItem + ".SelectedSet", nSetNumber.ToString)
        Me.CurrentSetNumber = nSetNumber
        ClearAllChecked()
        uibtnBuildSet.Enabled = (nSetNumber <> 0)
        If nSetNumber <> 0 Then
          ' CurrentSetNumber was set just above, so this key refers to the slot being switched to.
          If Preferences.GetValue(cboEntityNames.SelectedItem + ".Guids.Set" + CurrentSetNumber.ToString) = String.Empty Then
            Dim str As String = "This bundle is empty. Do you want to add items to this bundle now?"
            If MessageBox.Show(str, "Impact - Opportunity ", MessageBoxButtons.YesNo, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
              OpenSetBuilder()
            End If
          End If
        End If
        SetGridExDataBinding()
      End If
    Catch ex As Exception
      LogError.Write(ex, "SetPrefValue")
    End Try

  End Sub

  Private Sub uibtnBuildSet_Click(sender As Object, e As EventArgs) Handles uibtnBuildSet.Click
    OpenSetBuilder()
  End Sub

  ''' <summary>
  ''' Opens the builder for the current slot. It splits every record of the entity into Selected or
  ''' Available by whether the chosen field's value appears in the stored list. Records with a
  ''' Nothing or empty value in that field are left out, and if the saved field cannot be resolved
  ''' both lists stay empty.
  ''' </summary>
  Private Sub OpenSetBuilder()
    Try
      If Not cboEntityNames.SelectedItem = Nothing Then
        Dim f As New frmSetBuilderCustom
        f.SetTextName = Preferences.GetValue(cboEntityNames.SelectedItem + ".SetName.Set" + CurrentSetNumber.ToString)
        Dim s As String = Preferences.GetValue(cboEntityNames.SelectedItem + ".Guids.Set" + CurrentSetNumber.ToString)
        Dim CEFSelectedField As CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByANYString(Preferences.GetValue(cboEntityNames.SelectedItem + ".SetName.CustomField"), EntityManager)
        If CEFSelectedField IsNot Nothing Then
          For Each cs As CustomSubEntityGallanex In EntityManager.GetCustomEntities(Nothing, Nothing)
            If CEFSelectedField.GetValue(cs) IsNot Nothing Then
              If Not CEFSelectedField.GetValue(cs).ToString = String.Empty Then
                ' Wrapping the list and the value in pipes forces whole-entry matches. With the
                ' list "Red|Blue|", the string "|Red|Blue|" contains "|Blue|" but not "|Bl|", so a
                ' prefix never counts as a member.
                If ("|" & s).Contains("|" & CEFSelectedField.GetValue(cs).ToString & "|") Then
                  f.lbSelected.Items.Add(New Objects.ObjectNamed(cs.ID.ToString, CEFSelectedField.GetValue(cs)))
                Else
                  f.lbAvail.Items.Add(New Objects.ObjectNamed(cs.ID.ToString, CEFSelectedField.GetValue(cs)))
                End If
              End If
            End If
          Next
        End If
        ' Only the Available list is sorted; Selected keeps the order in which records were
        ' enumerated.
        f.lbAvail.Sorted = True
        f.lbAvail.DisplayMember = "Name"
        f.lbSelected.DisplayMember = "Name"

        ' Both the trimmed name and the builder's list string are saved only on OK. The labels and
        ' the filter are then refreshed so the new count and rows show at once.
        If f.ShowDialog(Me) = DialogResult.OK Then
          Preferences.SetValue(cboEntityNames.SelectedItem + ".SetName.Set" + CurrentSetNumber.ToString, f.SetTextName.ToString.Trim)
          Preferences.SetValue(cboEntityNames.SelectedItem + ".Guids.Set" + CurrentSetNumber.ToString, f.GetGuidString)
          SetSetNames()
          SetGridExDataBinding()
        End If
      End If
    Catch ex As Exception
      LogError.Write(ex, "OpenSetBuilder")
    End Try
  End Sub


  ''' <summary>
  ''' Applies the current slot to the grid. Slot 0 removes the filter. Any other slot builds one
  ''' Equal condition per list entry, joined with OR, on the column for the chosen field, and then
  ''' selects every matching record row. Existing selections are cleared first so rows from the
  ''' previous slot do not stay selected.
  ''' </summary>
  Private Sub SetGridExDataBinding()
    Try
      If HostFramework Is Nothing Then Exit Sub

      usrViewGeneric1.GetGridExControl.SelectedItems.Clear()
      If CurrentSetNumber = 0 Then
        usrViewGeneric1.GetGridExControl.RootTable.FilterCondition = Nothing
      Else
        Dim fc As New Janus.Windows.GridEX.GridEXFilterCondition()
        Dim oColumn As Janus.Windows.GridEX.GridEXColumn
        ' The grid column key is the managed entity name, a space, and the chosen field's stored
        ' value. If no such column exists the filter is left as it was, but SelectAll still runs.
        oColumn = usrViewGeneric1.GetGridExControl.RootTable.Columns(EntityManager.ManagedEntity.Name + " " + Preferences.GetValue(cboEntityNames.SelectedItem + ".SetName.CustomField"))

        If oColumn IsNot Nothing Then
          Dim sGuids As String = Preferences.GetValue(CStr(cboEntityNames.SelectedItem + ".Guids.Set" & CurrentSetNumber.ToString)).ToString
          Dim sDetails() As String = sGuids.Split("|")
          For Each g As String In sDetails
            ' A list ending in a pipe yields a trailing empty entry. "Red|Blue|" gives "Red",
            ' "Blue" and "", so only two conditions are added.
            If g <> String.Empty Then
              Dim f As New Janus.Windows.GridEX.GridEXFilterCondition(oColumn, Janus.Windows.GridEX.ConditionOperator.Equal, g)
              fc.AddCondition(Janus.Windows.GridEX.LogicalOperator.Or, f)
            End If
          Next
          usrViewGeneric1.GetGridExControl.RootTable.FilterCondition = fc
        End If
        SelectAll()
      End If


    Catch ex As Exception
      LogError.Write(ex, "SetGridExDataBinding")
    End Try
  End Sub

  ''' <summary>
  ''' Walks every grid row from index 0 to RowCount - 1 and selects only those of type Record, so
  ''' any non-record rows in the filtered grid are never selected.
  ''' </summary>
  Private Sub SelectAll()
    Try


      Dim nCount As Integer = usrViewGeneric1.GetGridExControl.RowCount - 1
      Dim r As Janus.Windows.GridEX.GridEXRow
      For i As Integer = 0 To nCount
        r = usrViewGeneric1.GetGridExControl.GetRow(i)
        If r.RowType = Janus.Windows.GridEX.RowType.Record Then
          usrViewGeneric1.GetGridExControl.SelectedItems.Add(i)
        End If
      Next

    Catch ex As Exception
      LogError.Write(ex, "SelectAll")
    End Try
  End Sub

  ''' <summary>
  ''' Called by SetPrefValue on every slot change; its Try block runs no statements.
  ''' </summary>
  Private Sub ClearAllChecked()
    Try

    Catch ex As Exception
      LogError.Write(ex, "ClearAllChecked")
    End Try
  End Sub

  ''' <summary>
  ''' The Show All radio maps to slot 0. Since SetPrefValue(0) both saves the slot and clears the
  ''' filter, the grid ends up unfiltered and Build stays disabled.
  ''' </summary>
  Private Sub uiRadShowAll_CheckedChanged(sender As Object, e As EventArgs) Handles uiRadShowAll.CheckedChanged
    If uiRadShowAll.Checked Then
      uibtnBuildSet.Enabled = False
      Me.CurrentSetNumber = 0
      SetPrefValue(0)
      SetGridExDataBinding()
    End If
  End Sub
  ''' <summary>
  ''' Each bundle radio maps to its own slot number. CheckedChanged also fires on the radio being
  ''' unchecked, so each handler acts only when its radio becomes checked, and a slot switch is
  ''' processed once rather than twice.
  ''' </summary>
  Private Sub uiRadSet1_CheckedChanged(sender As Object, e As EventArgs) Handles uiRadSet1.CheckedChanged
    If uiRadSet1.Checked Then SetPrefValue(1)
  End Sub

  Private Sub uiRadSet2_CheckedChanged(sender As Object, e As EventArgs) Handles uiRadSet2.CheckedChanged
    If uiRadSet2.Checked Then SetPrefValue(2)
  End Sub

  Private Sub uiRadSet3_CheckedChanged(sender As Object, e As EventArgs) Handles uiRadSet3.CheckedChanged
    If uiRadSet3.Checked Then SetPrefValue(3)
  End Sub

  Private Sub uiRadSet4_CheckedChanged(sender As Object, e As EventArgs) Handles uiRadSet4.CheckedChanged
    If uiRadSet4.Checked Then SetPrefValue(4)
  End Sub

  Private Sub uiRadSet5_CheckedChanged(sender As Object, e As EventArgs) Handles uiRadSet5.CheckedChanged
    If uiRadSet5.Checked Then SetPrefValue(5)
  End Sub
  Private Sub uiRadSet6_CheckedChanged(sender As Object, e As EventArgs) Handles uiRadSet6.CheckedChanged
    If uiRadSet6.Checked Then SetPrefValue(6)
  End Sub
  Private Sub uiRadSet7_CheckedChanged(sender As Object, e As EventArgs) Handles uiRadSet7.CheckedChanged
    If uiRadSet7.Checked Then SetPrefValue(7)
  End Sub
  Private Sub uiRadSet8_CheckedChanged(sender As Object, e As EventArgs) Handles uiRadSet8.CheckedChanged
    If uiRadSet8.Checked Then SetPrefValue(8)
  End Sub
  Private Sub uiRadSet9_CheckedChanged(sender As Object, e As EventArgs) Handles uiRadSet9.CheckedChanged
    If uiRadSet9.Checked Then SetPrefValue(9)
  End Sub
  Private Sub uiRadSet10_CheckedChanged(sender As Object, e As EventArgs) Handles uiRadSet10.CheckedChanged
    If uiRadSet10.Checked Then SetPrefValue(10)
  End Sub
  Private Sub uiRadSet11_CheckedChanged(sender As Object, e As EventArgs) Handles uiRadSet11.CheckedChanged
    If uiRadSet11.Checked Then SetPrefValue(11)
  End Sub
  Private Sub uiRadSet12_CheckedChanged(sender As Object, e As EventArgs) Handles uiRadSet12.CheckedChanged
    If uiRadSet12.Checked Then SetPrefValue(12)
  End Sub
  Private Sub uiRadSet13_CheckedChanged(sender As Object, e As EventArgs) Handles uiRadSet13.CheckedChanged
    If uiRadSet13.Checked Then SetPrefValue(13)
  End Sub
  Private Sub uiRadSet14_CheckedChanged(sender As Object, e As EventArgs) Handles uiRadSet14.CheckedChanged
    If uiRadSet14.Checked Then SetPrefValue(14)
  End Sub
  Private Sub uiRadSet15_CheckedChanged(sender As Object, e As EventArgs) Handles uiRadSet15.CheckedChanged
    If uiRadSet15.Checked Then SetPrefValue(15)
  End Sub
  Private Sub uiRadSet16_CheckedChanged(sender As Object, e As EventArgs) Handles uiRadSet16.CheckedChanged
    If uiRadSet16.Checked Then SetPrefValue(16)
  End Sub
  Private Sub uiRadSet17_CheckedChanged(sender As Object, e As EventArgs) Handles uiRadSet17.CheckedChanged
    If uiRadSet17.Checked Then SetPrefValue(17)
  End Sub
  Private Sub uiRadSet18_CheckedChanged(sender As Object, e As EventArgs) Handles uiRadSet18.CheckedChanged
    If uiRadSet18.Checked Then SetPrefValue(18)
  End Sub
  Private Sub uiRadSet19_CheckedChanged(sender As Object, e As EventArgs) Handles uiRadSet19.CheckedChanged
    If uiRadSet19.Checked Then SetPrefValue(19)
  End Sub
  Private Sub uiRadSet20_CheckedChanged(sender As Object, e As EventArgs) Handles uiRadSet20.CheckedChanged
    If uiRadSet20.Checked Then SetPrefValue(20)
  End Sub
End Class
