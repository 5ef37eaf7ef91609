' User control that shows registration details and edits task-list preferences: calendar options,
' the auto-refresh interval, the project switch and custom table, and which activity types are
' enabled for edit forms and for projects. The constructor stores the host objects and preference
' stores, sets visibility for plug-in mode and the admin role, and loads the sub-entity dataset.
' The Load handler then fills the registration fields and calls LoadPreferences, which binds two
' GridEX grids to activity-type rule datasets read from XML. Checkbox edits in the grids change
' in-memory rows that reach disk only when SavePreferences is called. The float,
' shared-preferences, project-switch and custom-table controls write their preference at once, and
' most buttons reload preferences after their dialog closes.
Imports Gallanex.Common.Classes
Imports Act.Framework
Imports Act.Framework.CustomEntities
Imports Act.UI

Imports Gallanex.Common.Utilities
Imports System.Data
Imports System.IO
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.WebService
Imports Janus.Windows.GridEX

Public Class usrAboutTasks
#Region " Events "
  Public Delegate Sub CustomEventArgs()
  ''' <summary>
  ''' Shared, so handlers attached through any instance are notified when any instance saves. It is
  ''' raised only at the end of SavePreferences, so an exception earlier in that method suppresses
  ''' it.
  ''' </summary>
  Public Shared Event PreferencesSaved As CustomEventArgs
#End Region

#Region " Private Variables "

#Region " Host Variables "
  Private HostApplication As ActApplication
  Private HostFramework As ActFramework

#End Region

#Region " Preferences "
    Private PreferencesTaskList As Preferences_TaskList
    Private PreferencesToolkit As Preferences_Impact
#End Region

  ''' <summary>
  ''' Rule rows for edit-form activity types. They are reloaded from XML by BindTypesEditForms and
  ''' SavePreferences, and grid checkbox edits write their isEnabled column.
  ''' </summary>
  Private odsTypesEditForms As New Rules
  ''' <summary>
  ''' Rule rows for project activity types. They are handled the same way through BindTypesProjects,
  ''' SavePreferences and the project grid's checkbox handler.
  ''' </summary>
  Private odsTypesProjects As New Rules
  ''' <summary>
  ''' Replaced in the constructor and after btnAddTable installs tables. OpenEditInterface reads its
  ''' CustomViews table and saves the whole set back through PreferencesToolkit.
  ''' </summary>
  Private oDSSubEntities As New DataSet 'Added:06/07/2006:Has all the custom table info

#End Region

#Region " New "
    ''' <summary>
    ''' In plug-in mode the master switch and registration tab are hidden. The admin panel button is
    ''' enabled only outside Runtime mode and only when the current contact's user has the
    ''' administrator role. In every other case the runtime label is shown instead.
    ''' </summary>
    Friend Sub New(ByVal HostApplication As ActApplication, ByVal HostFramework As ActFramework, ByVal PreferencesTaskList As Preferences_TaskList, ByVal PreferencesToolkit As Preferences_Impact, ByVal PluginMode As GallanexEnumorators.PluginMode, ByVal ApplicationMode As GallanexEnumorators.ApplicationMode, ByVal DefaultTabName As String)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        Me.HostApplication = HostApplication
      Me.HostFramework = HostFramework
      Me.PreferencesTaskList = PreferencesTaskList
      Me.PreferencesToolkit = PreferencesToolkit

      Me.PluginMode = PluginMode

      If PluginMode = GallanexEnumorators.PluginMode.PlugIn Then
        UiChkMasterSwitch.Visible = False 'Hide the master switch. 
        TabRegistration.TabVisible = False 'Hide the registration tab. 
      Else
        UiChkMasterSwitch.Visible = True 'Show the master switch. 
        TabRegistration.TabVisible = True 'Show the registration tab.
      End If

            ' Loaded here so that OpenEditInterface has custom view rows before any button is
            ' pressed.
            oDSSubEntities = Me.PreferencesToolkit.GetSubEntitiesDataSet(Me.HostFramework)

            RefreshRegistration()

            If ApplicationMode = GallanexEnumorators.ApplicationMode.Runtime Then
                uiBtnAdminPanel.Enabled = False
                lblRuntimeMode.Visible = True
            Else
                ' Compares role objects by reference with Is, so the check relies on the framework
                ' returning the same administrator role instance.
                If Not Me.HostFramework.Users.GetUser(Me.HostFramework.Contacts.GetMyRecord.ID).Role Is Me.HostFramework.Roles.Role_Administrator Then
                    uiBtnAdminPanel.Enabled = False
                    lblRuntimeMode.Visible = True
                Else
                    uiBtnAdminPanel.Enabled = True
                    lblRuntimeMode.Visible = False
                End If
            End If

    End Sub

