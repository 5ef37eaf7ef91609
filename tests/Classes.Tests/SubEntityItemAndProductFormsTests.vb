Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit
Imports Gallanex.Common.Classes

''' <summary>
''' The record forms: the custom table record form (frmSubEntityItemEditGallanex) opened on
''' the custom table PROJECTS, and the opportunity product form (frmSubEntityItemEditGallanexProducts) opened on
''' the sample opportunity's product line, each with a layout file of one text box.
''' </summary>
Public Class SubEntityItemAndProductFormsTests

    Private Shared Function LogOn() As Act.UI.ActApplication
        Dim File As String = Path.Combine(Path.GetTempPath(), "act-" & Guid.NewGuid().ToString("N") & ".xml")
        IO.File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "sample.xml"), File)
        Dim App As New Act.UI.ActApplication
        App.Logon(File, "Alex Reed", "")
        Return App
    End Function

    ''' <summary>A layout file in Folder of one text box (named Box) bound to Field, inside a panel when InPanel.</summary>
    Private Shared Function NewLayoutFile(ByVal Folder As String, ByVal Box As String, ByVal Field As String, ByVal InPanel As Boolean) As String
        Dim Layout As String = Path.Combine(Folder, Box & ".dly")
        Dim BoxXml As String =
            "<Object type=""" & GetType(CustomControls.TextBoxGallanex).AssemblyQualifiedName & """ name=""" & Box & """ children=""Controls"">" &
            "<Property name=""ACTField"">" & Field & "</Property><Property name=""ACTBindable"">True</Property>" &
            "</Object>"
        If InPanel Then BoxXml = "<Object type=""" & GetType(Panel).AssemblyQualifiedName & """ name=""pnlFields"" children=""Controls"">" & BoxXml & "</Object>"
        IO.File.WriteAllText(Layout, "<Object type=""" & GetType(Form).AssemblyQualifiedName & """ name=""Form1"" children=""Controls"">" & BoxXml & "</Object>")
        Return Layout
    End Function

    ''' <summary>
    ''' With Confirm Cancel on, a Cancel the user then answers No to keeps the record form open and raises no Close
    ''' event (the first Closing handler raised it before the second asked).
    ''' </summary>
    <Fact>
    Public Sub ACancelAnsweredNoRaisesNoCloseEvent()
        Dim App As Act.UI.ActApplication = LogOn()
        Dim Folder As String = Path.Combine(Path.GetTempPath(), "edit97-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Folder)
        Dim Closed As Integer = 0
        Dim OnClose As frmSubEntityItemEditGallanex.CustomSubEntityUIEventHandler = Sub(s, e) Closed += 1
        AddHandler frmSubEntityItemEditGallanex.frmSubEntityItemEditGallanexClose, OnClose
        Dim Asked As Integer = 0
        Dim Hand As New Timer With {.Interval = 150}
        AddHandler Hand.Tick, Sub()
                                  For Each F As Form In Application.OpenForms.Cast(Of Form).ToList()
                                      If F.Visible AndAlso F.GetType().FullName.Contains("MessageBox") Then
                                          Asked += 1
                                          F.BeginInvoke(New Action(Sub() F.DialogResult = DialogResult.No))
                                      End If
                                  Next
                              End Sub
        Try
            Dim Framework As Act.Framework.ActFramework = App.ActFramework
            Assert.NotNull(CustomSubEntity.NewSubEntity(Framework, "PROJECTS", "Projects", Nothing, True, "Customer projects", Nothing))
            Dim Manager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex) = CustomSubEntity.GetEntityManager(Framework, "PROJECTS")
            Dim Item As CustomSubEntityGallanex = Manager.CreateCustomEntity()
            CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityName", Manager).SetValue(Item, "P-100")
            Item.Update()
            Dim Source As New BindingSource With {.DataSource = CustomSubEntity.GetCustomSubEntityAsCustomEntityList(Item, Manager)}
            Dim Share As String = Framework.SupplementalFileManager.Workgroup.Path.ToString()
            Dim View As New Preferences_View(Folder & "\", Share, Framework.CurrentDatabase, "PROJECTS", True, String.Empty)
            Dim Pref As New Preferences_Impact(Folder & "\", Share, Framework.CurrentDatabase)
            Pref.SetValue("ConfirmCancel", "TRUE")
            ' Through reflection, as its grid parameter's type (Janus) and its mode types (Utilities) are no references of the tests.
            Dim Ctor As ConstructorInfo = GetType(frmSubEntityItemEditGallanex).GetConstructors().Single(Function(C) C.GetParameters().Length = 14)
            Dim Params As ParameterInfo() = Ctor.GetParameters()
            Using Edit As frmSubEntityItemEditGallanex = CType(Ctor.Invoke({App, Framework, ACTData.ACTTableName.TBL_CUSTOM, [Enum].ToObject(Params(3).ParameterType, 0), [Enum].ToObject(Params(4).ParameterType, 0), Manager, Source, Item, Nothing, Nothing, Nothing, View, Pref, NewLayoutFile(Folder, "txtProject", "ParentEntityName", False)}), frmSubEntityItemEditGallanex)
                Edit.Show()
                Edit.DialogResult = DialogResult.Cancel
                Hand.Start()
                Edit.Close()
                Hand.Stop()
                Assert.Equal(1, Asked)
                Assert.True(Edit.Visible)
                Assert.Equal(0, Closed)
            End Using
        Finally
            Hand.Stop()
            RemoveHandler frmSubEntityItemEditGallanex.frmSubEntityItemEditGallanexClose, OnClose
            App.Dispose()
            Directory.Delete(Folder, True)
        End Try
    End Sub

    ''' <summary>
    ''' A product field placed in a panel of the product form shows the product line's value, and the user's edit
    ''' of it is saved with the line (only controls placed directly on the form were loaded and saved).
    ''' </summary>
    <Fact>
    Public Sub AProductFieldInAPanelIsLoadedAndSaved()
        Dim App As Act.UI.ActApplication = LogOn()
        Dim Folder As String = Path.Combine(Path.GetTempPath(), "edit97-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Folder)
        Try
            Dim Framework As Act.Framework.ActFramework = App.ActFramework
            Dim Manager As Act.Framework.CustomEntities.CustomSubEntityManager(Of Act.Framework.Opportunities.OpportunityProduct) = Framework.Products.OpportunityProductManager
            Dim Lines = Framework.Products.GetOpportunityProduct(New Guid("00000000-0000-0000-0005-000000000001"))
            Dim Source As New BindingSource With {.DataSource = Lines}
            Dim Share As String = Framework.SupplementalFileManager.Workgroup.Path.ToString()
            Dim View As New Preferences_View(Folder & "\", Share, Framework.CurrentDatabase, "PRODUCTS", True, String.Empty)
            Dim Pref As New Preferences_Impact(Folder & "\", Share, Framework.CurrentDatabase)
            ' Through reflection, as its grid parameter's type (Janus) and its mode types (Utilities) are no references of the tests.
            Dim Ctor As ConstructorInfo = GetType(frmSubEntityItemEditGallanexProducts).GetConstructors().Single(Function(C) C.GetParameters().Length = 15)
            Dim Params As ParameterInfo() = Ctor.GetParameters()
            Using Edit As frmSubEntityItemEditGallanexProducts = CType(Ctor.Invoke({App, Framework, ACTData.ACTTableName.TBL_PRODUCTS, [Enum].ToObject(Params(3).ParameterType, 0), [Enum].ToObject(Params(4).ParameterType, 0), Manager, Source, Nothing, Nothing, Nothing, Nothing, Nothing, View, Pref, NewLayoutFile(Folder, "txtItemNumber", "ItemNumber", True)}), frmSubEntityItemEditGallanexProducts)
                Edit.Show()
                Dim Box As Control = Edit.Controls.Find("txtItemNumber", True).Single()
                Assert.Equal("CD-100", Box.Text)

                Box.Text = "CD-200"
                Assert.True(CBool(GetType(frmSubEntityItemEditGallanexProducts).GetMethod("SaveChanges", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Edit, Nothing)))
                Assert.Equal("CD-200", Framework.Products.GetOpportunityProduct(New Guid("00000000-0000-0000-0005-000000000001")).Cast(Of Act.Framework.Opportunities.OpportunityProduct).Single().ItemNumber)
            End Using
        Finally
            App.Dispose()
            Directory.Delete(Folder, True)
        End Try
    End Sub

End Class
