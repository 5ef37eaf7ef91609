Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit
Imports Gallanex.Common.Classes

''' <summary>
''' The extended activity edit form (frmSubEntityItemEditGallanexActivities), opened over a
''' sample meeting as Activities.EditActivityExtended opens it: its record of a custom table in a binding source,
''' the host's preferences, and a layout file holding one text box of the table's field.
''' </summary>
Public Class SubEntityItemEditTests

    Private Shared Function LogOn() As Act.UI.ActApplication
        Dim File As String = Path.Combine(Path.GetTempPath(), "act-" & Guid.NewGuid().ToString("N") & ".xml")
        IO.File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "sample.xml"), File)
        Dim App As New Act.UI.ActApplication
        App.Logon(File, "Alex Reed", "")
        Return App
    End Function

    ''' <summary>The form over the sample meeting and a new record (ParentEntityName "P-100") of a custom table.</summary>
    Private Shared Function OpenForm(ByVal App As Act.UI.ActApplication, ByVal Layout As String, ByVal Pref As Preferences_Impact) As frmSubEntityItemEditGallanexActivities
        Dim Framework As Act.Framework.ActFramework = App.ActFramework
        Assert.NotNull(CustomSubEntity.NewSubEntity(Framework, "PROJECTS", "Projects", Nothing, True, "Customer projects", Nothing))
        Dim Manager = CustomSubEntity.GetEntityManager(Framework, "PROJECTS")
        Dim Item As CustomSubEntityGallanex = Manager.CreateCustomEntity()
        CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityName", Manager).SetValue(Item, "P-100")
        Item.Update()
        Dim Source As New BindingSource With {.DataSource = CustomSubEntity.GetCustomSubEntityAsCustomEntityList(Item, Manager)}
        Dim Meeting As Act.Framework.Activities.Activity = Activities.GetActivityByGuid(Framework, New Guid("00000000-0000-0000-0006-000000000002"), Act.Framework.Activities.FirstInstanceRestriction.All, False)
        Dim Share As String = Framework.SupplementalFileManager.Workgroup.Path.ToString()
        Dim View As New Preferences_View(Path.GetDirectoryName(Layout) & "\", Share, Framework.CurrentDatabase, "PROJECTS", True, String.Empty)
        IO.File.WriteAllText(Layout,
            "<Object type=""" & GetType(Form).AssemblyQualifiedName & """ name=""Form1"" children=""Controls"">" &
            "<Object type=""" & GetType(CustomControls.TextBoxGallanex).AssemblyQualifiedName & """ name=""txtProject"" children=""Controls"">" &
            "<Property name=""ACTField"">ParentEntityName</Property><Property name=""ACTBindable"">True</Property>" &
            "</Object></Object>")
        ' Through reflection, as its grid parameter's type (Janus) is no reference of the tests.
        Dim Ctor As ConstructorInfo = GetType(frmSubEntityItemEditGallanexActivities).GetConstructors().Single(Function(C) C.GetParameters().Length = 15 AndAlso C.GetParameters()(2).ParameterType Is GetType(Act.Framework.Activities.Activity))
        Return CType(Ctor.Invoke({App, Framework, Meeting, False, "PROJECTS", Manager, Source, Item, Nothing, Nothing, Nothing, View, Pref, Nothing, Layout}), frmSubEntityItemEditGallanexActivities)
    End Function

    Private Shared Function NewLayoutFile() As String
        Dim Folder As String = Path.Combine(Path.GetTempPath(), "edit85-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Folder)
        Return Path.Combine(Folder, "Meeting.dly")
    End Function

    ''' <summary>
    ''' Opened without the host's preferences (the case its fallback is there for), the form makes its own: it
    ''' read their shared folder before the fallback, so the constructor threw and the window could not open.
    ''' </summary>
    <Fact>
    Public Sub TheFormOpensWithoutPreferencesGiven()
        Dim App As Act.UI.ActApplication = LogOn()
        Dim Layout As String = NewLayoutFile()
        Try
            Using Edit As frmSubEntityItemEditGallanexActivities = OpenForm(App, Layout, Nothing)
                Assert.NotNull(Edit.Controls.Find("txtProject", True).SingleOrDefault())
            End Using
        Finally
            App.Dispose()
            Directory.Delete(Path.GetDirectoryName(Layout), True)
        End Try
    End Sub

    ''' <summary>
    ''' With Confirm Cancel on, a Cancel the user then answers No to keeps the form open and raises no Close event
    ''' (the first Closing handler raised it before the second asked).
    ''' </summary>
    <Fact>
    Public Sub ACancelAnsweredNoRaisesNoCloseEvent()
        Dim App As Act.UI.ActApplication = LogOn()
        Dim Layout As String = NewLayoutFile()
        Dim Closed As Integer = 0
        Dim OnClose As frmSubEntityItemEditGallanexActivities.CustomSubEntityUIEventHandler = Sub(s, e) Closed += 1
        AddHandler frmSubEntityItemEditGallanexActivities.frmSubEntityItemEditGallanexClose, OnClose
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
            Dim Share As String = App.ActFramework.SupplementalFileManager.Workgroup.Path.ToString()
            Dim Pref As New Preferences_Impact(Path.GetDirectoryName(Layout) & "\", Share, App.ActFramework.CurrentDatabase)
            Pref.SetValue("ConfirmCancel", "TRUE")
            Using Edit As frmSubEntityItemEditGallanexActivities = OpenForm(App, Layout, Pref)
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
            RemoveHandler frmSubEntityItemEditGallanexActivities.frmSubEntityItemEditGallanexClose, OnClose
            App.Dispose()
            Directory.Delete(Path.GetDirectoryName(Layout), True)
        End Try
    End Sub

End Class