#End Region

    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

  ''' <summary>
  ''' Registration and preferences are filled before the float handler is attached, so setting the
  ''' stored float state does not write it straight back.
  ''' </summary>
  Private Sub About_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    RefreshRegistration()
    LoadPreferences()

    ' Anything other than exactly "TRUE", including an empty value, leaves the box unchecked.
    UiChkFloat.CheckState = IIf(PreferencesTaskList.GetValue("FormFloat") = "TRUE", CheckState.Checked, CheckState.Unchecked)

    AddHandler UiChkFloat.CheckedChanged, AddressOf UiChkFloat_CheckedChanged


    ' The add-table button is offered only while the extended custom tables are missing.
    If Not CustomSubEntityRelations.ExtendedCustomTablesInstalled(HostFramework) Then
      Me.btnAddTable.Visible = True
    Else
      Me.btnAddTable.Visible = False
    End If

  End Sub

#Region " Properties & Methods "

#Region " Properties "
  ''' <summary>
  ''' Set by the constructor and passed on to the admin dialog.
  ''' </summary>
  Private PluginMode As Gallanex.Common.Utilities.GallanexEnumorators.PluginMode
#End Region

#Region " Methods "

  ''' <summary>
  ''' Also called after each host dialog (manage activities, table structure, data entry, designer,
  ''' add table) so the combo and grids reflect what that dialog changed. Any exception stops the
  ''' remaining steps and is only logged.
  ''' </summary>
  Public Sub LoadPreferences()
    Try

      ' Items are appended to the combo, so the later search by Name walks the list in this order.
      PopulateDropDownCustomTable()
      BindTypesEditForms()
      BindTypesProjects()

      If PreferencesTaskList.GetValue("Calendar.OnlyActiveUsers") = "TRUE" Then
        uiChkOnlyActiveUsers.Checked = True
      Else
        uiChkOnlyActiveUsers.Checked = False
      End If

      If PreferencesTaskList.GetValue("Calendar.AlwaysStartupOnTodaysDate") = "TRUE" Then
        uiChkAlwaysStartupOnToday.Checked = True
      Else
        uiChkAlwaysStartupOnToday.Checked = False
      End If

      '---------------- Change the Custom-Table combo selected index to the correct value
      Dim sTestCustomTable As String = PreferencesTaskList.GetValue(HostFramework.CurrentDatabase & ".Project.CustomTable")
      ' The preference key is per database. For a current database named X, the key is
      ' "X.Project.CustomTable". An empty value leaves the combo selection as it is.
      If sTestCustomTable <> String.Empty Then
        Dim nFoundRow As Integer = 0
        For Each objCustomEntityDescriptor As Object In cboProjectCustomTable.Items
          ' Late-bound access to Name. The first item whose Name matches exactly is selected, and
          ' its position is counted by hand because the loop is For Each.
          If objCustomEntityDescriptor.Name = sTestCustomTable Then
            cboProjectCustomTable.SelectedIndex = nFoundRow
            Exit For
          End If
          nFoundRow = nFoundRow + 1
        Next
      End If
      ' Attached only after the stored selection is applied, so the first load does not fire the
      ' handler and rewrite the same value.
      AddHandler cboProjectCustomTable.SelectedIndexChanged, AddressOf cboProjectCustomTable_SelectedIndexChanged
      '-----------------------------------------------------------------------------------


            chkAutoRefresh.Checked = IIf(PreferencesTaskList.GetValue("TaskList.AutoRefresh") = "TRUE", True, False)
            If PreferencesTaskList.GetValue("TaskList.AutoRefreshMinutes") <> String.Empty Then
                ' The stored text is converted to the trackbar value. SavePreferences can store
                ' "0.5" for the lowest setting, and that text is what arrives here.
                uitbarTimerInterval.Value = PreferencesTaskList.GetValue("TaskList.AutoRefreshMinutes")
            End If

            Me.UiChkMasterSwitch.Checked = IIf(PreferencesTaskList.GetValue("MasterSwitch") = "TRUE", CheckState.Checked, CheckState.Unchecked)

        Catch ex As Exception
            LogError.Write(ex, "frmAbout:LoadPreferences")
        End Try
  End Sub

  ''' <summary>
  ''' Write-then-reload: each rule set is written to its XML file with schema, then reloaded through
  ''' LoadActivityTypesFromXML, so the in-memory set matches what a fresh load would give. Reversing
  ''' the order would discard the grid checkbox edits.
  ''' </summary>
  Public Sub SavePreferences()
    Try

            PreferencesTaskList.SetValue("MasterSwitch", IIf(Me.UiChkMasterSwitch.Checked, "TRUE", "FALSE"))

            'Added: 1 July 2009 , next two lines added.
            odsTypesProjects.WriteXml(PreferencesTaskList.xmlFileNameTaskTypesProjects, XmlWriteMode.WriteSchema)
            odsTypesProjects = Activities.LoadActivityTypesFromXML(HostFramework, PreferencesTaskList.xmlFileNameTaskTypesProjects, True)

            'Added: 1 July 2009
            If uiChkOnlyActiveUsers.Checked = True Then
                PreferencesTaskList.SetValue("Calendar.OnlyActiveUsers", "TRUE")
            Else
                PreferencesTaskList.SetValue("Calendar.OnlyActiveUsers", "FALSE")
            End If

            'Added: 1 July 2009
            If uiChkAlwaysStartupOnToday.Checked = True Then
                PreferencesTaskList.SetValue("Calendar.AlwaysStartupOnTodaysDate", "TRUE")
            Else
                PreferencesTaskList.SetValue("Calendar.AlwaysStartupOnTodaysDate", "FALSE")
            End If

      odsTypesEditForms.WriteXml(PreferencesTaskList.xmlFileNameCalendarTypesEditForm, XmlWriteMode.WriteSchema)



      odsTypesEditForms = Activities.LoadActivityTypesFromXML(HostFramework, PreferencesTaskList.xmlFileNameCalendarTypesEditForm, True)

      PreferencesTaskList.SetValue("TaskList.AutoRefresh", IIf(Me.chkAutoRefresh.Checked, "TRUE", "FALSE"))
      ' A trackbar value of 0 is stored as 0.5, matching the "30 seconds." label. For example, 0
      ' stores 0.5 and 5 stores 5.
      PreferencesTaskList.SetValue("TaskList.AutoRefreshMinutes", IIf(Me.uitbarTimerInterval.Value = 0, 0.5, Me.uitbarTimerInterval.Value))

      RaiseEvent PreferencesSaved()

    Catch ex As Exception
      LogError.Write(ex, "frmAbout:SavePreferences")
    End Try
  End Sub

#Region " Bind Data "

  ''' <summary>
  ''' Each descriptor goes in as an object, and DisplayMember makes the combo show its DisplayName,
  ''' while preference matching uses Name.
  ''' </summary>
  Private Sub PopulateDropDownCustomTable()
    Try
      For Each objCustomEntityDescriptor As Object In CType(Classes.CustomSubEntity.GetCustomSubEntities(HostFramework, False, False), List(Of Object))
        Me.cboProjectCustomTable.Items.Add(objCustomEntityDescriptor)
      Next
      cboProjectCustomTable.DisplayMember = "DisplayName"
    Catch ex As Exception
      LogError.Write(ex, "frmAboutBox:PopulateDropDownCustomTable")
    End Try
  End Sub

  ''' <summary>
  ''' Each Rules row is wrapped by GridExBase keyed on Column2, the list is sorted by Column2, and
  ''' it is bound to the edit-forms grid. A missing Rules table throws here and is only logged,
  ''' leaving the grid unbound.
  ''' </summary>
  Private Sub BindTypesEditForms()
    Try
      Me.odsTypesEditForms = Activities.LoadActivityTypesFromXML(HostFramework, PreferencesTaskList.xmlFileNameCalendarTypesEditForm, True)

      'Create dummy arraylist
      Dim oArray As New ArrayList

      Dim iGuid As Guid
      For Each dRow As DataRow In Me.odsTypesEditForms.Tables("Rules").Rows
                oArray.Add(GridExFunctions.GridExBase(GridEXActivityTypesEdit, dRow, 0, "Column2", iGuid))
      Next

      'sort it 
      Arrays.SortObjectCol(oArray, 0, oArray.Count - 1, "Column2")

      'bind
      Me.GridEXActivityTypesEdit.SetDataBinding(oArray, "")

            ' The grid's checkbox edits are routed into odsTypesEditForms through this handler.
            AddHandler GridEXActivityTypesEdit.CellValueChanged, AddressOf GridEXActivityTypesEdit_CellValueChanged
        Catch ex As Exception
            LogError.Write(ex, "frmAbout:BindTypesEditForms")
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern as BindTypesEditForms, but the wrapped items are sorted by SortID rather than
    ''' by Column2 before binding.
    ''' </summary>
    Private Sub BindTypesProjects()
        Try
            Me.odsTypesProjects = Activities.LoadActivityTypesFromXML(HostFramework, PreferencesTaskList.xmlFileNameTaskTypesProjects, True)

            'Create dummy arraylist
            Dim oArray As New ArrayList

            Dim iGuid As Guid
            For Each dRow As DataRow In Me.odsTypesProjects.Tables("Rules").Rows
                oArray.Add(GridExFunctions.GridExBase(GridEXActivityTypesProjects, dRow, 0, "Column2", iGuid))
            Next

            'sort it 
            Arrays.SortObjectCol(oArray, 0, oArray.Count - 1, "SortID")


            'bind
            Me.GridEXActivityTypesProjects.SetDataBinding(oArray, "")

            AddHandler GridEXActivityTypesProjects.CellValueChanged, AddressOf GridEXActivityTypesProjects_CellValueChanged
        Catch ex As Exception
            LogError.Write(ex, "frmAbout:BindTypesProjects")
        End Try
    End Sub

