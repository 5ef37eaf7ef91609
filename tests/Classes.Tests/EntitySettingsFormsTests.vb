Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit
Imports Gallanex.Common.Classes

''' <summary>
''' The settings export, replace and new-contact dialogs of Classes, as the built
''' program opens them, with the host logged on to a working copy of the sample data.
''' </summary>
Public Class EntitySettingsFormsTests

    Private Shared Function LogOn() As Act.UI.ActApplication
        Dim File As String = Path.Combine(Path.GetTempPath(), "act-" & Guid.NewGuid().ToString("N") & ".xml")
        IO.File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "sample.xml"), File)
        Dim App As New Act.UI.ActApplication
        App.Show()
        App.Logon(File, "Alex Reed", "")
        Return App
    End Function

    Private Shared Function Find(Of T As Control)(ByVal Form As Form, ByVal Name As String) As T
        Return CType(Form.Controls.Find(Name, True)(0), T)
    End Function

    ''' <summary>Runs Work while a UI timer closes each other window that opens (keeping the text of the message
    ''' boxes), and after 30 seconds closes what is left open.</summary>
    Private Shared Sub WithHand(ByVal Work As Action, ByVal Own As Form, ByVal Messages As List(Of String))
        Dim Hand As New Timer With {.Interval = 150}
        Dim Deadline As Date = Now.AddSeconds(30)
        AddHandler Hand.Tick, Sub()
                                  For Each F As Form In Application.OpenForms.Cast(Of Form).ToList()
                                      If Not F.Visible OrElse TypeOf F Is Act.UI.ActApplication OrElse (F Is Own AndAlso Now <= Deadline) Then Continue For
                                      If F.GetType().FullName.Contains("MessageBox") Then
                                          Messages.Add(String.Join(" ", F.GetType().GetFields(BindingFlags.Instance Or BindingFlags.NonPublic).Where(Function(Fi) Fi.FieldType Is GetType(String)).Select(Function(Fi) CStr(Fi.GetValue(F)))))
                                          F.DialogResult = DialogResult.OK
                                      Else
                                          F.Close()
                                      End If
                                  Next
                              End Sub
        Hand.Start()
        Try
            Work()
        Finally
            Hand.Stop()
        End Try
    End Sub

    ''' <summary>
    ''' The new-contact dialog with its full-name box left blank, while contacts exist: no existing contact is taken
    ''' for the blank name (the dialog then creates a new contact instead of attaching one of them).
    ''' </summary>
    <Fact>
    Public Sub NewContactDialogMatchesNoExistingContactForABlankName()
        Dim App As Act.UI.ActApplication = LogOn()
        Try
            Using Dialog As New frmNewContactValnotix(Nothing, App, App.ActFramework)
                Dim FullName As Act.Framework.Contacts.ContactFieldDescriptor = Contacts.GetContactFieldDescriptorByANY("fullname", App.ActFramework)
                Dim Lookup As MethodInfo = GetType(frmNewContactValnotix).GetMethod("GetContactByFullName", BindingFlags.Instance Or BindingFlags.NonPublic)

                Assert.NotNull(Lookup.Invoke(Dialog, New Object() {"Alex Reed", FullName}))
                Assert.Null(Lookup.Invoke(Dialog, New Object() {"", FullName}))
            End Using
        Finally
            App.Close()
        End Try
    End Sub

    ''' <summary>
    ''' The replace dialog of a custom table: a Date-and-time field gets the date editor and its date is the value to
    ''' write; a currency field gets the text editor, and the amount typed is the value to write.
    ''' </summary>
    <Fact>
    Public Sub ReplaceDialogGivesDateTimeAndCurrencyFieldsAnEditorAndItsValue()
        Dim App As Act.UI.ActApplication = LogOn()
        Try
            Dim Framework As Act.Framework.ActFramework = App.ActFramework
            Assert.NotNull(CustomSubEntity.NewSubEntity(Framework, "PROJECTS", "Projects", Nothing, True, "Customer projects", Nothing))
            Dim Table As Act.Framework.CustomEntities.CustomEntityDescriptor = CustomSubEntity.GetCustomEntityDescriptor(Framework, "PROJECTS")
            Framework.Database.LockDatabase(Act.Framework.DatabaseLockReason.SchemaChange)
            Framework.Fields.Save(New Act.Framework.Database.FieldDescriptor("Due", "Due", Table, Act.Framework.Database.FieldDataType.DateTime))
            Framework.Fields.Save(New Act.Framework.Database.FieldDescriptor("Budget", "Budget", Table, Act.Framework.Database.FieldDataType.Currency))
            Framework.Database.UnlockDatabase()

            Using Dialog As New frmReplace(Framework, CustomSubEntity.GetEntityManager(Framework, "PROJECTS"))
                Dialog.Show()
                Dim Fields As ComboBox = Find(Of ComboBox)(Dialog, "cboFields")
                Dim Pick = Sub(Name As String) Fields.SelectedItem = Fields.Items.Cast(Of Act.Framework.CustomEntities.CustomEntityFieldDescriptor).First(Function(F) F.DisplayName = Name)

                Pick("Due")
                Dim Picker As DateTimePicker = Find(Of DateTimePicker)(Dialog, "dtDate")
                Picker.Value = New Date(2026, 3, 14, 9, 30, 0)
                Assert.True(Picker.Visible)
                Assert.Equal(CObj(New Date(2026, 3, 14, 9, 30, 0)), Dialog.FieldReplaceValue)

                Pick("Budget")
                Dim Amount As MaskedTextBox = Find(Of MaskedTextBox)(Dialog, "txtText")
                Assert.True(Amount.Visible)
                Amount.Text = "1250"
                Assert.Equal(CObj(1250D), Dialog.FieldReplaceValue)
            End Using
        Finally
            App.Close()
        End Try
    End Sub

    ''' <summary>
    ''' The settings export with password protection on and the two entries differing only by a trailing space: the
    ''' passwords are refused as not matching, before any file is asked for.
    ''' </summary>
    <Fact>
    Public Sub SettingsExportRefusesPasswordsThatDifferByATrailingSpace()
        Dim App As Act.UI.ActApplication = LogOn()
        Try
            Dim Framework As Act.Framework.ActFramework = App.ActFramework
            Assert.NotNull(CustomSubEntity.NewSubEntity(Framework, "PROJECTS", "Projects", Nothing, True, "Customer projects", Nothing))
            Dim Folder As String = Path.Combine(Path.GetTempPath(), "export-" & Guid.NewGuid().ToString("N")) & "\"
            Dim Preferences As New Preferences_Impact(Folder, Framework.SupplementalFileManager.Workgroup.Path.ToString)
            Dim Messages As New List(Of String)

            Using Export As New frmEntitySettingsExport(Framework, Preferences, Nothing)
                Export.Show()
                Find(Of CheckedListBox)(Export, "chklstCustomTable").SetItemChecked(0, True)
                Find(Of DevExpress.XtraEditors.CheckEdit)(Export, "chkfileTypeDTB").Checked = True
                Find(Of DevExpress.XtraEditors.CheckEdit)(Export, "chkPassWordProtectFile").Checked = True
                Find(Of TextBox)(Export, "txtPassword1").Text = "secret "
                Find(Of TextBox)(Export, "txtPassword2").Text = "secret"

                WithHand(Sub() Find(Of Button)(Export, "btnOK").PerformClick(), Export, Messages)
            End Using

            Assert.Contains(Messages, Function(M) M.Contains("Passwords do not match!"))
        Finally
            App.Close()
        End Try
    End Sub

End Class
