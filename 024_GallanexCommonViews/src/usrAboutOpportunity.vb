''' <summary>
''' A settings and "about" panel that a host CRM add-in shows inside its own window. The constructor
''' stores the host objects and the preference store, then decides what may be shown: the master
''' switch and registration tab depend on the plugin mode, and the admin panel button depends on
''' application mode and the current user's role. Registration details are read from an XML file on
''' disk. Load copies stored preference strings into the controls and only then attaches their
''' change handlers. Checkbox and field choices are written as soon as they change, while
''' auto-refresh, interval and the activity-tab option are written only by SavePreferences, which
''' raises the shared PreferencesSaved event.
''' </summary>
Public Class usrAboutOpportunity

    Public Delegate Sub CustomEventArgs()

    ''' <summary>
    ''' Shared, so a subscriber hears saves from every instance of the control, not just one.
    ''' </summary>
    Public Shared Event PreferencesSaved As CustomEventArgs

    Private HostApplication As Act.UI.ActApplication
    Private HostFramework As Act.Framework.ActFramework
    Friend VisualStyleManager As usrVisualStyleManager = Nothing
    Private PreferencesOLP As Gallanex.Common.Classes.Preferences_OpportunityList
    ''' <summary>
    ''' The initial value is always replaced by the constructor argument.
    ''' </summary>
    Private PluginMode As Gallanex.Common.Utilities.GallanexEnumorators.PluginMode = 50
    Private ApplicationMode As Gallanex.Common.Utilities.GallanexEnumorators.ApplicationMode

    Friend Sub New(ByVal HostApplication As Act.UI.ActApplication, _
                   ByVal HostFramework As Act.Framework.ActFramework, _
                   ByVal PreferencesOLP As Gallanex.Common.Classes.Preferences_OpportunityList, _
                   ByVal PluginMode As Gallanex.Common.Utilities.GallanexEnumorators.PluginMode, _
                   ByVal ApplicationMode As Gallanex.Common.Utilities.GallanexEnumorators.ApplicationMode, _
                   ByVal DefaultTabName As String)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.PreferencesOLP = PreferencesOLP
        Me.PluginMode = PluginMode
        Me.ApplicationMode = ApplicationMode

        ' Standalone mode hides both the master switch and the registration tab; every other mode
        ' shows them.
        If PluginMode = Gallanex.Common.Utilities.GallanexEnumorators.PluginMode.Standalone Then
            Me.UiChkMasterSwitch.Visible = False
            Me.TabRegistration.TabVisible = False
        Else
            Me.UiChkMasterSwitch.Visible = True
            Me.TabRegistration.TabVisible = True
        End If
        ' Runs whether or not the registration tab is visible, so the text boxes are filled even
        ' when hidden.
        RefreshRegistration()


        If ApplicationMode = Gallanex.Common.Utilities.GallanexEnumorators.ApplicationMode.Runtime Then
            uiBtnAdminPanel.Enabled = False
            lblRuntimeMode.Visible = True
        Else
            ' Finds the current user through their own contact record's ID and compares that
            ' user's role with the administrator role; a non-administrator gets the same disabled
            ' button and label as runtime mode.
            If Me.HostFramework.Users.GetUser(CType(Me.HostFramework.Contacts.GetMyRecord(), Act.Framework.MutableEntities.MutableEntity).ID).Role <> Me.HostFramework.Roles.Role_Administrator Then
                uiBtnAdminPanel.Enabled = False
                lblRuntimeMode.Visible = True
            Else
                uiBtnAdminPanel.Enabled = True
                lblRuntimeMode.Visible = False
            End If
        End If
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub About_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim oFieldDesc As Act.Framework.MutableEntities.MutableEntityFieldDescriptor
        uiChkSharePreferences.Checked = PreferencesOLP.SharedPreferences
        If PreferencesOLP.SharedPreferences = True Then
            txtNetWorkPaths.Text = PreferencesOLP.PreferenceFolderShared
        Else
            txtNetWorkPaths.Text = PreferencesOLP.PreferenceFolder
        End If


        ' Only the exact text "TRUE" counts as checked here, while MasterSwitch below is
        ' upper-cased first, so "true" turns it on but not FormFloat.
        UiChkFloat.CheckState = IIf(PreferencesOLP.GetValue("FormFloat") = "TRUE", CheckState.Checked, CheckState.Unchecked)
        ' Attaching the handler after the value is set keeps the initial assignment from writing
        ' the same value back to the store.
        AddHandler UiChkFloat.CheckedChanged, AddressOf Me.UiChkFloat_CheckedChanged
        If PreferencesOLP.GetValue("MasterSwitch").ToUpper = "TRUE" Then
            UiChkMasterSwitch.CheckState = CheckState.Checked
        Else
            UiChkMasterSwitch.CheckState = CheckState.Unchecked
        End If
        AddHandler UiChkMasterSwitch.CheckedChanged, AddressOf Me.UiChkMasterSwitch_CheckedChanged

        UiChkSeriesMaster.CheckState = IIf(PreferencesOLP.GetValue("SeriesSwitch") = "TRUE", CheckState.Checked, CheckState.Unchecked)
        AddHandler UiChkSeriesMaster.CheckedChanged, AddressOf UiChkSeriesMaster_CheckedChanged

        UiChkSeriesMasterDocument.CheckState = IIf(PreferencesOLP.GetValue("SeriesSwitch.Documents") = "TRUE", CheckState.Checked, CheckState.Unchecked)
        AddHandler UiChkSeriesMasterDocument.CheckedChanged, AddressOf UiChkSeriesMasterDocument_CheckedChanged

        ' Clearing DataSource first lets Items.Add work, because WinForms rejects changes to Items
        ' while a data source is bound.
        cboFields.DataSource = Nothing

        Dim oFields As Act.Framework.ComponentModel.DBFieldDescriptor() = Me.HostFramework.Opportunities.GetFieldDescriptors

        For iCount As Integer = 0 To oFields.Length - 1
            ' Each descriptor is cast directly, so a descriptor of another type would throw and
            ' abort Load.
            oFieldDesc = CType(oFields(iCount), Act.Framework.MutableEntities.MutableEntityFieldDescriptor)

            ' Only currency, integer, long, decimal and string fields are offered as candidates
            ' for the increment field.
            If oFieldDesc.ACTFieldType = Act.Framework.Database.FieldDataType.Currency _
                Or oFieldDesc.ACTFieldType = Act.Framework.Database.FieldDataType.Integer _
                Or oFieldDesc.ACTFieldType = Act.Framework.Database.FieldDataType.Long _
                Or oFieldDesc.ACTFieldType = Act.Framework.Database.FieldDataType.Decimal _
                Or oFieldDesc.ACTFieldType = Act.Framework.Database.FieldDataType.String Then
                cboFields.Items.Add(oFieldDesc)
            End If

        Next

        cboFields.DisplayMember = "DisplayName"
        cboFields.ValueMember = "Value"

        ' The stored name is matched against DisplayName and the first match is selected; with no
        ' match nothing is selected. The handler is attached afterwards, so this selection is not
        ' saved back.
        For Each FieldDesc As Act.Framework.MutableEntities.MutableEntityFieldDescriptor In cboFields.Items
            If PreferencesOLP.GetValue("SeriesSwitch.Documents.IncrementField") = FieldDesc.DisplayName Then
                cboFields.SelectedItem = FieldDesc
                Exit For
            End If
        Next

        AddHandler cboFields.SelectedIndexChanged, AddressOf cboFields_SelectedIndexChanged

        UiChkAttachCurrentContact.CheckState = IIf(PreferencesOLP.GetValue("AttachCurrentContact") = "TRUE", CheckState.Checked, CheckState.Unchecked)
        AddHandler UiChkAttachCurrentContact.CheckedChanged, AddressOf UiChkAttachCurrentContact_CheckedChanged

        ' This checkbox has no change handler; its state reaches the store only through
        ' SavePreferences.
        chkAutoRefresh.Checked = IIf(PreferencesOLP.GetValue("OpportunityList.AutoRefresh") = "TRUE", True, False)

        ' An empty value leaves the slider at its designer default. Non-numeric text would make
        ' CInt throw here, which Load does not catch. If the stored text is "0.5", CInt rounds it
        ' to 0 (banker's rounding), so the slider returns to 0.
        If PreferencesOLP.GetValue("OpportunityList.AutoRefreshMinutes") <> String.Empty Then
            ' The Handles clause on the slider is already active, so a changed value here also
            ' updates the interval label.
            uitbarTimerInterval.Value = CInt(PreferencesOLP.GetValue("OpportunityList.AutoRefreshMinutes"))
        End If

        chkEnhanceActivityTab.Checked = IIf(PreferencesOLP.GetValue("CurrentView.EnhanceActitityTab") = "TRUE", True, False)

    End Sub

    ''' <summary>
    ''' Looks for the registration file first under the path the registration helper returns, then
    ''' under the common application data folder, and reads only the first row. Any failure, such as
    ''' an empty table or a null column that cannot be cast to String, is logged. Fields filled
    ''' before the failure keep their text.
    ''' </summary>
    Private Sub RefreshRegistration()

        Dim dtbRegistration As Global.Gallanex.Common.WebService.Registration.RegistrationDataTable
        Dim strPath As String

        Try
            dtbRegistration = New Gallanex.Common.WebService.Registration.RegistrationDataTable
            strPath = Gallanex.Common.WebService.Registration.GetRegistrationDataPath("Gallanex.UI.Impact.OpportunityList.v4") & "RegistrationData.xml"
            If System.IO.File.Exists(strPath) = False Then
                strPath = System.Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\Gallanex Impact V4\\Gallanex.UI.Impact.OpportunityList.v4\RegistrationData.xml"
            End If
            If System.IO.File.Exists(strPath) Then
                dtbRegistration.ReadXml(strPath)
                Me.txtSerialNumber.Text = CType(dtbRegistration.Rows(0)("SerialNumber"), String)
                Me.txtContact.Text = CType(dtbRegistration.Rows(0)("Contact"), String)
                Me.txtemail.Text = CType(dtbRegistration.Rows(0)("Email"), String)
            End If

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "FrmAbout:RefreshGUI")
        End Try

    End Sub

    ''' <summary>
    ''' Public entry point used by the host to save; always passes False.
    ''' </summary>
    Public Sub SavePreferences()
        SavePreferences(False)
    End Sub


    Private Sub SavePreferences(ByVal Refresh As Boolean)

        PreferencesOLP.SetValue("OpportunityList.AutoRefresh", IIf(chkAutoRefresh.Checked = True, "TRUE", "FALSE"))
        ' A slider value of 0 is stored as 0.5, meaning half a minute, which matches the "30
        ' seconds." label; for example 5 is stored as 5.
        PreferencesOLP.SetValue("OpportunityList.AutoRefreshMinutes", IIf(uitbarTimerInterval.Value = 0, 0.5, uitbarTimerInterval.Value))

        PreferencesOLP.SetValue("CurrentView.EnhanceActitityTab", IIf(chkEnhanceActivityTab.Checked = True, "TRUE", "FALSE"))

        ' Raised after all three values are handed to the store, so listeners can reload settings.
        RaiseEvent PreferencesSaved()

    End Sub

    Private Sub UiChkMasterSwitch_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The late-bound sender.checked call needs Option Strict Off. This handler and the four
        ' below write to the store at once on every toggle, unlike the values saved in
        ' SavePreferences.
        PreferencesOLP.SetValue("MasterSwitch", IIf(sender.checked = True, "TRUE", "FALSE"))
    End Sub

    Private Sub UiChkSeriesMaster_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        PreferencesOLP.SetValue("SeriesSwitch", IIf(sender.checked = True, "TRUE", "FALSE"))
    End Sub

    Private Sub UiChkSeriesMasterDocument_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        PreferencesOLP.SetValue("SeriesSwitch.Documents", IIf(sender.checked = True, "TRUE", "FALSE"))
    End Sub

    Private Sub UiChkAttachCurrentContact_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        PreferencesOLP.SetValue("AttachCurrentContact", IIf(sender.checked = True, "TRUE", "FALSE"))
    End Sub

    Private Sub UiChkFloat_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        PreferencesOLP.SetValue("FormFloat", IIf(sender.checked = True, "TRUE", "FALSE"))
    End Sub


    Private Sub uitbarTimerInterval_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles uitbarTimerInterval.ValueChanged

        Try

            Call SetLabelTimerInterval()

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "uitbarTimerInterval_ValueChanged")
        End Try

    End Sub

    Private Sub SetLabelTimerInterval()

        Try
            ' Zero stands for half a minute; for example 3 gives "3 minutes.".
            If uitbarTimerInterval.Value = 0 Then
                lblTimerInterval.Text = "30 seconds."
            Else
                lblTimerInterval.Text = uitbarTimerInterval.Value.ToString & " minutes."
            End If
        Catch ex As Exception
        End Try

    End Sub

    Private Sub cboFields_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Stores the DisplayName, which is the same key Load matches on when it restores the
        ' selection.
        PreferencesOLP.SetValue("SeriesSwitch.Documents.IncrementField", CType(sender, ComboBox).SelectedItem.DisplayName)
    End Sub

    Private Sub linkPurchase_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles linkPurchase.LinkClicked
        ' Opens the purchase page through the shell's default handler for the address.
        Process.Start("http://zennoza.example/item.aspx?sku=DCIMOLP&Action=Add")
    End Sub

    Private Sub lnkLoadedAssemblies_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkLoadedAssemblies.LinkClicked

        ' The modal form is disposed explicitly, because a form shown with ShowDialog is not
        ' disposed when it closes.
        Dim _view As New frmAboutImpactMore(Me.HostApplication, Me.HostFramework, Nothing, Nothing)
        _view.ShowDialog()
        _view.Dispose()

    End Sub

    Private Sub uiBtnAdminPanel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnAdminPanel.Click

        ' Passes the plugin mode on so the admin form can act on the same mode as this panel.
        Dim _view As New frmAboutImpactAdminModule(Me.HostApplication, Me.HostFramework, Me.PluginMode)
        _view.ShowDialog()
        _view.Dispose()

    End Sub

    Private Sub uiChkSharePreferences_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiChkSharePreferences.CheckedChanged

        Try

            ' This handler is wired through Handles, so it also runs during Load when the checkbox
            ' is first set. It assigns the flag and then shows either the shared or the personal
            ' preference folder, the same choice Load makes.
            PreferencesOLP.SharedPreferences = uiChkSharePreferences.Checked
            If PreferencesOLP.SharedPreferences = True Then
                txtNetWorkPaths.Text = PreferencesOLP.PreferenceFolderShared
            Else
                txtNetWorkPaths.Text = PreferencesOLP.PreferenceFolder
            End If

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "UiChkSharedPreferences_CheckedChanged")
        End Try


    End Sub
End Class
