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

End Class
