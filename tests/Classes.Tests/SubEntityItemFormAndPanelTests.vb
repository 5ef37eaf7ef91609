Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit
Imports Gallanex.Common.Classes

''' <summary>
''' The custom-table record editors: the record form (frmSubEntityItemEditGallanex) and the
''' details panel (usrSubEntityItemEditGallanex), opened on the custom table PROJECTS (one record, ParentEntityName
''' "P-100") with layout files of one text box of that field.
''' </summary>
Public Class SubEntityItemFormAndPanelTests

    Private Shared Function LogOn() As Act.UI.ActApplication
        Dim File As String = Path.Combine(Path.GetTempPath(), "act-" & Guid.NewGuid().ToString("N") & ".xml")
        IO.File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "sample.xml"), File)
        Dim App As New Act.UI.ActApplication
        App.Logon(File, "Alex Reed", "")
        Return App
    End Function

    ''' <summary>A layout file in Folder of one text box (named Box) bound to ParentEntityName.</summary>
    Private Shared Function NewLayoutFile(ByVal Folder As String, ByVal Box As String) As String
        Dim Layout As String = Path.Combine(Folder, Box & ".dly")
        IO.File.WriteAllText(Layout,
            "<Object type=""" & GetType(Form).AssemblyQualifiedName & """ name=""Form1"" children=""Controls"">" &
            "<Object type=""" & GetType(CustomControls.TextBoxGallanex).AssemblyQualifiedName & """ name=""" & Box & """ children=""Controls"">" &
            "<Property name=""ACTField"">ParentEntityName</Property><Property name=""ACTBindable"">True</Property>" &
            "</Object></Object>")
        Return Layout
    End Function

    ''' <summary>The custom table PROJECTS, its manager and a written record of it whose ParentEntityName is P-100.</summary>
    Private Shared Function NewProject(ByVal Framework As Act.Framework.ActFramework, ByRef Manager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)) As CustomSubEntityGallanex
        Assert.NotNull(CustomSubEntity.NewSubEntity(Framework, "PROJECTS", "Projects", Nothing, True, "Customer projects", Nothing))
        Manager = CustomSubEntity.GetEntityManager(Framework, "PROJECTS")
        Dim Item As CustomSubEntityGallanex = Manager.CreateCustomEntity()
        CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityName", Manager).SetValue(Item, "P-100")
        Item.Update()
        Return Item
    End Function

    ''' <summary>
    ''' The user edits the project's field, closes the window and answers Yes to "Save changes?": the record is
    ''' written with the edit (Yes set OK, whose branch closes without saving, so the edit was lost).
    ''' </summary>
    <Fact>
    Public Sub YesToSaveChangesWritesTheEdit()
        Dim App As Act.UI.ActApplication = LogOn()
        Dim Folder As String = Path.Combine(Path.GetTempPath(), "edit91-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Folder)
        Dim Asked As Integer = 0
        Dim Hand As New Timer With {.Interval = 150}
        AddHandler Hand.Tick, Sub()
                                  For Each F As Form In Application.OpenForms.Cast(Of Form).ToList()
                                      If F.Visible AndAlso F.GetType().FullName.Contains("MessageBox") Then
                                          Asked += 1
                                          F.BeginInvoke(New Action(Sub() F.DialogResult = DialogResult.Yes))
                                      End If
                                  Next
                              End Sub
        Try
            Dim Framework As Act.Framework.ActFramework = App.ActFramework
            Dim Manager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex) = Nothing
            Dim Item As CustomSubEntityGallanex = NewProject(Framework, Manager)
            Dim Field As Act.Framework.CustomEntities.CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityName", Manager)
            Dim Source As New BindingSource With {.DataSource = CustomSubEntity.GetCustomSubEntityAsCustomEntityList(Item, Manager)}
            Dim Share As String = Framework.SupplementalFileManager.Workgroup.Path.ToString()
            Dim View As New Preferences_View(Folder & "\", Share, Framework.CurrentDatabase, "PROJECTS", True, String.Empty)
            Dim Pref As New Preferences_Impact(Folder & "\", Share, Framework.CurrentDatabase)
            ' Through reflection, as its grid parameter's type (Janus) and its mode types (Utilities) are no references of the tests.
            Dim Ctor As ConstructorInfo = GetType(frmSubEntityItemEditGallanex).GetConstructors().Single(Function(C) C.GetParameters().Length = 14)
            Dim Params As ParameterInfo() = Ctor.GetParameters()
            Using Edit As frmSubEntityItemEditGallanex = CType(Ctor.Invoke({App, Framework, ACTData.ACTTableName.TBL_CUSTOM, [Enum].ToObject(Params(3).ParameterType, 0), [Enum].ToObject(Params(4).ParameterType, 0), Manager, Source, Item, Nothing, Nothing, Nothing, View, Pref, NewLayoutFile(Folder, "txtProject")}), frmSubEntityItemEditGallanex)
                Edit.Show()
                ' The user's edit of the project's field, held by the record until it is saved (given to the record
                ' itself: the stand-in's record list offers no field to bind the layout's box to).
                Field.SetValue(Source.Current, "P-200")
                Assert.True(CType(Source.Current, CustomSubEntityGallanex).HasChanges)
                Hand.Start()
                Edit.Close()
                Hand.Stop()

                Assert.Equal(1, Asked)
                Assert.False(Edit.Visible)
                Assert.Equal("P-200", CStr(Field.GetValue(CustomSubEntity.GetCustomSubEntityByGuid(Item.ID, Manager))))
                Assert.False(CType(Source.Current, CustomSubEntityGallanex).HasChanges)
            End Using
        Finally
            Hand.Stop()
            App.Dispose()
            Directory.Delete(Folder, True)
        End Try
    End Sub

    ''' <summary>
    ''' The details panel built over layout A (box txtA) is given layout B (box txtB) through PopulateControls(file):
    ''' it shows B's box alone (A's controls stayed in the panel, under B's). The panel has no record source here:
    ''' with one, its binding walks its controls while Mono's ErrorProvider adds a window to them for each, and
    ''' never ends under the test host.
    ''' </summary>
    <Fact>
    Public Sub PanelGivenAnotherLayoutShowsOnlyThatLayout()
        Dim App As Act.UI.ActApplication = LogOn()
        Dim Folder As String = Path.Combine(Path.GetTempPath(), "edit91-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Folder)
        Try
            Dim Framework As Act.Framework.ActFramework = App.ActFramework
            Dim Manager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex) = Nothing
            NewProject(Framework, Manager)
            Dim Share As String = Framework.SupplementalFileManager.Workgroup.Path.ToString()
            Dim View As New Preferences_View(Folder & "\", Share, Framework.CurrentDatabase, "PROJECTS", True, String.Empty)
            Dim Pref As New Preferences_Impact(Folder & "\", Share, Framework.CurrentDatabase)
            ' Through reflection, as its grid parameter's type (Janus) and its mode types (Utilities) are no references of the tests.
            Dim Ctor As ConstructorInfo = GetType(usrSubEntityItemEditGallanex).GetConstructors().Single(Function(C) C.GetParameters().Length = 14)
            Dim Params As ParameterInfo() = Ctor.GetParameters()
            Using Panel As usrSubEntityItemEditGallanex = CType(Ctor.Invoke({App, Framework, [Enum].ToObject(Params(2).ParameterType, 0), [Enum].ToObject(Params(3).ParameterType, 0), Manager, Nothing, Nothing, Nothing, Nothing, Nothing, View, Pref, NewLayoutFile(Folder, "txtA"), [Enum].ToObject(Params(13).ParameterType, 0)}), usrSubEntityItemEditGallanex)
                Assert.Single(Panel.Controls.Find("txtA", True))

                Panel.PopulateControls(NewLayoutFile(Folder, "txtB"))
                Assert.Single(Panel.Controls.Find("txtB", True))
                Assert.Empty(Panel.Controls.Find("txtA", True))
            End Using
        Finally
            App.Dispose()
            Directory.Delete(Folder, True)
        End Try
    End Sub

End Class
