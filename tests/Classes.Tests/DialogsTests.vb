Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit
Imports Gallanex.Common.Classes

''' <summary>
''' The dialogs of Classes as the built program opens them, over a working copy of the sample data: each is shown
''' modally, so a hand (a UI timer) works the windows that open, as a user would.
''' </summary>
Public Class DialogsTests

    Private Shared Function LogOn() As Act.UI.ActApplication
        Dim File As String = Path.Combine(Path.GetTempPath(), "act-" & Guid.NewGuid().ToString("N") & ".xml")
        IO.File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "sample.xml"), File)
        Dim App As New Act.UI.ActApplication
        App.Show()
        App.Logon(File, "Alex Reed", "")
        Return App
    End Function

    Private Shared Function NewPreferences(ByVal App As Act.UI.ActApplication) As Preferences_Impact
        Dim Folder As String = Path.Combine(Path.GetTempPath(), "dialogs-" & Guid.NewGuid().ToString("N")) & "\"
        Return New Preferences_Impact(Folder, App.ActFramework.SupplementalFileManager.Workgroup.Path.ToString)
    End Function

    ''' <summary>Runs Work while a UI timer hands each visible window (other than the host) to Act, answers and keeps
    ''' the messages shown, and after 40 seconds closes what is left open.</summary>
    Private Shared Sub WithHand(ByVal Work As Action, ByVal Act As Action(Of Form), ByVal Messages As List(Of String))
        Dim Hand As New Timer With {.Interval = 150}
        Dim Busy As Boolean = False
        Dim Deadline As Date = Now.AddSeconds(40)
        AddHandler Hand.Tick, Sub()
                                  If Busy Then Exit Sub
                                  Busy = True
                                  Try
                                      For Each F As Form In Application.OpenForms.Cast(Of Form).ToList()
                                          If Not F.Visible OrElse TypeOf F Is Act.UI.ActApplication Then Continue For
                                          If Now > Deadline Then
                                              F.Close()
                                          ElseIf F.GetType().FullName.Contains("MessageBox") Then
                                              Messages.Add(String.Join(" ", F.GetType().GetFields(BindingFlags.Instance Or BindingFlags.NonPublic).Where(Function(Fi) Fi.FieldType Is GetType(String)).Select(Function(Fi) CStr(Fi.GetValue(F)))))
                                              F.DialogResult = DialogResult.OK
                                          Else
                                              Act(F)
                                          End If
                                      Next
                                  Finally
                                      Busy = False
                                  End Try
                              End Sub
        Hand.Start()
        Try
            Work()
        Finally
            Hand.Stop()
        End Try
    End Sub

    Private Shared Sub ClickLink(ByVal Link As LinkLabel)
        GetType(LinkLabel).GetMethod("OnLinkClicked", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Link, {New LinkLabelLinkClickedEventArgs(Nothing)})
    End Sub

    ''' <summary>
    ''' The settings window's Manage Table opens the table define window (OpenDefineEntityGallanex); its Create New
    ''' Table link asks for a name and adds the table to the database, listed in the window and shown in the navigation.
    ''' </summary>
    <Fact>
    Sub DefineWindowCreatesTheTableNamed()
        Dim App As Act.UI.ActApplication = LogOn()
        Try
            Dim Preferences As Preferences_Impact = NewPreferences(App)
            Dim Messages As New List(Of String)
            Dim Clicked As Boolean = False
            Dim Listed As String = Nothing
            WithHand(Sub() CustomSubEntity.OpenDefineEntityGallanex(App, App.ActFramework, Nothing, Nothing, Nothing, Preferences),
                     Sub(F)
                         If F.Name = "frmNewTableName" Then
                             F.Controls.Find("txtDisplayName", True)(0).Text = "Projects"
                             CType(F.Controls.Find("uiBtnSave", True)(0), Button).PerformClick()
                         ElseIf TypeOf F Is frmEntityDefine AndAlso Not Clicked Then
                             Clicked = True
                             F.BeginInvoke(New Action(Sub() ClickLink(CType(F.Controls.Find("llCreateNewTable", True)(0), LinkLabel))))
                         ElseIf TypeOf F Is frmEntityDefine AndAlso Messages.Count > 0 Then
                             Listed = F.Controls.Find("uicboCustomTables", True)(0).Text
                             F.Close()
                         End If
                     End Sub, Messages)

            Assert.Contains(Messages, Function(M) M.Contains("Table created!"))
            Assert.NotNull(CustomSubEntity.GetCustomEntityDescriptor(App.ActFramework, "Projects"))
            Assert.Equal("Projects", Listed)
            Assert.Equal("TRUE", Preferences.GetValue(Preferences.CurrentDatabaseName & ".NavBarSwitch.act-ui://com.act/application/menu/view/Projects"))
        Finally
            App.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Opened on a table (as OpenCustomEntityManager opens it on the first one), the define window's Create New Field
    ''' adds the field the wizard names to the table, and its Interface Options save the table's new display name to
    ''' the database and its tab setting to the custom views.
    ''' </summary>
    <Fact>
    Sub DefineWindowAddsAFieldAndSavesTheTablesOptions()
        Dim App As Act.UI.ActApplication = LogOn()
        Try
            Assert.NotNull(CustomSubEntity.NewSubEntity(App.ActFramework, "PROJECTS", "Projects", Nothing, True, "Customer projects", Nothing))
            Dim Preferences As Preferences_Impact = NewPreferences(App)
            Dim Messages As New List(Of String)
            Dim Stage As Integer = 0
            WithHand(Sub() CustomSubEntity.OpenDefineEntityGallanex(App, App.ActFramework, "PROJECTS", Nothing, Nothing, Preferences),
                     Sub(F)
                         If F.Name = "frmSubEntityFieldsGallanex" Then
                             F.Controls.Find("txtFieldName", True)(0).Text = "Budget"
                             Stage = 2
                             CType(F.Controls.Find("uiBtnFinish", True)(0), Button).PerformClick()
                         ElseIf F.Name = "frmEntityDefineInterfaceOptions" Then
                             F.Controls.Find("txtDisplayName", True)(0).Text = "Customer Projects"
                             CType(F.Controls.Find("uichkTab", True)(0), CheckBox).Checked = False
                             Stage = 4
                             CType(F.Controls.Find("uibtnSave", True)(0), Button).PerformClick()
                         ElseIf TypeOf F Is frmEntityDefine Then
                             Select Case Stage
                                 Case 0, 2
                                     Stage += 1
                                     Dim Link As String = If(Stage = 1, "llCreateNewField", "llInterfaceOptions")
                                     F.BeginInvoke(New Action(Sub() ClickLink(CType(F.Controls.Find(Link, True)(0), LinkLabel))))
                                 Case 4
                                     F.Close()
                             End Select
                         End If
                     End Sub, Messages)

            Assert.Empty(Messages)
            Assert.NotNull(CustomSubEntity.GetFieldDescriptorByAlias(App.ActFramework, "Budget", "PROJECTS"))
            Assert.Equal("Customer Projects", CustomSubEntity.GetCustomEntityDescriptor(App.ActFramework, "PROJECTS").DisplayName)
            Dim Row As DataRow = Preferences.GetSubEntitiesDataSet(App.ActFramework).Tables("CustomViews").Select("Name = 'PROJECTS'")(0)
            Assert.False(CBool(Row("Tab")))
        Finally
            App.Close()
        End Try
    End Sub

    ''' <summary>
    ''' The contact entity's name set in the settings window renames ACT!'s contact menus and views
    ''' (RenameCONTACTMenuAndView; the plural menus take the plural name), and putting the original back restores ACT!'s captions.
    ''' </summary>
    <Fact>
    Sub RenamingTheContactEntityRenamesItsMenusAndBack()
        Dim App As Act.UI.ActApplication = LogOn()
        Try
            Dim Menus = App.Explorer.CommandBarCollection.Item("Connected Menus").ControlCollection
            ACTAPPFunctions.RenameCONTACTMenuAndView("Client", App, False)
            Assert.Equal("Client &List", Menus.Item("act-ui://com.act/application/menu/view/contactlist").Text)
            Assert.Equal("Clients", Menus.Item("act-ui://com.act/application/menu/contact").Text)
            ACTAPPFunctions.RenameCONTACTMenuAndView("Client", App, True)
            Assert.Equal("Contact &List", Menus.Item("act-ui://com.act/application/menu/view/contactlist").Text)
            Assert.Equal("&Contacts", Menus.Item("act-ui://com.act/application/menu/contact").Text)
        Finally
            App.Close()
        End Try
    End Sub

    ''' <summary>
    ''' A menu item replaced by its "GALLANEX:" copy and then restored: the copy leaves the menu and the original shows again.
    ''' </summary>
    <Fact>
    Sub RestoringAReplacedMenuItemRemovesTheCopy()
        Dim App As Act.UI.ActApplication = LogOn()
        Try
            Dim Urn As String = "act-ui://com.act/application/menu/file/print"
            ACTAPPFunctions.ReplaceMenuItem(Urn, "Print...", Sub(Command As String)
                                                             End Sub, App)
            Assert.True(ACTAPPFunctions.MenuItemExists("GALLANEX:" & Urn, App))
            ACTAPPFunctions.RestoreMenuItem(Urn, App)
            Assert.False(ACTAPPFunctions.MenuItemExists("GALLANEX:" & Urn, App))
            Assert.True(App.Explorer.CommandBarCollection.Item("Connected Menus").ControlCollection.Item(Urn).IsVisible)
        Finally
            App.Close()
        End Try
    End Sub

    ''' <summary>
    ''' A toolbar button added again with RemoveFirstIfExists takes the place of the one already there.
    ''' </summary>
    <Fact>
    Sub ToolbarButtonAddedAgainWithRemoveFirstReplacesTheOldOne()
        Dim App As Act.UI.ActApplication = LogOn()
        Try
            Dim Urn As String = "act-ui://com.gallanex/toolbar/contactdetail/test"
            ACTAPPFunctions.AddToolBarItem("Contact Detail Toolbar", Urn, "Old", "Old", Nothing, Nothing, App, False)
            ACTAPPFunctions.AddToolBarItem("Contact Detail Toolbar", Urn, "New", "New", Nothing, Nothing, App, True)
            Assert.Equal("New", App.Explorer.CommandBarCollection.Item("Contact Detail Toolbar").ControlCollection.Item(Urn).Text)
        Finally
            App.Close()
        End Try
    End Sub

    ''' <summary>
    ''' The define window's Copy Table link opens the copy dialog (frmDuplicateChild); a name it refuses ("Notes ...")
    ''' is told to the user, and the dialog stays open for another name instead of closing with OK.
    ''' </summary>
    <Fact>
    Sub CopyTableDialogStaysOpenAfterRefusingTheName()
        Dim App As Act.UI.ActApplication = LogOn()
        Try
            Assert.NotNull(CustomSubEntity.NewSubEntity(App.ActFramework, "PROJECTS", "Projects", Nothing, True, "Customer projects", Nothing))
            Dim Preferences As Preferences_Impact = NewPreferences(App)
            Dim Messages As New List(Of String)
            Dim Stage As Integer = 0
            Dim OpenAfterRefusal As Boolean = False
            WithHand(Sub() CustomSubEntity.OpenDefineEntityGallanex(App, App.ActFramework, "PROJECTS", Nothing, Nothing, Preferences),
                     Sub(F)
                         If TypeOf F Is frmDuplicateChild AndAlso Stage = 1 Then
                             Stage = 2
                             F.Controls.Find("txtDisplayName", True)(0).Text = "NotesCopy"
                             F.BeginInvoke(New Action(Sub() CType(F.Controls.Find("btnOK", True)(0), Button).PerformClick()))
                         ElseIf TypeOf F Is frmDuplicateChild AndAlso Stage = 2 AndAlso Messages.Count > 0 Then
                             Stage = 3  ' the message is answered: look again on the next tick
                         ElseIf TypeOf F Is frmDuplicateChild AndAlso Stage = 3 Then
                             Stage = 4
                             OpenAfterRefusal = True
                             F.Close()
                         ElseIf TypeOf F Is frmEntityDefine AndAlso Stage = 0 Then
                             Stage = 1
                             F.BeginInvoke(New Action(Sub() ClickLink(CType(F.Controls.Find("lnkCopyTable", True)(0), LinkLabel))))
                         ElseIf TypeOf F Is frmEntityDefine AndAlso Stage >= 2 AndAlso Not Application.OpenForms.OfType(Of frmDuplicateChild).Any(Function(D) D.Visible) Then
                             F.Close()
                         End If
                     End Sub, Messages)

            Assert.Contains(Messages, Function(M) M.Contains("Please remove 'Notes'"))
            Assert.True(OpenAfterRefusal)
        Finally
            App.Close()
        End Try
    End Sub

    ''' <summary>
    ''' The copy dialog frmDuplicateChildv10 copies a table under a new name and tells the user so, not also that a
    ''' table of that name already exists.
    ''' </summary>
    <Fact>
    Sub CopyTableDialogV10CopiesTheTableWithoutCallingTheNameTaken()
        Dim App As Act.UI.ActApplication = LogOn()
        Try
            Assert.NotNull(CustomSubEntity.NewSubEntity(App.ActFramework, "PROJECTS", "Projects", Nothing, True, "Customer projects", Nothing))
            Dim Messages As New List(Of String)
            Using Dialog As New frmDuplicateChildv10(App, App.ActFramework, NewPreferences(App))
                WithHand(Sub() Dialog.ShowDialog(App),
                         Sub(F)
                             If F Is Dialog AndAlso F.Controls.Find("txtDisplayName", True)(0).Text = "" Then
                                 F.Controls.Find("txtDisplayName", True)(0).Text = "Ventures"
                                 F.BeginInvoke(New Action(Sub() CType(F.Controls.Find("uiBtnSave", True)(0), Button).PerformClick()))
                             End If
                         End Sub, Messages)
            End Using

            Assert.Contains(Messages, Function(M) M.Contains("Table duplicated"))
            Assert.DoesNotContain(Messages, Function(M) M.Contains("already exist"))
            Assert.NotNull(CustomSubEntity.GetCustomEntityDescriptor(App.ActFramework, "Ventures"))
        Finally
            App.Close()
        End Try
    End Sub

    ''' <summary>
    ''' The table picker frmEntitySelect: a custom table's row chosen and OK pressed closes it with OK, giving that table.
    ''' </summary>
    <Fact>
    Sub EntitySelectDialogGivesTheTableChosen()
        Dim App As Act.UI.ActApplication = LogOn()
        Try
            Assert.NotNull(CustomSubEntity.NewSubEntity(App.ActFramework, "PROJECTS", "Projects", Nothing, True, "Customer projects", Nothing))
            Dim Result As DialogResult
            Using Dialog As New frmEntitySelect(App, App.ActFramework, NewPreferences(App))
                WithHand(Sub() Result = Dialog.ShowDialog(App),
                         Sub(F)
                             If F IsNot Dialog OrElse F.Tag IsNot Nothing Then Exit Sub
                             F.Tag = "picked"
                             Dim Grid = CType(F.Controls.Find("GridEXViews", True)(0), DataGridView)
                             Dim Row = Grid.Rows.Cast(Of DataGridViewRow).First(Function(R) CType(R.DataBoundItem, Data.DataRowView)("ViewCustomTableName").ToString = "PROJECTS")
                             Grid.CurrentCell = Row.Cells.Cast(Of DataGridViewCell).First(Function(C) C.Visible)
                             F.BeginInvoke(New Action(Sub() CType(F.Controls.Find("uiBtnOK", True)(0), Button).PerformClick()))
                         End Sub, New List(Of String))
            End Using
            Assert.Equal(DialogResult.OK, Result)
            Assert.Equal("PROJECTS", GetType(frmEntitySelect).GetMethod("GetSelectedViewName", BindingFlags.Static Or BindingFlags.NonPublic).Invoke(Nothing, Nothing))
        Finally
            App.Close()
        End Try
    End Sub

    ''' <summary>
    ''' The lookup dialog (frmLookup) finds by the operator chosen: not equal to "Beta" on the Code of a custom table
    ''' "Tasks" (the custom table the dialog lists) finds the contact of item "Alpha" (not none, as an equality test would).
    ''' </summary>
    <Fact>
    Sub LookupDialogFindsByTheOperatorChosen()
        Dim App As Act.UI.ActApplication = LogOn()
        Try
            Dim Framework As Act.Framework.ActFramework = App.ActFramework
            Assert.NotNull(CustomSubEntity.NewSubEntity(Framework, "TASKS", "Tasks", Nothing, True, "Customer tasks", Nothing))
            Framework.Database.LockDatabase(Act.Framework.DatabaseLockReason.SchemaChange)
            Framework.Fields.Save(New Act.Framework.Database.FieldDescriptor("Code", "Code", CustomSubEntity.GetCustomEntityDescriptor(Framework, "TASKS"), Act.Framework.Database.FieldDataType.Character))
            Framework.Database.UnlockDatabase()
            Dim Manager = CustomSubEntity.GetEntityManager(Framework, "TASKS")
            Dim Sam As Act.Framework.Contacts.Contact = Framework.Contacts.GetContactsByID(Nothing, {New Guid("00000000-0000-0000-0002-000000000003")})(0)
            For Each Code As String In {"Alpha", "Beta"}
                Dim Item As CustomSubEntityGallanex = Manager.CreateCustomEntity()
                CustomSubEntity.GetFieldDescriptorByAlias("Code", Manager).SetValue(Item, Code)
                If Code = "Alpha" Then Item.SetContacts(Framework.Contacts.GetContactsByID(Nothing, {Sam.ID}))
                Item.Update()
            Next
            Dim Messages As New List(Of String)
            Using Dialog As New frmLookup(App, Framework, NewPreferences(App), ACTData.ACTTableName.TBL_CUSTOM, Nothing, "TASKS", "")
                WithHand(Sub() Dialog.ShowDialog(App),
                         Sub(F)
                             If F IsNot Dialog OrElse F.Tag IsNot Nothing Then Exit Sub
                             F.Tag = "asked"
                             CType(F.Controls.Find("cboLookupTables", True)(0), ComboBox).SelectedItem = "Tasks"
                             Dim Fields = CType(F.Controls.Find("cboTableFields", True)(0), ComboBox)
                             Fields.SelectedItem = Fields.Items.Cast(Of Object).First(Function(I) I.DisplayName = "Code")
                             CType(F.Controls.Find("cboLookupCriteria", True)(0), ComboBox).SelectedItem = Act.Framework.Lookups.OperatorEnum.IS_NOT_EQUAL_TO
                             F.Controls.Find("cboLookupText", True)(0).Text = "Beta"
                             F.BeginInvoke(New Action(Sub() CType(F.Controls.Find("btnOK", True)(0), Button).PerformClick()))
                         End Sub, Messages)
            End Using
            Assert.Empty(Messages)
            Assert.Equal(Sam.ID, App.ApplicationState.CurrentContact.ID)
        Finally
            App.Close()
        End Try
    End Sub

End Class
