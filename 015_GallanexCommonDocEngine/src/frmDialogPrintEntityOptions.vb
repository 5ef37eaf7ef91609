''' <summary>
''' A dialog for editing print preferences kept in a PreferencesDataSet: whether report templates
''' are shown, a text value for each field data type, and which field of each entity type (contact,
''' company, group, opportunity) is stored under the EntityEmail keys. The constructor fills the
''' four field combos from the Act framework's field descriptors. It then loads the stored values
''' into the controls through the two SetPreference overloads. OK writes every control back into the
''' dataset the caller passed in and returns DialogResult.OK, while Cancel writes nothing.
''' </summary>
Public Class frmDialogPrintEntityOptions
    Dim PreferencesPrint As PreferencesDataSet
    Dim HostFramework As Act.Framework.ActFramework

    Sub New(ByVal HostFramework As Act.Framework.ActFramework, ByVal PreferencesPrint As PreferencesDataSet)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.HostFramework = HostFramework
        Me.PreferencesPrint = PreferencesPrint

        ' The combos must be filled before the SetPreference calls below, because that overload
        ' checks Items.Contains and falls back to index 0.
        For Each objContactField As Act.Framework.Contacts.ContactFieldDescriptor In Me.HostFramework.Contacts.GetContactFieldDescriptors()
            Me.cboContactField.Items.Add(objContactField.DisplayName.ToString())
        Next
        ' Setting Sorted after the loop also sorts the display names that are already there, so
        ' each list is alphabetical.
        Me.cboContactField.Sorted = True

        For Each objCompanyField As Act.Framework.Companies.CompanyFieldDescriptor In Me.HostFramework.Companies.GetCompanyFieldDescriptors()
            Me.cboCompanyField.Items.Add(objCompanyField.DisplayName.ToString())
        Next
        Me.cboCompanyField.Sorted = True

        For Each objGroupField As Act.Framework.Groups.GroupFieldDescriptor In Me.HostFramework.Groups.GetGroupFieldDescriptors()
            Me.cboGroupField.Items.Add(objGroupField.DisplayName.ToString())
        Next
        Me.cboGroupField.Sorted = True

        For Each objOppField As Act.Framework.MutableEntities.MutableEntityFieldDescriptor In Me.HostFramework.Opportunities.GetMutableEntityFieldDescriptors()
            Me.cboOppField.Items.Add(objOppField.DisplayName.ToString())
        Next
        Me.cboOppField.Sorted = True

        ' Only the exact string "FALSE" unchecks the box, and any other stored value checks it.
        ' The OK handler writes "TRUE" or "FALSE", so a saved value round-trips.
        If Me.PreferencesPrint.GetValue("ReportTemplates.Visible") = "FALSE" Then
            Me.chkShowReports.Checked = False
        Else
            Me.chkShowReports.Checked = True
        End If


        SetPreference("FieldDataType.AnnualEvent", Me.txtAnnual)
        SetPreference("FieldDataType.Currency", Me.txtCurrency)
        SetPreference("FieldDataType.Date", Me.txtDate)
        SetPreference("FieldDataType.DateTime", Me.txtDateTime)
        SetPreference("FieldDataType.Time", Me.txtTime)
        SetPreference("FieldDataType.Decimal", Me.txtDecimal)
        SetPreference("FieldDataType.Number", Me.txtNumber)
        SetPreference("FieldDataType.YesNo", Me.txtYesNo)
        SetPreference("FieldDataType.AnnualEvent", Me.txtAnnual)

        ' Each combo's Tag, not this key, decides which EntityEmail preference the overload reads.
        SetPreference("EntityEmail.Contact", Me.cboContactField)
        SetPreference("EntityEmail.Company", Me.cboCompanyField)
        SetPreference("EntityEmail.Group", Me.cboGroupField)
        SetPreference("EntityEmail.Opportunity", Me.cboOppField)

    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        System.Diagnostics.Process.Start("http://www.help.example/HelpConsole2014/Impact/default.aspx?pageid=printing_format")
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' Checked.ToString gives "True" or "False", and upper-casing it makes it match the "FALSE"
        ' test in the constructor.
        PreferencesPrint.SetValue("ReportTemplates.Visible", Me.chkShowReports.Checked.ToString.ToUpper)

        PreferencesPrint.SetValue("FieldDataType.AnnualEvent", Me.txtAnnual.Text)
        PreferencesPrint.SetValue("FieldDataType.Currency", Me.txtCurrency.Text)
        PreferencesPrint.SetValue("FieldDataType.Date", Me.txtDate.Text)
        PreferencesPrint.SetValue("FieldDataType.DateTime", Me.txtDateTime.Text)
        PreferencesPrint.SetValue("FieldDataType.Time", Me.txtTime.Text)
        PreferencesPrint.SetValue("FieldDataType.Decimal", Me.txtDecimal.Text)
        PreferencesPrint.SetValue("FieldDataType.Number", Me.txtNumber.Text)
        PreferencesPrint.SetValue("FieldDataType.YesNo", Me.txtYesNo.Text)
        PreferencesPrint.SetValue("FieldDataType.AnnualEvent", Me.txtAnnual.Text)

        ' The combo's Text is the field's DisplayName, the same string SetPreference looks for
        ' when the dialog opens next time.
        PreferencesPrint.SetValue("EntityEmail.Contact", Me.cboContactField.Text)
        PreferencesPrint.SetValue("EntityEmail.Company", Me.cboCompanyField.Text)
        PreferencesPrint.SetValue("EntityEmail.Group", Me.cboGroupField.Text)
        PreferencesPrint.SetValue("EntityEmail.Opportunity", Me.cboOppField.Text)

        ' Setting DialogResult makes ShowDialog return OK to the caller, which can then rely on
        ' the dataset having been updated.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Copies the stored value for the given key straight into the text box, with no conversion or
    ''' check.
    ''' </summary>
    Private Sub SetPreference(ByVal attributename As String, ByVal txtbox As TextBox)
        Try
            Dim value As String = PreferencesPrint.GetValue(attributename)

            txtbox.Text = PreferencesPrint.GetValue(attributename)
        Catch Ex As Exception
            Throw Ex
        End Try
    End Sub

    ''' <summary>
    ''' Picks the preference key by comparing the combo's Tag case-insensitively. For example, a Tag
    ''' of "group" reads EntityEmail.Group. A Tag that matches none of the four leaves value empty.
    ''' </summary>
    Private Sub SetPreference(ByVal attributename As String, ByVal cboBox As ComboBox)
        Try
            Dim value As String = String.Empty

            If cboBox.Tag.ToString.ToUpper() = "Contact".ToUpper() Then
                value = PreferencesPrint.GetValue("EntityEmail.Contact")
            ElseIf cboBox.Tag.ToString.ToUpper() = "Company".ToUpper() Then
                value = PreferencesPrint.GetValue("EntityEmail.Company")
            ElseIf cboBox.Tag.ToString.ToUpper() = "Group".ToUpper() Then
                value = PreferencesPrint.GetValue("EntityEmail.Group")
            ElseIf cboBox.Tag.ToString.ToUpper() = "Opportunity".ToUpper() Then
                value = PreferencesPrint.GetValue("EntityEmail.Opportunity")
            End If

            ' The match must be exact, because the stored text is compared against the DisplayName
            ' strings added in the constructor.
            If cboBox.Items.Contains(value) Then
                cboBox.Text = value
            Else
                ' An unknown or empty stored value selects the first field in the sorted list.
                ' This needs the combo to hold at least one item.
                cboBox.SelectedIndex = 0
            End If

        Catch Ex As Exception
            Throw Ex
        End Try
    End Sub

    ''' <summary>
    ''' Nothing is written back, so the dataset keeps the values it had when the dialog opened.
    ''' </summary>
    Private Sub uiBtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
