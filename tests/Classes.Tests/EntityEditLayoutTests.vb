Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit
Imports Gallanex.Common.Classes

''' <summary>
''' A record edit form with no layout file yet, as Contacts.ContactNew opens it over a working copy of the sample
''' data: the form has the designer (034's DesignerShell) make a default layout, then loads it.
''' </summary>
Public Class EntityEditLayoutTests

    ''' <summary>The form names its layout folder "Contact_New", its preferences "CONTACT_NEW": one folder on Windows.
    ''' Here the second spelling is made a link to the first, as Mono's path mapping does not join the two.</summary>
    <Fact>
    Public Sub ANewContactFormWithNoLayoutOpensOnTheOneTheDesignerMakes()
        Dim File As String = Path.Combine(Path.GetTempPath(), "act-" & Guid.NewGuid().ToString("N") & ".xml")
        IO.File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "sample.xml"), File)
        Using App As New Act.UI.ActApplication
            App.Show()
            App.Logon(File, "Alex Reed", "")
            Dim Toolkit As String = Path.Combine(App.ActFramework.SupplementalFileManager.Workgroup.Path.ToString(), "Gallanex", "Toolkit")
            Directory.CreateDirectory(Path.Combine(Toolkit, "Contact_New"))
            symlink("Contact_New", Path.Combine(Toolkit, "CONTACT_NEW"))

            Dim Messages As New List(Of String)
            Dim Bound As New List(Of String)
            Dim Handled As New HashSet(Of Form)
            Dim Deadline As Date = Now.AddSeconds(60)
            Dim Hand As New Timer With {.Interval = 150}
            AddHandler Hand.Tick, Sub()
                                      For Each F As Form In Application.OpenForms.Cast(Of Form).ToList()
                                          If Not F.Visible OrElse TypeOf F Is Act.UI.ActApplication OrElse Not Handled.Add(F) Then Continue For
                                          If F.GetType().FullName.Contains("MessageBox") Then
                                              Messages.Add(String.Join(" ", F.GetType().GetFields(BindingFlags.Instance Or BindingFlags.NonPublic).Where(Function(Fi) Fi.FieldType Is GetType(String)).Select(Function(Fi) CStr(Fi.GetValue(F)))))
                                              F.BeginInvoke(New Action(Sub() F.DialogResult = DialogResult.OK))
                                          ElseIf TypeOf F Is frmActEntityEditGallanex OrElse Now > Deadline Then
                                              If TypeOf F Is frmActEntityEditGallanex Then Bound.AddRange(BoundFields(F))
                                              F.BeginInvoke(New Action(Sub() F.DialogResult = DialogResult.Cancel))
                                          End If
                                      Next
                                  End Sub
            Hand.Start()
            Try
                Contacts.ContactNew(App, App.ActFramework)
            Finally
                Hand.Stop()
            End Try

            ' The designer's note is the only message: no "Could not load the custom layout".
            Assert.StartsWith("A default data-entry form was created.", Messages.Single())
            Assert.True(IO.File.Exists(Path.Combine(Toolkit, "Contact_New", "Basic Data Entry.dly")))
            ' The layout holds a control for each of the contact's fields: the form shows one bound to the name.
            Dim Name As Act.Framework.Contacts.ContactFieldDescriptor = App.ActFramework.Contacts.GetContactFieldDescriptor("FullName")
            Assert.Contains(If(Name.Alias, Name.DisplayName), Bound)
        End Using
    End Sub

    ''' <summary>The ACT! fields of the visible controls on <paramref name="Parent"/>, at any depth.</summary>
    Private Shared Function BoundFields(ByVal Parent As Control) As List(Of String)
        Dim Fields As New List(Of String)
        For Each C As Control In Parent.Controls
            Dim Field As System.ComponentModel.PropertyDescriptor = System.ComponentModel.TypeDescriptor.GetProperties(C)("ACTField")
            If Field IsNot Nothing AndAlso C.Visible Then Fields.Add(CStr(Field.GetValue(C)))
            Fields.AddRange(BoundFields(C))
        Next
        Return Fields
    End Function

    <Runtime.InteropServices.DllImport("libc")>
    Private Shared Function symlink(ByVal Target As String, ByVal LinkPath As String) As Integer
    End Function

End Class
