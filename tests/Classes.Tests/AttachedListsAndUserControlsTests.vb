Imports System.ComponentModel
Imports System.IO
Imports System.Windows.Forms
Imports Xunit
Imports Gallanex.Common.Classes

''' <summary>
''' The attached lists and user controls part: the tab control picker of the designer's property
''' grid (CustomControls) and the web users drop-down (CustomControlsWeb), each used as the designer or a web layout
''' uses it.
''' </summary>
Public Class AttachedListsAndUserControlsTests

    Private Shared Function LogOn() As Act.UI.ActApplication
        Dim File As String = Path.Combine(Path.GetTempPath(), "act-" & Guid.NewGuid().ToString("N") & ".xml")
        IO.File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "sample.xml"), File)
        Dim App As New Act.UI.ActApplication
        App.Logon(File, "Alex Reed", "")
        Return App
    End Function

    ''' <summary>What the property grid hands a type converter: the designed form's container.</summary>
    Private Class DesignContext
        Implements ITypeDescriptorContext

        Public Sub New(ByVal Container As IContainer, ByVal Instance As Object, ByVal [Property] As PropertyDescriptor)
            Me.Container = Container
            Me.Instance = Instance
            Me.PropertyDescriptor = [Property]
        End Sub

        Public ReadOnly Property Container As IContainer Implements ITypeDescriptorContext.Container
        Public ReadOnly Property Instance As Object Implements ITypeDescriptorContext.Instance
        Public ReadOnly Property PropertyDescriptor As PropertyDescriptor Implements ITypeDescriptorContext.PropertyDescriptor

        Public Sub OnComponentChanged() Implements ITypeDescriptorContext.OnComponentChanged
        End Sub

        Public Function OnComponentChanging() As Boolean Implements ITypeDescriptorContext.OnComponentChanging
            Return True
        End Function

        Public Function GetService(ByVal serviceType As Type) As Object Implements IServiceProvider.GetService
            Return Nothing
        End Function
    End Class

    ''' <summary>
    ''' On a designed form holding a timer (a component that is no control), a tab control "tabMain" and a drop-down
    ''' list, the drop-down's TabControlName offers "(none)" and "tabMain" (before, the timer's cast to a control threw
    ''' and the list did not open).
    ''' </summary>
    <Fact>
    Public Sub TabControlNameListsTheTabControlsBesideATimer()
        Using Designed As New Container, Tabs As New CustomControls.TabControlGallanex With {.Name = "tabMain"}, Ticker As New Timer, List As New CustomControls.DropDownListGallanex
            Designed.Add(Ticker, "timer1")
            Designed.Add(Tabs, "tabMain")
            Designed.Add(List, "cboStage")
            Dim TabControlName As PropertyDescriptor = TypeDescriptor.GetProperties(List)("TabControlName")

            Dim Offered As ICollection = TabControlName.Converter.GetStandardValues(New DesignContext(Designed, List, TabControlName))

            Assert.Equal({"(none)", "tabMain"}, Offered.Cast(Of String)().ToArray())
        End Using
    End Sub

    ''' <summary>
    ''' The web users drop-down on a project's Record Manager, given its framework, the project's binding source and the
    ''' table's manager: it lists the users and selects the project's manager, Dana Moss (before, the users were never
    ''' bound, so the list stayed empty with nothing selected).
    ''' </summary>
    <Fact>
    Public Sub WebUsersDropDownSelectsTheRecordManager()
        Using App As Act.UI.ActApplication = LogOn()
            Dim Framework As Act.Framework.ActFramework = App.ActFramework
            Assert.NotNull(CustomSubEntity.NewSubEntity(Framework, "PROJECTS", "Projects", Nothing, True, "Customer projects", Nothing))
            Dim Manager = CustomSubEntity.GetEntityManager(Framework, "PROJECTS")
            Dim Dana As Act.Framework.Users.User = Framework.Users.GetUser(New Guid("00000000-0000-0000-0001-000000000002"))
            Dim Item As CustomSubEntityGallanex = Manager.CreateCustomEntity()
            Item.SetRecordManager(Dana)
            Item.Update()

            ' Made by its type name and used late-bound: the test project does not reference System.Web.
            Dim Users As Object = Activator.CreateInstance(GetType(CustomSubEntity).Assembly.GetType("Gallanex.Common.Classes.CustomControlsWeb.ACTUsersDropDown", True))
            Users.ACTField = "Record Manager"
            Users.HostFramework = Framework
            Users.EntityBindingSource = New BindingSource With {.DataSource = CustomSubEntity.GetCustomSubEntityAsCustomEntityList(Item, Manager)}
            Users.EntityManager = Manager

            Assert.Equal(Dana.ID.ToString(), CStr(Users.SelectedValue))
            Assert.Equal(Framework.Users.Users.Length, CInt(Users.Items.Count))
        End Using
    End Sub

End Class
