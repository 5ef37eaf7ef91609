Imports System.ComponentModel
Imports System.IO
Imports System.Windows.Forms
Imports System.Windows.Forms.Design
Imports Xunit
Imports Gallanex.Common.Classes

Public Class ControlsTests

    Private Shared Function LogOn() As Act.Framework.ActFramework
        Dim File As String = Path.Combine(Path.GetTempPath(), "act-" & Guid.NewGuid().ToString("N") & ".xml")
        IO.File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "sample.xml"), File)
        Dim Framework As New Act.Framework.ActFramework
        Framework.LogOn(File, "Alex Reed", "")
        Return Framework
    End Function

    ''' <summary>The property grid's side of an ACTSecurity edit: the picker is shown, the named users are ticked, OK.</summary>
    Private Class PropertyGrid
        Implements IWindowsFormsEditorService, IServiceProvider, ITypeDescriptorContext

        Public ReadOnly Tick As String()
        Public CheckedWhenShown As New List(Of String)
        Private ReadOnly Field As New TextBox()

        Public Sub New(ParamArray tick As String())
            Me.Tick = tick
        End Sub

        Public Function ShowDialog(dialog As Form) As DialogResult Implements IWindowsFormsEditorService.ShowDialog
            Dim List As CheckedListBox = dialog.Controls.OfType(Of CheckedListBox)().Single()
            For Each Item As Object In List.CheckedItems
                CheckedWhenShown.Add(Item.ToString())
            Next
            For i As Integer = 0 To List.Items.Count - 1
                If Tick.Contains(List.Items(i).ToString()) Then List.SetItemChecked(i, True)
            Next
            Return DialogResult.OK
        End Function

        Public Sub CloseDropDown() Implements IWindowsFormsEditorService.CloseDropDown
        End Sub

        Public Sub DropDownControl(control As Control) Implements IWindowsFormsEditorService.DropDownControl
        End Sub

        Public Function GetService(serviceType As Type) As Object Implements IServiceProvider.GetService
            Return If(serviceType Is GetType(IWindowsFormsEditorService), Me, Nothing)
        End Function

        Public ReadOnly Property Container As IContainer Implements ITypeDescriptorContext.Container
            Get
                Return Nothing
            End Get
        End Property

        Public ReadOnly Property Instance As Object Implements ITypeDescriptorContext.Instance
            Get
                Return Field
            End Get
        End Property

        Public ReadOnly Property PropertyDescriptor As PropertyDescriptor Implements ITypeDescriptorContext.PropertyDescriptor
            Get
                Return Nothing
            End Get
        End Property

        Public Sub OnComponentChanged() Implements ITypeDescriptorContext.OnComponentChanged
        End Sub

        Public Function OnComponentChanging() As Boolean Implements ITypeDescriptorContext.OnComponentChanging
            Return True
        End Function
    End Class

    ''' <summary>
    ''' A field control's ACTSecurity is edited in the designer with the users of the database: the
    ''' ones kept are ticked when the picker opens, and the value becomes the ticked users' contact
    ''' IDs, each followed by ";", as the entry forms test it.
    ''' </summary>
    <Fact>
    Sub SecurityEditorKeepsTheTickedUsersContactIDs()
        CommonPlugin.ACTFM = LogOn()
        Dim Editor As New CustomControls._ComponentEditors.myFormPropertyEditor()
        Const Dana As String = "00000000-0000-0000-0002-000000000002"
        Const Sam As String = "00000000-0000-0000-0002-000000000003"

        Dim Grid As New PropertyGrid("Sam Ortiz")
        Dim Value As Object = Editor.EditValue(Grid, Grid, Dana & ";")

        Assert.Equal({"Dana Moss"}, Grid.CheckedWhenShown.ToArray())
        Assert.Equal(Dana & ";" & Sam & ";", Value)
    End Sub

    ''' <summary>
    ''' A field's pick list is made and then edited with the pick-list editor the field controls
    ''' open: the entries (with their descriptions) are written to the database, and an edit
    ''' replaces them.
    ''' </summary>
    <Fact>
    Sub PickListEditorWritesTheEntriesToTheDatabase()
        Dim Framework As Act.Framework.ActFramework = LogOn()

        Using Editor As New frmPickListEditor(Framework, Nothing, "Regions", True)
            Editor.Show()
            Dim Boxes() As TextBox = Editor.Controls.OfType(Of TextBox)().ToArray()
            For Each Entry As String() In {New String() {"North", "N"}, New String() {"South", "S"}}
                Boxes(1).Text = Entry(0)
                Boxes(2).Text = Entry(1)
                Button(Editor, "Add").PerformClick()
            Next
            Button(Editor, "OK").PerformClick()
            Assert.Equal(DialogResult.OK, Editor.DialogResult)
        End Using
        Dim Made As Act.Framework.PickLists.PickList = Framework.PickLists.GetPickList("Regions")
        Assert.Equal({"North", "South"}, Made.Items.Select(Function(i) i.ToString()).ToArray())
        Assert.Equal("S", Made.Items(1).Description)

        Using Editor As New frmPickListEditor(Framework, Made, String.Empty, False)
            Editor.Show()
            Editor.Controls.OfType(Of ListBox)().Single().SelectedIndex = 0
            Button(Editor, "Remove").PerformClick()
            Button(Editor, "OK").PerformClick()
        End Using
        Assert.Equal({"South"}, Framework.PickLists.GetPickList("Regions").Items.Select(Function(i) i.ToString()).ToArray())
    End Sub

    Private Shared Function Button(ByVal Form As Form, ByVal Text As String) As Button
        Return Form.Controls.OfType(Of Button)().First(Function(b) b.Text = Text)
    End Function

    ''' <summary>The company-type wizard of the contact-by-type list lists the company fields, keeps the option and the column it was given, and falls back to the first field for a column that is no field.</summary>
    <Fact>
    Sub CompanyTypeWizardOffersTheCompanyFieldsAndKeepsTheColumnsGiven()
        Dim Framework As Act.Framework.ActFramework = LogOn()
        Using Wizard As New wzdSelectCompanyType(Nothing, Framework, 2, "Company", "No such field", "Company")
            Dim Fields As New List(Of String)
            For Each Descriptor As Act.Framework.Companies.CompanyFieldDescriptor In Framework.Companies.GetCompanyFieldDescriptors()
                Fields.Add(Descriptor.DisplayName)
            Next
            Fields.Sort(StringComparer.CurrentCultureIgnoreCase)

            Assert.Equal(2, Wizard.GetCompanyOption)
            Assert.Equal("Company", Wizard.GetField1Name)
            Assert.Equal(Fields(0), Wizard.GetField2Name)
            Assert.Equal(Fields(0), Wizard.GetFieldName)
        End Using
    End Sub

    ''' <summary>A toggle switch on a contact's Yes/No field shows the current contact's value and writes a flip back to the record.</summary>
    <Fact>
    Sub ToggleSwitchShowsAndWritesTheCurrentContactsYesNoField()
        Dim Data As String = Path.Combine(Path.GetTempPath(), "act-" & Guid.NewGuid().ToString("N") & ".xml")
        IO.File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "sample.xml"), Data)
        Using App As New Act.UI.ActApplication
            App.Show()
            App.Logon(Data, "Alex Reed", "")
            Dim Framework As Act.Framework.ActFramework = App.ActFramework
            Framework.Database.LockDatabase(Act.Framework.DatabaseLockReason.SchemaChange)
            Framework.Fields.Save(New Act.Framework.Database.FieldDescriptor("Newsletter", "Newsletter", Act.Framework.RecordType.Contact, Act.Framework.Database.FieldDataType.YesNo))
            Framework.Database.UnlockDatabase()
            Dim Field As Act.Framework.Contacts.ContactFieldDescriptor = Contacts.GetContactFieldDescriptorByANY("Newsletter", Framework)
            Dim Dana As Act.Framework.Contacts.Contact = Framework.Contacts.GetContactsByID(Nothing, {New Guid("00000000-0000-0000-0002-000000000002")})(0)
            Field.SetValue(Dana, True)
            Field.SetValue(App.ApplicationState.CurrentContact, False)

            Using Toggle As New ToggleSwitch
                Toggle.TableType = ACTData.ACTTableName.TBL_CONTACT
                Toggle.ColumnName = "Newsletter"
                App.ApplicationState.CurrentContact = Dana
                Assert.True(Toggle.IsOn)

                Toggle.IsOn = False
                Assert.False(CBool(Field.GetValue(Dana)))
            End Using
        End Using
    End Sub

    ''' <summary>On the contact detail view, the contacts-by-e-mail list shows the other contacts of the current contact's e-mail domain.</summary>
    <Fact>
    Sub ContactsByEmailListShowsTheOtherContactsOfTheDomain()
        Dim Data As String = Path.Combine(Path.GetTempPath(), "act-" & Guid.NewGuid().ToString("N") & ".xml")
        IO.File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "sample.xml"), Data)
        Using App As New Act.UI.ActApplication
            App.Show()
            App.Logon(Data, "Alex Reed", "")
            App.UIContactManager.ShowDetailView()
            Using List As New Gallanex.Common.Components.ContactByType
                List.TableName = ACTData.ACTTableName.Contact
                List.FieldName = "BUSINESS_EMAIL"
                App.ApplicationState.CurrentContact = App.ActFramework.Contacts.GetContactsByID(Nothing, {New Guid("00000000-0000-0000-0002-000000000003")})(0)

                Dim Grid As DataGridView = List.Controls.OfType(Of DataGridView)().Single()
                Dim Shown As New List(Of String)
                For Each Row As DataRow In CType(Grid.DataSource, DataTable).Rows
                    Shown.Add(Row("fullname").ToString())
                Next
                Shown.Sort()
                Assert.Equal({"Alex Reed", "Dana Moss"}, Shown)
            End Using
        End Using
    End Sub

    ''' <summary>A record form's activities box, once it has the framework, shows the task list view in place of its own bars and grid.</summary>
    <Fact>
    Sub ActivitiesBoxShowsTheTaskListView()
        Dim Data As String = Path.Combine(Path.GetTempPath(), "act-" & Guid.NewGuid().ToString("N") & ".xml")
        IO.File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "sample.xml"), Data)
        Using App As New Act.UI.ActApplication
            ' As the host loads the plug-in.
            CType(New CommonPlugin(), Act.UI.IPlugin).OnLoad(App)
            App.Show()
            App.Logon(Data, "Alex Reed", "")
            Using Form As New Form
                Dim Box As New CustomControls.AttachedToActivity With {.Name = "AttachedToActivity1"}
                Form.Controls.Add(Box)
                Form.Show()
                Box.HostFramework = App.ActFramework

                Dim View As Control = Box.Controls.Cast(Of Control)().Single(Function(c) c.GetType().Name = "UsrViewTaskList")
                Assert.True(View.Visible)
                Assert.Equal(DockStyle.Fill, View.Dock)
                Assert.False(Box.Controls.Find("GridExActivities", False)(0).Visible)
            End Using
        End Using
    End Sub

    ''' <summary>A layout's folder explorer lists the folders under its start folder and the files of the folder picked.</summary>
    <Fact>
    Sub FolderExplorerListsTheFoldersAndTheFilesOfThePickedOne()
        Dim Root As String = Path.Combine(Path.GetTempPath(), "explorer-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Path.Combine(Root, "Quotes"))
        File.WriteAllText(Path.Combine(Root, "readme.txt"), "x")
        File.WriteAllText(Path.Combine(Root, "Quotes", "quote1.txt"), "x")
        Using Explorer As New CustomControls.BaseControlExplorer
            Explorer.StartupPath = Root
            Dim Tree As TreeView = CType(Explorer.Controls.Find("tvFolders", True)(0), TreeView)
            Dim Files As ListView = CType(Explorer.Controls.Find("lvFiles", True)(0), ListView)
            Assert.Equal(Root, Explorer.CurrentPath)
            Assert.Equal({"readme.txt"}, Files.Items.Cast(Of ListViewItem)().Select(Function(f) f.Text).ToArray())

            Tree.SelectedNode = Assert.Single(Tree.Nodes(0).Nodes.Cast(Of TreeNode)())
            Assert.Equal(Path.Combine(Root, "Quotes"), Explorer.CurrentPath)
            Assert.Equal({"quote1.txt"}, Files.Items.Cast(Of ListViewItem)().Select(Function(f) f.Text).ToArray())
        End Using
    End Sub

    ''' <summary>The record navigation bar of the edit forms, given a list with no records, turns First, Back, Next and Last off.</summary>
    <Fact>
    Sub NavigationBarTurnsEveryMoveOffForAnEmptyList()
        Using Bar As New usrPanelNavBarV2
            Bar.UpdateNavBar(New BindingSource(New List(Of String)(), String.Empty), Path.GetTempPath(), Nothing)
            For Each Name As String In {"mnuNavFirst", "mnuNavBack", "mnuNavNext", "mnuNavLast"}
                Dim Command As Object = GetType(usrPanelNavBarV2).GetProperty(Name, System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.NonPublic).GetValue(Bar)
                Assert.False(CBool(Command.GetType().GetProperty("IsEnabled").GetValue(Command)), Name)
            Next
        End Using
    End Sub

End Class
