Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit
Imports Gallanex.Common.Classes

''' <summary>
''' The custom-table pickers (frmSelectEntityAndSubItem, frmSelectEntityAndSubItemBatch) and the
''' field dialogs (frmSubEntityFieldsGallanex, frmSubEntityFieldsSecurityGallanex), with the host logged on to the sample
''' database and a custom table PROJECTS.
''' </summary>
Public Class SelectAndSubEntityFieldsTests

    Private Shared Function LogOn() As Act.UI.ActApplication
        Dim File As String = Path.Combine(Path.GetTempPath(), "act-" & Guid.NewGuid().ToString("N") & ".xml")
        IO.File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "sample.xml"), File)
        Dim App As New Act.UI.ActApplication
        App.Show()
        App.Logon(File, "Alex Reed", "")
        Assert.NotNull(CustomSubEntity.NewSubEntity(App.ActFramework, "PROJECTS", "Projects", Nothing, True, "Customer projects", Nothing))
        Return App
    End Function

    Private Shared Function NewPreferences(ByVal App As Act.UI.ActApplication) As Preferences_Impact
        Dim Folder As String = Path.Combine(Path.GetTempPath(), "subentityfields-" & Guid.NewGuid().ToString("N")) & "\"
        Return New Preferences_Impact(Folder, App.ActFramework.SupplementalFileManager.Workgroup.Path.ToString)
    End Function

    ''' <summary>The forms joined to the views' shared double-click event.</summary>
    Private Shared Function DoubleClickTargets() As Object()
        Dim Handlers As [Delegate] = CType(GetType(Gallanex.Common.Views.usrViewGeneric).GetField("EventDoubleClickedEvent", BindingFlags.Static Or BindingFlags.NonPublic).GetValue(Nothing), [Delegate])
        If Handlers Is Nothing Then Return New Object() {}
        Return Handlers.GetInvocationList().Select(Function(D) D.Target).ToArray()
    End Function

    ''' <summary>
    ''' The table chosen, then Show Completed ticked, rebuilds the picker's list: the panel then holds the new view
    ''' alone, and the picker, once closed, is no longer joined to the views' shared double-click event.
    ''' </summary>
    Private Shared Sub ShowCompletedReplacesTheViewAndCloseLetsGo(ByVal Picker As Form)
        Picker.Show()
        Application.DoEvents()
        Dim Tables As ComboBox = CType(Picker.Controls.Find("cboEntityNames", True)(0), ComboBox)
        Tables.SelectedIndex = Tables.Items.IndexOf("Projects")
        Dim Panel As Control = Picker.Controls.Find("pnlView", True)(0)
        Dim First As Control = Panel.Controls.OfType(Of Gallanex.Common.Views.usrViewGeneric)().Single()
        CType(Picker.Controls.Find("chkShowCompleted", True)(0), CheckBox).Checked = True
        Dim Views = Panel.Controls.OfType(Of Gallanex.Common.Views.usrViewGeneric)().ToList()
        Assert.Single(Views)
        Assert.NotSame(First, Views(0))
        Assert.True(First.IsDisposed)
        Picker.Close()
        Assert.DoesNotContain(Picker, DoubleClickTargets())
    End Sub

    <Fact>
    Sub AttachPickerRebuildsItsListOnShowCompletedAndLetsGoWhenClosed()
        Dim App As Act.UI.ActApplication = LogOn()
        Try
            Using Picker As New frmSelectEntityAndSubItem(App, App.ActFramework, NewPreferences(App), "PROJECTS")
                ShowCompletedReplacesTheViewAndCloseLetsGo(Picker)
            End Using
        Finally
            App.Close()
        End Try
    End Sub

    <Fact>
    Sub BatchPickerRebuildsItsListOnShowCompletedAndLetsGoWhenClosed()
        Dim App As Act.UI.ActApplication = LogOn()
        Try
            Using Picker As New frmSelectEntityAndSubItemBatch(App, App.ActFramework, NewPreferences(App), "PROJECTS")
                ShowCompletedReplacesTheViewAndCloseLetsGo(Picker)
            End Using
        Finally
            App.Close()
        End Try
    End Sub

    ''' <summary>
    ''' The field security dialog (as the define window's Field Security opens it) suspends the descriptor notices
    ''' while it is open; closed, it leaves them as it found them.
    ''' </summary>
    <Fact>
    Sub FieldSecurityDialogClosedResumesTheDescriptorNotices()
        Dim App As Act.UI.ActApplication = LogOn()
        Try
            Dim Suspended As FieldInfo = GetType(Act.Framework.Database.DescriptorBaseManager).GetField("suspended", BindingFlags.Static Or BindingFlags.NonPublic)
            Dim Before As Integer = CInt(Suspended.GetValue(Nothing))
            Dim Field As Act.Framework.Database.FieldDescriptor = App.ActFramework.Fields.GetFields(CustomSubEntity.GetCustomEntityDescriptor(App.ActFramework, "PROJECTS"))(0)
            Using Dialog As New frmSubEntityFieldsSecurityGallanex(App.ActFramework, New Act.Framework.Database.FieldDescriptorManager(App.ActFramework), Field)
                Dialog.Show()
                Application.DoEvents()
                Dialog.Close()
            End Using
            Assert.Equal(Before, CInt(Suspended.GetValue(Nothing)))
            Assert.False(App.ActFramework.Database.IsLocked)
        Finally
            App.Close()
        End Try
    End Sub

    ''' <summary>
    ''' A new field of a custom table given a drop-down list (Add Field, SubEntityFieldAdd): it is created, and the
    ''' database is left unlocked, so the next schema change can lock it.
    ''' </summary>
    <Fact>
    Sub NewFieldWithADropDownLeavesTheDatabaseUnlocked()
        Dim App As Act.UI.ActApplication = LogOn()
        Try
            Dim Messages As New List(Of String)
            Dim Hand As New Timer With {.Interval = 150}
            Dim Deadline As Date = Now.AddSeconds(30)
            AddHandler Hand.Tick, Sub()
                                      For Each F As Form In Application.OpenForms.Cast(Of Form).ToList()
                                          If Not F.Visible OrElse TypeOf F Is Act.UI.ActApplication Then Continue For
                                          If Now > Deadline Then
                                              F.Close()
                                          ElseIf F.GetType().FullName.Contains("MessageBox") Then
                                              Messages.Add(String.Join(" ", F.GetType().GetFields(BindingFlags.Instance Or BindingFlags.NonPublic).Where(Function(Fi) Fi.FieldType Is GetType(String)).Select(Function(Fi) CStr(Fi.GetValue(F)))))
                                              F.DialogResult = DialogResult.OK
                                          ElseIf F.Name = "frmSubEntityFieldsGallanex" Then
                                              F.Controls.Find("txtFieldName", True)(0).Text = "Region"
                                              CType(F.Controls.Find("uiChkDropDown", True)(0), DevExpress.XtraEditors.CheckEdit).Checked = True
                                              CType(F.Controls.Find("uiBtnFinish", True)(0), Button).PerformClick()
                                          End If
                                      Next
                                  End Sub
            Dim Created As Act.Framework.Database.FieldDescriptor
            Hand.Start()
            Try
                Created = CustomSubEntity.SubEntityFieldAdd(App.ActFramework, CustomSubEntity.GetCustomEntityDescriptor(App.ActFramework, "PROJECTS"))
            Finally
                Hand.Stop()
            End Try

            Assert.Empty(Messages)
            Assert.NotNull(Created)
            Assert.NotNull(CustomSubEntity.GetFieldDescriptorByAlias(App.ActFramework, "Region", "PROJECTS"))
            Assert.False(App.ActFramework.Database.IsLocked)
        Finally
            App.Close()
        End Try
    End Sub

End Class