Private Sub GridEXActivityTypesProjects_LoadingRow(ByVal sender As System.Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEXActivityTypesProjects.LoadingRow
    Try
      ' Only record rows carry a bound item, so group and header rows are skipped.
      If e.Row.RowType = RowType.Record Then
        e.Row.IsChecked = CType(e.Row.DataRow, GridExFunctions.myGridEXFormatCondition).Enabled
      End If
    Catch ex As Exception
      LogError.Write(ex, "GridEXActivityTypesProjects_LoadingRow : ")
    End Try
  End Sub

  ''' <summary>
  ''' Reacts only to the selector (checkbox) column. The new state goes onto the bound item and onto
  ''' every Rules row whose Column2 equals the row's key, so duplicate keys are all updated.
  ''' </summary>
  Private Sub GridEXActivityTypesProjects_CellValueChanged(ByVal sender As System.Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs)
    Try
      'Find the selected  column
      If e.Column.ActAsSelector Then
        Dim lChecked As Boolean = False
        lChecked = GridEXActivityTypesProjects.GetRow.IsChecked
        ' LoadingRow restores the check from the bound item's Enabled, so that follows the check too.
        CType(GridEXActivityTypesProjects.GetRow.DataRow, GridExFunctions.myGridEXFormatCondition).Enabled = lChecked
        Dim sSelectGUID As String = GridEXActivityTypesProjects.GetRow.DataRow.Key

        For Each dRow As DataRow In odsTypesProjects.Tables("Rules").Rows 'Get each row
          ' DBNull rows are skipped so the late-bound comparison with the key string never sees a
          ' null.
          If Not dRow("Column2") Is System.DBNull.Value Then
            If dRow("Column2") = sSelectGUID Then
              dRow("isEnabled") = lChecked
            End If
          End If
        Next
      End If

    Catch ex As Exception
      LogError.Write(ex, "GridEXActivityTypesProjects : ")
    End Try
  End Sub

  ''' <summary>
  ''' Mirrors the project handler for the edit-forms grid and odsTypesEditForms. The change is not
  ''' persisted until SavePreferences writes the XML.
  ''' </summary>
  Private Sub GridEXActivityTypesEdit_CellValueChanged(ByVal sender As System.Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs)
    Try

      'Find the selected  column
      If e.Column.ActAsSelector Then
        Dim lChecked As Boolean = False
        lChecked = GridEXActivityTypesEdit.GetRow.IsChecked
        ' LoadingRow restores the check from the bound item's Enabled, so that follows the check too.
        CType(GridEXActivityTypesEdit.GetRow.DataRow, GridExFunctions.myGridEXFormatCondition).Enabled = lChecked
        Dim sSelectGUID As String = GridEXActivityTypesEdit.GetRow.DataRow.Key

        For Each dRow As DataRow In odsTypesEditForms.Tables("Rules").Rows 'Get each row
          If Not dRow("Column2") Is System.DBNull.Value Then
            If dRow("Column2") = sSelectGUID Then
              dRow("isEnabled") = lChecked
            End If
          End If
        Next
      End If

    Catch ex As Exception
      LogError.Write(ex, "GridEXActivityTypesEdit : ")
    End Try
  End Sub

  Private Sub GridEXActivityTypesEdit_LoadingRow(ByVal sender As System.Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEXActivityTypesEdit.LoadingRow
    Try
      If e.Row.RowType = RowType.Record Then
        e.Row.IsChecked = CType(e.Row.DataRow, GridExFunctions.myGridEXFormatCondition).Enabled
      End If
    Catch ex As Exception
      LogError.Write(ex, "GridEXActivityTypesEdit_LoadingRow : ")
    End Try
  End Sub

  ''' <summary>
  ''' The design button is usable only while a row is selected, and its caption names that row's
  ''' key. For example, a key of Meeting gives "Design Meeting".
  ''' </summary>
  Private Sub GridEXActivityTypesEdit_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GridEXActivityTypesEdit.SelectionChanged
    Try
      If GridEXActivityTypesEdit.SelectedItems.Count > 0 Then
        Me.uiBtnDesignDataEntry.Enabled = True
        Me.uiBtnDesignDataEntry.Text = "Design " & CType(GridEXActivityTypesEdit.GetRow.DataRow, GridExFunctions.myGridEXFormatCondition).Key
      Else
        Me.uiBtnDesignDataEntry.Enabled = False
        Me.uiBtnDesignDataEntry.Text = "Design..."
      End If
    Catch ex As Exception
      LogError.Write(ex, "GridEXActivityTypesEdit_SelectionChanged : ")
    End Try
  End Sub

  ''' <summary>
  ''' Reads the first row of the registration XML, trying the registration data path first and then
  ''' the common application data folder. If the file exists but has no rows, Rows(0) throws, and
  ''' the shared-preference and project-switch setup below is skipped because the catch ends the
  ''' method.
  ''' </summary>
  Private Sub RefreshRegistration()
    Try

      Dim dt As New Registration.RegistrationDataTable
      Dim xmlFileName As String = Registration.GetRegistrationDataPath("Gallanex.UI.Impact.TaskList.v4") & "RegistrationData.xml"
      If Not File.Exists(xmlFileName) Then
        xmlFileName = System.Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\Gallanex Impact V4\" & "\Gallanex.UI.Impact.TaskList.v4\" & "RegistrationData.xml"
      End If

      If File.Exists(xmlFileName) Then
        dt.ReadXml(xmlFileName)
        txtSerialNumber.Text = dt.Rows(0).Item("SerialNumber")
        txtContact.Text = dt.Rows(0).Item("Contact")
        txtemail.Text = dt.Rows(0).Item("Email")
      End If

            UiChkSharedPreferences.Checked = PreferencesTaskList.SharedPreferences
            If PreferencesTaskList.SharedPreferences Then
                txtPreferenceFolderPaths.Text = PreferencesTaskList.PreferenceFolderShared
            Else
                txtPreferenceFolderPaths.Text = PreferencesTaskList.PreferenceFolder
            End If

            ' Attached after Checked is set from the stored flag, so filling the form does not
            ' fire the handler on the first run.
            AddHandler UiChkSharedPreferences.CheckedChanged, AddressOf UiChkSharedPreferences_CheckedChanged

            ' The enabled and grey states set here must stay in step with
            ' chkProjectMasterSwitch_CheckedChanged, which toggles the same controls.
            If PreferencesTaskList.GetValue("Project.Switch") = "TRUE" Then
                chkProjectMasterSwitch.CheckState = CheckState.Checked
                cboProjectCustomTable.Enabled = True
                GridEXActivityTypesProjects.Enabled = True
                GridEXActivityTypesProjects.RootTable.Columns(1).CellStyle.ForeColor = Color.Black
                Label55.Enabled = True
                uiBtnTableStructure.Enabled = True
                uiBtnDataEntry.Enabled = True

            Else
                chkProjectMasterSwitch.CheckState = CheckState.Unchecked
                cboProjectCustomTable.Enabled = False
                GridEXActivityTypesProjects.Enabled = False
                GridEXActivityTypesProjects.RootTable.Columns(1).CellStyle.ForeColor = Color.Gray
                Label55.Enabled = False
                uiBtnTableStructure.Enabled = False
                uiBtnDataEntry.Enabled = False

            End If

            AddHandler chkProjectMasterSwitch.CheckedChanged, AddressOf chkProjectMasterSwitch_CheckedChanged

        Catch ex As Exception
            LogError.Write(ex, "FrmAbout:RefreshGUI")
        End Try
    End Sub

  ''' <summary>
  ''' Changes the shared flag at once, without waiting for SavePreferences, and shows whichever
  ''' folder now applies.
  ''' </summary>
  Private Sub UiChkSharedPreferences_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs)
    Try
      PreferencesTaskList.SharedPreferences = UiChkSharedPreferences.Checked
      If PreferencesTaskList.SharedPreferences Then
        txtPreferenceFolderPaths.Text = PreferencesTaskList.PreferenceFolderShared
      Else
        txtPreferenceFolderPaths.Text = PreferencesTaskList.PreferenceFolder
      End If
    Catch ex As Exception
      LogError.Write(ex, "UiChkSharedPreferences_CheckedChanged")
    End Try
  End Sub

  ''' <summary>
  ''' Writes immediately. The sender is read late-bound as the checkbox.
  ''' </summary>
  Private Sub UiChkFloat_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs)
    PreferencesTaskList.SetValue("FormFloat", IIf(sender.checked, "TRUE", "FALSE"))
  End Sub


#End Region

  ''' <summary>
  ''' Stores Project.Switch right away and enables or greys the project controls. Column 1 of the
  ''' project grid changes colour along with the grid's enabled state.
  ''' </summary>
  Private Sub chkProjectMasterSwitch_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If chkProjectMasterSwitch.CheckState = CheckState.Checked Then
            PreferencesTaskList.SetValue("Project.Switch", "TRUE")
            cboProjectCustomTable.Enabled = True
            Me.GridEXActivityTypesProjects.Enabled = True
            Me.Label55.Enabled = True
            GridEXActivityTypesProjects.RootTable.Columns(1).CellStyle.ForeColor = Color.Black
            uiBtnTableStructure.Enabled = True
            uiBtnDataEntry.Enabled = True

        Else
            PreferencesTaskList.SetValue("Project.Switch", "FALSE")
            cboProjectCustomTable.Enabled = False
            Me.GridEXActivityTypesProjects.Enabled = False
            Me.Label55.Enabled = False
            GridEXActivityTypesProjects.RootTable.Columns(1).CellStyle.ForeColor = Color.Gray
            uiBtnTableStructure.Enabled = False
            uiBtnDataEntry.Enabled = False
        End If

  End Sub

  Private Sub cboProjectCustomTable_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
    ' With no selection, the per-database key is stored as an empty string, and LoadPreferences
    ' then leaves the combo untouched.
    If cboProjectCustomTable.SelectedItem Is Nothing Then
            PreferencesTaskList.SetValue(HostFramework.CurrentDatabase & ".Project.CustomTable", "")
    Else
      Dim sValue As String = CType(cboProjectCustomTable.SelectedItem, CustomEntityDescriptor).Name
      PreferencesTaskList.SetValue(HostFramework.CurrentDatabase & ".Project.CustomTable", sValue)
    End If
  End Sub

  ''' <summary>
  ''' Opens the entity definition for the extended activity table. No Handles clause is shown, so it
  ''' runs only if wired elsewhere.
  ''' </summary>
  Private Sub uiBtnExtendedFields_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    Classes.CustomSubEntity.OpenDefineEntityGallanex(HostApplication, HostFramework, ACTData.GALLANEX_EXTENDED_ACTIVITY, Nothing, Nothing, Nothing)

  End Sub

  ''' <summary>
  ''' Reloads preferences after the table editor closes so the combo and grids show any new
  ''' definition.
  ''' </summary>
  Private Sub uiBtnTableStructure_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnTableStructure.Click
        OpenEditTable()
        LoadPreferences()
    End Sub

  Private Sub uiBtnDataEntry_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnDataEntry.Click
    OpenEditForm()
    LoadPreferences()
  End Sub

  Private Sub uiBtnInterfaceOptons_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnInterfaceOptons.Click
    OpenEditInterface()
  End Sub

  ''' <summary>
  ''' Needs a selected custom table. With none, reading Name throws and the error is only logged.
  ''' The table is matched against CustomViews rows by Name, ignoring case, and the whole
  ''' sub-entities set is saved only when the options dialog returns Yes.
  ''' </summary>
  Private Sub OpenEditInterface()
    Try
      Dim oCustomEntityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor
      Dim sCustomTableName As String = CType(Me.cboProjectCustomTable.SelectedItem, Act.Framework.CustomEntities.CustomEntityDescriptor).Name
      oCustomEntityDescriptor = Classes.CustomSubEntity.GetCustomEntityDescriptor(HostFramework, sCustomTableName)
      ' Guards against a dataset with no tables before looking up CustomViews.
      If Not oDSSubEntities.Tables.Count = 0 Then
        For Each dRow As DataRow In Me.oDSSubEntities.Tables("CustomViews").Rows
          If dRow.Item("Name").ToString.ToUpper = sCustomTableName.ToUpper Then
            Dim myCustomViewEditor As New frmEntityDefineInterfaceOptions(HostFramework, oCustomEntityDescriptor, dRow, PreferencesToolkit)

            If myCustomViewEditor.ShowDialog = DialogResult.Yes Then
              PreferencesToolkit.SaveSubEntitiesDataSet(Me.oDSSubEntities)
            End If

          End If
        Next
      End If
    Catch ex As Exception
      LogError.Write(ex, "OpenEditInterface")
    End Try
  End Sub

  ''' <summary>
  ''' Opens the definition editor for the selected custom table and reloads preferences afterwards.
  ''' With no selection, it throws and logs before opening anything.
  ''' </summary>
  Private Sub OpenEditTable()
    Try

      Dim sCustomTableName As String = CType(Me.cboProjectCustomTable.SelectedItem, Act.Framework.CustomEntities.CustomEntityDescriptor).Name
      Classes.CustomSubEntity.OpenDefineEntityGallanex(HostApplication, HostFramework, sCustomTableName, Nothing, Nothing, Nothing)
      LoadPreferences()
    Catch ex As Exception
      LogError.Write(ex, "EditTable")
    End Try
  End Sub

  ''' <summary>
  ''' Opens the designer only when the form file already exists in the shared preference folder. For
  ''' table PROJECTS, that file is PreferenceFolderShared &amp; "PROJECTS.dly". Otherwise nothing is
  ''' shown.
  ''' </summary>
  Private Sub OpenEditForm()
    Dim nScroll As Integer
    Try

      Dim sCustomTableName As String = CType(Me.cboProjectCustomTable.SelectedItem, Act.Framework.CustomEntities.CustomEntityDescriptor).Name

            Dim Preferences As New Preferences_View(System.Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\Gallanex Impact V4\" & "\Gallanex.UI.Toolkit\", HostFramework.SupplementalFileManager.Workgroup.Path.ToString, HostFramework.CurrentDatabase, sCustomTableName, True, String.Empty)

      Dim sDefaultFileNameMaster As String = Preferences.PreferenceFolderShared & sCustomTableName & ".dly"
      Dim sDefaultPictureFile As String = Preferences.PreferenceFolderShared & sCustomTableName & ".bmp"

      If Not File.Exists(sDefaultFileNameMaster) Then
        'Try to find the activity data

        Dim sCustomTableToCopy As String = Me.GridEXActivityTypesProjects.GetRow.DataRow.item("Name")
        Dim oCustomEntityDescriptor As CustomEntityDescriptor = Classes.CustomSubEntity.GetCustomEntityDescriptor(HostFramework, sCustomTableToCopy)
        If Not oCustomEntityDescriptor Is Nothing Then
          Dim oCustomEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex) = HostFramework.CustomEntities.GetSubEntityManager(Of CustomSubEntityGallanex)(oCustomEntityDescriptor)
        End If
      End If

      If File.Exists(sDefaultFileNameMaster) Then
        Dim oCustomEntity As CustomEntityDescriptor = Classes.CustomSubEntity.GetCustomEntityDescriptor(HostFramework, sCustomTableName)
        Dim myForm As New Gallanex.UI.Designer.DesignerShell(sDefaultFileNameMaster, Nothing, sCustomTableName, HostFramework, oCustomEntity, False, False)
        myForm.ShowDialog(HostApplication)
        myForm.Dispose()
      End If

    Catch ex As Exception
      LogError.Write(ex, "EditForm")
    End Try
    ' Runs after the Try so it happens even when the designer fails. The project grid's current
    ' row is saved before LoadPreferences rebinds the grid and restored afterwards.
    nScroll = GridEXActivityTypesProjects.Row
    LoadPreferences()
    GridEXActivityTypesProjects.Row = nScroll
  End Sub

  Private Sub uiBtnDesignDataEntry_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnDesignDataEntry.Click
    OpenDesigner()
    LoadPreferences()
  End Sub

  ''' <summary>
  ''' Builds the form file for the selected edit-forms activity type under the extended activity
  ''' table. It picks DesignerShell flags True, True when InstallTemplates returns an empty string
  ''' and False, False otherwise, then shows the designer modally over the host.
  ''' </summary>
  Private Sub OpenDesigner()
    Dim sPreferenceFile As String, sPreferenceFilePrefix As String

    Try
      Dim sCustomTable As String = Gallanex.Common.Classes.ACTData.GALLANEX_EXTENDED_ACTIVITY
            Dim Preferences As New Preferences_View(System.Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\Gallanex Impact V4\" & "\Gallanex.UI.Toolkit\", HostFramework.SupplementalFileManager.Workgroup.Path.ToString, HostFramework.CurrentDatabase, sCustomTable, True, String.Empty)

      sPreferenceFilePrefix = String.Empty

      ' Spaces in the activity type key become underscores and a trailing dot is added. So "Phone
      ' Call" gives "Phone_Call.", and the form file becomes GALLANEX_EXTENDED_ACTIVITY &
      ' ".Phone_Call.dly" in the shared folder.
      sPreferenceFilePrefix = CType(GridEXActivityTypesEdit.GetRow.DataRow, GridExFunctions.myGridEXFormatCondition).Key.ToString.Replace(" ", "_") & "."
      sPreferenceFile = String.Empty
      sPreferenceFile = Preferences.PreferenceFolderShared & Gallanex.Common.Classes.ACTData.GALLANEX_EXTENDED_ACTIVITY & "." & sPreferenceFilePrefix & "dly"

      Dim myForm As Gallanex.UI.Designer.DesignerShell
      If Activities.InstallTemplates(sPreferenceFile, sPreferenceFilePrefix) = String.Empty Then
        myForm = New Gallanex.UI.Designer.DesignerShell(sPreferenceFile, Me.FindForm(), sCustomTable, HostFramework, Classes.CustomSubEntity.GetCustomEntityDescriptor(HostFramework, sCustomTable), True, True)
      Else
        myForm = New Gallanex.UI.Designer.DesignerShell(sPreferenceFile, Me.FindForm(), sCustomTable, HostFramework, Classes.CustomSubEntity.GetCustomEntityDescriptor(HostFramework, sCustomTable), False, False)
      End If

      Try

        myForm.ShowDialog(HostApplication)
      Catch ex As System.IO.FileLoadException

        ' Only the "Could not load file or assembly" message gets the copy offer. The 31
        ' characters compared are the length of that phrase.
        If ex.Message.Substring(0, 31) = "Could not load file or assembly" Then
                    ' The source path is built from the runtime version of the assembly that
                    ' defines the exception type, plus the missing file name. The target is the
                    ' Plugins folder under the application's startup path.
                    Dim strTargetVersion As String = "C:\Windows\Microsoft.NET\Framework\" & ex.GetType.Assembly.ImageRuntimeVersion & "\" & ex.FileName & ".dll"
                    Dim strCopyTo As String = Application.StartupPath & "\Plugins\" & ex.FileName & ".dll"
                    If IO.File.Exists(strTargetVersion) Then
                        ' The copy is offered only when the source exists and the target does not
                        ' yet exist. A second failure therefore shows no prompt.
                        If Not IO.File.Exists(strCopyTo) Then
                            'Built Strings 2 files worth Validate File 1 existing File 2 not.
                            If MessageBox.Show("ERROR: Could not load file or assembly: " & ex.FileName & vbCr _
                                         & "Microsoft framework files access was denied." & vbCr & vbCr _
                                         & "Do you want to correct this other plug-ins behavior?", _
                                         "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then

                                ' Success is reported only if the copied file is then found. The
                                ' message asks for a restart, as the assembly is not loaded in
                                ' this session.
                                IO.File.Copy(strTargetVersion, strCopyTo) 'Now do the copy

                                If IO.File.Exists(strCopyTo) Then
                                    MessageBox.Show("Blocked assembly file was successfully copied into the plugin folder." & vbCr & vbCr & "Please restart ACT!.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                End If
                            End If
                        End If
                    End If
                Else
                    LogError.Write(ex, ex.Message)
                End If
            Catch ex As Exception

            End Try
    Catch ex As Exception
      LogError.Write(ex, "ToolKitDesigner")
    End Try
  End Sub

#End Region

  ''' <summary>
  ''' Reloads preferences after the host's activity-type manager closes, so added or renamed types
  ''' appear in both grids.
  ''' </summary>
  Private Sub uiBtnManageActivities_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnManageActivities.Click
    Try
      Me.HostApplication.UIActivityManager.ManageActivityTypes("")
      LoadPreferences()
    Catch ex As Exception
      LogError.Write(ex, "uiBtnManageActivities_Click")
    End Try
  End Sub

  ''' <summary>
  ''' Runs the install check with its extra arguments set to True, True. On success it turns the
  ''' project switch on, points the current database's custom table at PROJECTS with its name field,
  ''' refreshes the sub-entity set and reloads the view.
  ''' </summary>
  Private Sub btnAddTable_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddTable.Click
    Try

      If CustomSubEntityRelations.ExtendedCustomTablesInstalled(HostFramework, PreferencesToolkit, PreferencesToolkit.LoadModulesDataSet(HostFramework), True, True) Then
        PreferencesTaskList.SetValue("Project.Switch", "TRUE")
        PreferencesTaskList.SetValue(HostFramework.CurrentDatabase & ".Project.CustomTable", "PROJECTS") 'This needs to go to a central custom-table preferences pool. If this goes there, then all custom tables will inherit this value.
        PreferencesTaskList.SetValue(HostFramework.CurrentDatabase & ".Project.ProjectName.Field", "Project Name")
        oDSSubEntities = PreferencesToolkit.GetSubEntitiesDataSet(HostFramework)
        LoadPreferences()

      End If

    Catch ex As Exception
      LogError.Write(ex, "btnAddTable_Click")
    End Try
  End Sub

#Region "Timer Testing"
  ''' <summary>
  ''' Keeps the interval label in step with the trackbar, including changes made by LoadPreferences
  ''' and the plus and minus buttons.
  ''' </summary>
  Private Sub uitbarTimerInterval_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles uitbarTimerInterval.ValueChanged
    Try
      SetLabelTimerInterval()
    Catch ex As Exception
      LogError.Write(ex, "uitbarTimerInterval_ValueChanged")
    End Try
  End Sub

  ''' <summary>
  ''' Value 0 is shown as 30 seconds because SavePreferences stores it as 0.5 minutes. Any other
  ''' value is shown in whole minutes, for example 3 gives "3 minutes.". Errors are silently
  ''' ignored.
  ''' </summary>
  Private Sub SetLabelTimerInterval()
    Try
      If Me.uitbarTimerInterval.Value = 0 Then
        Me.lblTimerInterval.Text = "30 seconds."
      Else
        Me.lblTimerInterval.Text = Me.uitbarTimerInterval.Value.ToString & " minutes."
      End If

    Catch ex As Exception
    End Try
  End Sub

  ''' <summary>
  ''' Steps the trackbar down by one. The label then updates through ValueChanged. No Handles clause
  ''' is shown.
  ''' </summary>
  Private Sub uiBtnAutoTimerMinus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    Me.uitbarTimerInterval.Value = Me.uitbarTimerInterval.Value - 1
  End Sub

  ''' <summary>
  ''' Steps the trackbar up by one, with the same label update as the minus button.
  ''' </summary>
  Private Sub uiBtnAutoTimerPlus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    Me.uitbarTimerInterval.Value = Me.uitbarTimerInterval.Value + 1
  End Sub

#End Region

  ''' <summary>
  ''' Hands the purchase page to the shell's default handler.
  ''' </summary>
  Private Sub linkPurchase_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles linkPurchase.LinkClicked
    System.Diagnostics.Process.Start("http://vendor.example/item.aspx?sku=DCIMTLP&Action=Add")
  End Sub

  Private Sub lnkLoadedAssemblies_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkLoadedAssemblies.LinkClicked
    ' The dialog is shown modally without an owner and disposed as soon as it closes.
    Dim oMore As New frmAboutImpactMore(HostApplication, HostFramework, Nothing, PreferencesToolkit)
    oMore.ShowDialog()
    oMore.Dispose()
  End Sub

  Private Sub uiBtnAdminPanel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnAdminPanel.Click
    ' Passes the stored plug-in mode so the admin dialog sees the same mode as this control. It is
    ' disposed after closing.
    Dim oAdmin As New frmAboutImpactAdminModule(Me.HostApplication, Me.HostFramework, Me.PluginMode)
    oAdmin.ShowDialog()
    oAdmin.Dispose()
  End Sub

#End Region

End Class
