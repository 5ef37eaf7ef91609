Imports System.Data
Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit
Imports Gallanex.Common.Classes

''' <summary>
''' CustomSubEntity (the built 006 copy), with the host logged on to a working copy of the
''' sample database.
''' </summary>
Public Class CustomSubEntityTemplateDescriptionAndNewRecordTests

    Private Shared Function LogOn() As Act.UI.ActApplication
        Dim File As String = Path.Combine(Path.GetTempPath(), "act-" & Guid.NewGuid().ToString("N") & ".xml")
        IO.File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "sample.xml"), File)
        Dim App As New Act.UI.ActApplication
        App.Logon(File, "Alex Reed", "")
        Return App
    End Function

    '''<summary>A layout file in Folder of one text box bound to ParentEntityName.</summary>
    Private Shared Function NewLayoutFile(ByVal Folder As String) As String
        Dim Layout As String = Path.Combine(Folder, "txtProject.dly")
        IO.File.WriteAllText(Layout,
            "<Object type=""" & GetType(Form).AssemblyQualifiedName & """ name=""Form1"" children=""Controls"">" &
            "<Object type=""" & GetType(CustomControls.TextBoxGallanex).AssemblyQualifiedName & """ name=""txtProject"" children=""Controls"">" &
            "<Property name=""ACTField"">ParentEntityName</Property><Property name=""ACTBindable"">True</Property>" &
            "</Object></Object>")
        Return Layout
    End Function

    ''' <summary>
    ''' A table made from a template whose field Budget has no type gets Budget as a text field (the empty type
    ''' made the field's row fail, and the field was left out).
    ''' </summary>
    <Fact>
    Public Sub TemplateFieldWithNoTypeBecomesATextField()
        Dim App As Act.UI.ActApplication = LogOn()
        Try
            Dim Template As New DataTable("Fields")
            For Each Column As String In {"Alias", "ACTFieldType", "PickList", "Length", "DecimalPrecisionLeft", "DecimalPrecisionRight", "AllowEmpty", "DefaultValue", "Mask"}
                Template.Columns.Add(Column, GetType(String))
            Next
            Template.Rows.Add("Budget")

            Assert.NotNull(CustomSubEntity.NewSubEntity(App.ActFramework, "PROJECTS", "Projects", Nothing, True, "Customer projects", Template))
            Dim Field As Act.Framework.CustomEntities.CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias("Budget", CustomSubEntity.GetEntityManager(App.ActFramework, "PROJECTS"))
            Assert.NotNull(Field)
            Assert.Equal(Act.Framework.Database.FieldDataType.Character, Field.ACTFieldType)
        Finally
            App.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Changing a table's description turns the schema notices back on afterwards, so later field changes are
    ''' reported (they stayed off).
    ''' </summary>
    <Fact>
    Public Sub ChangingTheDescriptionTurnsSchemaNoticesBackOn()
        While Act.Framework.Database.DescriptorBaseManager.IsNotificationSuspended
            Act.Framework.Database.DescriptorBaseManager.ResumeNotification()
        End While
        Dim App As Act.UI.ActApplication = LogOn()
        Try
            Dim Table As Act.Framework.CustomEntities.CustomEntityDescriptor = CustomSubEntity.NewSubEntity(App.ActFramework, "PROJECTS", "Projects", Nothing, True, "Customer projects", Nothing)

            CustomSubEntity.UpdateDescription(App.ActFramework, Table, "Projects of our customers")
            Assert.False(Act.Framework.Database.DescriptorBaseManager.IsNotificationSuspended)
        Finally
            App.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' The user adds a project, and closes the record form that opens with Cancel, answering No to "Save
    ''' changes?": the list holds the one project it had (the new blank project stayed in it).
    ''' </summary>
    <Fact>
    Public Sub CancelledNewRecordLeavesNoBlankRow()
        Dim App As Act.UI.ActApplication = LogOn()
        Dim Folder As String = Path.Combine(Path.GetTempPath(), "add97-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Folder)
        Dim Cancelled As Boolean = False
        Dim Hand As New Timer With {.Interval = 150}
        AddHandler Hand.Tick, Sub()
                                  For Each F As Form In Application.OpenForms.Cast(Of Form).ToList()
                                      If Not F.Visible Then Continue For
                                      If F.GetType().FullName.Contains("MessageBox") Then
                                          F.BeginInvoke(New Action(Sub() F.DialogResult = DialogResult.No))
                                      ElseIf TypeOf F Is frmSubEntityItemEditGallanex AndAlso Not Cancelled Then
                                          Cancelled = True
                                          F.BeginInvoke(New Action(Sub() F.DialogResult = DialogResult.Cancel))
                                      End If
                                  Next
                              End Sub
        Try
            Dim Framework As Act.Framework.ActFramework = App.ActFramework
            Assert.NotNull(CustomSubEntity.NewSubEntity(Framework, "PROJECTS", "Projects", Nothing, True, "Customer projects", Nothing))
            Dim Manager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex) = CustomSubEntity.GetEntityManager(Framework, "PROJECTS")
            Dim Item As CustomSubEntityGallanex = Manager.CreateCustomEntity()
            Item.Update()
            Dim Source As New BindingSource With {.DataSource = CustomSubEntity.GetCustomSubEntityAsCustomEntityList(Item, Manager)}
            Dim Share As String = Framework.SupplementalFileManager.Workgroup.Path.ToString()
            Dim View As New Preferences_View(Folder & "\", Share, Framework.CurrentDatabase, "PROJECTS", True, String.Empty)
            Dim Pref As New Preferences_Impact(Folder & "\", Share, Framework.CurrentDatabase)
            ' Through reflection, as its grid parameter's type (Janus) and its mode types (Utilities) are no references of the tests.
            Dim Add As MethodInfo = GetType(CustomSubEntity).GetMethod("SubEntityItemAddToBindingSource")
            Dim Params As ParameterInfo() = Add.GetParameters()
            Hand.Start()
            Dim Added As Object = Add.Invoke(Nothing, {App, Framework, [Enum].ToObject(Params(2).ParameterType, 0), [Enum].ToObject(Params(3).ParameterType, 0), "PROJECTS", Manager, Source, Nothing, Nothing, Nothing,
                                                      Nothing, Nothing, Nothing, Nothing, View, Pref, NewLayoutFile(Folder), String.Empty, String.Empty, Nothing, True})
            Hand.Stop()

            Assert.True(Cancelled)
            Assert.Null(Added)
            Assert.Equal(1, Source.Count)
        Finally
            Hand.Stop()
            App.Dispose()
            Directory.Delete(Folder, True)
        End Try
    End Sub

End Class
