Imports System.ComponentModel
Imports System.Drawing
Imports System.IO
Imports System.Windows.Forms
Imports System.Windows.Forms.Design
Imports Xunit
Imports Gallanex.Common.Classes

''' <summary>
''' The field controls (CustomControls): the link label, the group box's clear button, the total
''' panel and the ACTSecurity editor, each used as a form or the designer uses it.
''' </summary>
Public Class FieldControlsTests

    ''' <summary>A field control whose ACTPropertyName was never given a value.</summary>
    Private Class UnnamedField
        Inherits TextBox

        Public Property ACTPropertyName As String = Nothing
    End Class

    ''' <summary>The property grid's side of an ACTSecurity edit when it has no editor service to show the picker with.</summary>
    Private Class GridWithoutEditorService
        Implements IServiceProvider, ITypeDescriptorContext

        Private ReadOnly Field As New TextBox()

        Public Function GetService(serviceType As Type) As Object Implements IServiceProvider.GetService
            Return Nothing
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
    ''' A link label disabled before it is placed on a form (as a form's code sets up its fields) takes the background
    ''' of the panel it is then placed on (disabling it threw NullReferenceException, as it had no parent yet).
    ''' </summary>
    <Fact>
    Public Sub LinkLabelDisabledBeforeItIsPlacedTakesItsPanelsBackground()
        Dim Label As New CustomControls.LinkLabelGallanex()

        Label.isEnabled = False

        Dim Panel As New Panel With {.BackColor = Color.LightYellow}
        Panel.Controls.Add(Label)
        Assert.False(Label.isEnabled)
        Assert.Equal(Color.LightYellow.ToArgb(), Label.BackColor.ToArgb())
    End Sub

    ''' <summary>
    ''' Field controls of other kinds disabled before they are placed on a form (as a form's code sets up its fields) take
    ''' the background of the panel they are then placed on (disabling them threw NullReferenceException, as they had no
    ''' parent yet).
    ''' </summary>
    <Fact>
    Public Sub OtherFieldControlsDisabledBeforeTheyArePlacedTakeTheirPanelsBackground()
        Dim Fields As Control() = {New CustomControls.CheckBoxGallanex(), New CustomControls.RadioButtonGallanex(), New CustomControls.ButtonActivityGallanex(), New CustomControls.ControlGallanex(), New CustomControls.PictureBoxGallanex()}

        For Each Field As Object In Fields
            Field.isEnabled = False
        Next

        Dim Panel As New Panel With {.BackColor = Color.LightYellow}
        Panel.Controls.AddRange(Fields)
        For Each Field As Object In Fields
            Assert.False(Field.isEnabled)
            Assert.Equal(Color.LightYellow.ToArgb(), Field.BackColor.ToArgb())
        Next
    End Sub

    ''' <summary>
    ''' A group box given the full clear button and no mini one (the designer writes them in this order) shows the full
    ''' "Clear" button (the mini setting shrank it to a 10-wide "x" and hid it).
    ''' </summary>
    <Fact>
    Public Sub GroupBoxWithFullClearButtonAndNoMiniOneShowsTheFullButton()
        Dim Box As Object = Activator.CreateInstance(GetType(CustomSubEntity).Assembly.GetType("Gallanex.Common.Classes.CustomControls.GroupBoxDotNetGallanex", True))

        Box.ShowClearButton = True
        Box.ShowMiniClearButton = False

        Dim ClearButton As Button = Nothing
        For Each Child As Object In Box.Controls
            If TypeOf Child Is Button Then ClearButton = CType(Child, Button)
        Next
        Assert.NotNull(ClearButton)
        Assert.Equal("Clear", ClearButton.Text)
        Assert.Equal(50, ClearButton.Width)
        Assert.True(ClearButton.Visible)
    End Sub

    ''' <summary>
    ''' A total panel holding a field whose ACTPropertyName is unset shows its total in the format it was given (the
    ''' unset name threw NullReferenceException, so the total stayed at its "___.__" placeholder).
    ''' </summary>
    <Fact>
    Public Sub TotalPanelWithAnUnnamedFieldShowsItsTotal()
        Dim Panel As New CustomControls.PanelTotalGallanex()
        Panel.Controls.Add(New UnnamedField())

        Panel.TotalFormatString = "0.00"

        Dim Total As Label = Panel.Controls.OfType(Of Panel)().SelectMany(Function(p) p.Controls.OfType(Of Label)()).Single()
        Assert.Equal(0D.ToString("0.00"), Total.Text)
    End Sub

    ''' <summary>
    ''' A field's ACTSecurity edited where the property grid has no editor service keeps the users it had (the failed
    ''' edit returned Nothing, which cleared them).
    ''' </summary>
    <Fact>
    Public Sub SecurityEditorWithoutEditorServiceKeepsTheValue()
        Dim File As String = Path.Combine(Path.GetTempPath(), "act-" & Guid.NewGuid().ToString("N") & ".xml")
        IO.File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "sample.xml"), File)
        Dim Framework As New Act.Framework.ActFramework
        Framework.LogOn(File, "Alex Reed", "")
        CommonPlugin.ACTFM = Framework
        Dim Editor As New CustomControls._ComponentEditors.myFormPropertyEditor()
        Const Dana As String = "00000000-0000-0000-0002-000000000002;"

        Dim Grid As New GridWithoutEditorService()
        Dim Value As Object = Editor.EditValue(Grid, Grid, Dana)

        Assert.Equal(Dana, Value)
    End Sub

End Class
