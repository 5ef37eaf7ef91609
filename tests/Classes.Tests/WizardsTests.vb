Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit
Imports Gallanex.Common.Classes

''' <summary>
''' The wizards (wzdAdjustForm, wzdCode), with the host logged on to a working copy of the
''' sample data.
''' </summary>
Public Class WizardsTests

    Private Shared Function LogOn() As Act.UI.ActApplication
        Dim File As String = Path.Combine(Path.GetTempPath(), "act-" & Guid.NewGuid().ToString("N") & ".xml")
        IO.File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "sample.xml"), File)
        Dim App As New Act.UI.ActApplication
        App.Logon(File, "Alex Reed", "")
        Return App
    End Function

    Private Shared Function FriendControl(ByVal Owner As Object, ByVal Name As String) As Object
        Return Owner.GetType().GetProperty(Name, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(Owner)
    End Function

    ''' <summary>
    ''' The adjust-form wizard shows the host window's border style, and picking another style in its list
    ''' gives the host window that style.
    ''' </summary>
    <Fact>
    Public Sub AdjustFormShowsAndSetsTheHostBorderStyle()
        Using App As Act.UI.ActApplication = LogOn()
            App.FormBorderStyle = FormBorderStyle.FixedDialog
            Using Wizard As New wzdAdjustForm(App)
                Dim BorderStyles As Object = FriendControl(Wizard, "cboBorderStyle")
                Assert.Equal(Of Object)(FormBorderStyle.FixedDialog, BorderStyles.SelectedValue)

                BorderStyles.SelectedValue = FormBorderStyle.Sizable

                Assert.Equal(FormBorderStyle.Sizable, App.FormBorderStyle)
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' With no script language chosen (Visual Basic), the code wizard's two samples insert Visual Basic: the
    ''' new-activity sample without C# lines, the field-value sample with its lines rather than nothing.
    ''' </summary>
    <Fact>
    Public Sub CodeSamplesAreVisualBasicWhenNoLanguageIsChosen()
        Using App As Act.UI.ActApplication = LogOn()
            Using Wizard As New wzdCode(New TextBox, "Code", "", App, App.ActFramework)
                Wizard.Show()

                CType(FriendControl(Wizard, "uiBtnCreateActivity"), Button).PerformClick()
                Dim ActivitySample As String = Wizard.GetCode()
                Assert.Contains("Common.Classes.Activities.NewActivity(HostFramework, aActivityType, ""Regarding Text"", Common.Classes.Activities.EditStyle.ACT)", ActivitySample)
                Assert.DoesNotContain("//", ActivitySample)

                CType(FriendControl(Wizard, "Button4"), Button).PerformClick()
                Assert.Contains("Dim EntityForm as Common.Classes.frmSubEntityItemEditGallanex", Wizard.GetCode())
            End Using
        End Using
    End Sub

End Class
