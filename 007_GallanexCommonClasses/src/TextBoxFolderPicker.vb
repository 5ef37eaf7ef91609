' Holds two types. FolderPicker is a Component with only designer plumbing: it adds itself to a
' given container and disposes its own component list. FolderPickerGallanex is a usrTextBoxLinked
' text box with a "..." button that opens a folder browser and writes the chosen folder into Text.
' Its constructor sizes and right-aligns the button, then either loads design-mode marker bitmaps
' and hooks MyPaint or hooks the click handler, and Resize keeps the button at the right edge.
' DefaultPath seeds the browser only while Text is empty.
Imports Gallanex.Common.Data
Imports Gallanex.Common.Utilities
Imports System.ComponentModel
Imports System.Windows.Forms.Design
Imports System.Drawing.Design
Imports Act.UI.Properties
Imports Act.Framework.Database


Friend Class FolderPicker
    Inherits Component

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New(ByVal container As System.ComponentModel.IContainer)
        ' Runs the parameterless constructor first so components exists, then registers with the
        ' container so that disposing the container also disposes this component.
        MyClass.New()

        'Required for Windows.Forms Class Composition Designer support
        If (container IsNot Nothing) Then
            container.Add(Me)
        End If

    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()

        'This call is required by the Component Designer.
        InitializeComponent()

    End Sub

    'Component overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The owned container is disposed only on an explicit Dispose call (disposing True). The
        ' Finally makes sure the base Component cleanup runs even if that throws.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Component Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Component Designer
    'It can be modified using the Component Designer.  Do not modify it
    'using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
    End Sub

End Class

Namespace CustomControls

    <System.Drawing.ToolboxBitmap(GetType(TextBox))> _
    Public Class FolderPickerGallanex
        Inherits usrTextBoxLinked


#Region " Properties "

        Private _ACTField As String = String.Empty
        Private _ACTBindable As Boolean = True
        Private _isEnabled As Boolean = True
        Private _isVisible As Boolean = True
        Private _tooltip As String = String.Empty
        Private _defaultPath As String = String.Empty

        Private _ACTisRemovable As Boolean = True
        Private _ACTFieldType As Act.Framework.Database.FieldDataType
        Private _ACTSecurity As String = String.Empty


#End Region

#Region " Declarations "

        ''' <summary>
        ''' Created as a field initializer, so it exists before the constructor body sizes and
        ''' places it.
        ''' </summary>
        Friend WithEvents btn As New Button()
        Private _EntityName As String = String.Empty
        Private imgNotEnabled As Bitmap = Nothing
        Private imgNotVisible As Bitmap = Nothing


#End Region


#Region "Properties"


        <Browsable(False)> _
        Public ReadOnly Property ACTFieldType() As Act.Framework.Database.FieldDataType
            Get
                ' Always returns the enum member with value 1, regardless of the other settings.
                Return CType(1, Act.Framework.Database.FieldDataType)
            End Get
        End Property

        <DefaultValue(True)> _
        <TypeConverter(GetType(DesignerTypeConverter))> _
        <Category("ACT!"), Browsable(False), Description("Can the end-user remove this control from the form.")> _
        Public Property ACTisRemovable() As String
            Get
                ' The property is a String over a Boolean field. The Boolean becomes "True" or
                ' "False" on get, and the setter converts back, so text VB cannot read as a
                ' Boolean throws InvalidCastException.
                Return _ACTisRemovable
            End Get
            Set(ByVal Value As String)
                _ACTisRemovable = Value
            End Set
        End Property

        <Browsable(True)> _
        <Category("ACT!")> _
        <TypeConverter(GetType(ACTCustomTableFieldList))> _
        <Description("Set the ACT! field ")> _
        Public Property ACTField() As String
            Get
                Return _ACTField
            End Get
            Set(ByVal Value As String)
                _ACTField = Value
            End Set
        End Property

        <Browsable(True)> _
        <Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(UITypeEditor))> _
        <Description("The users and/or teams which have privileges to this feild")> _
        <Category("ACT!")> _
        Public Property ACTSecurity() As String
            Get
                Return _ACTSecurity
            End Get
            Set(ByVal Value As String)
                _ACTSecurity = Value
            End Set
        End Property

        <Browsable(True)> _
        <Category("ACT!")> _
        <TypeConverter(GetType(ACTTableTypeConverterWithEntity))> _
        Public Property EntityName() As String
            Get
                Return _EntityName
            End Get
            Set(ByVal Value As String)
                _EntityName = Value
            End Set
        End Property

        <Description("Is this Bindable ")> _
<Browsable(False)> _
        Public Property ACTBindable() As Boolean
            Get
                Return _ACTBindable
            End Get
            Set(ByVal Value As Boolean)
                _ACTBindable = Value
            End Set
        End Property

        <Browsable(False)> _
        Public ReadOnly Property ACTPropertyName() As Object
            Get
                ' Always the string "Text", the property that the button handler writes the chosen
                ' folder into.
                Return "Text"
            End Get
        End Property

        <Browsable(False)> Public Property isEnabled As Boolean
            Get
                Return _isEnabled
            End Get
            Set(ByVal value As Boolean)
                _isEnabled = value
                ' Disabling copies the parent's background, so the control must already have a
                ' parent when this is set to False. Enabling always sets white rather than
                ' restoring an earlier colour.
                If value = False Then
                    Me.BackColor = Me.Parent.BackColor
                Else
                    Me.BackColor = Color.White
                End If
                Me.Invalidate()
            End Set
        End Property

        <Browsable(False)> Public Property isVisible As Boolean
            Get
                Return _isVisible
            End Get
            Set(ByVal value As Boolean)
                _isVisible = value
                Me.Invalidate()
            End Set
        End Property

        <Category("Custom")> _
        <Browsable(True)> _
        Public Property Tooltip As String
            Get
                Return _tooltip
            End Get
            Set(ByVal value As String)
                _tooltip = value
                Me.Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' The button handler reads this only when Text is empty; a non-empty Text always takes
        ''' precedence.
        ''' </summary>
        <Category("Custom")> _
        <Browsable(True)> _
        Public Property DefaultPath As String
            Get
                Return _defaultPath
            End Get
            Set(ByVal value As String)
                _defaultPath = value
            End Set
        End Property
#End Region

        Public Sub New()


            ' Tells the usrTextBoxLinked base that Text holds a folder path.
            LinkType = LinkTypes.Folder
            btn.Text = "..."
            ' The button is square, two pixels shorter than the box, and placed 3 pixels from the
            ' right edge and one pixel up. A 150 by 20 box gets an 18 by 18 button at (129, -1).
            btn.Size = New Size(Me.Height - 2, Me.Height - 2)

            ' Add a button to the control
            Me.Controls.Add(btn)

            btn.Location = New Point(Me.Width - btn.Width - 3, -1)
            btn.Visible = True
            btn.BringToFront()

            ' Only one branch runs: in design mode the marker bitmaps and paint handler, otherwise
            ' the folder browser click handler.
            If (Me.DesignMode = True) Then
                imgNotEnabled = New Bitmap(System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream("Gallanex.Common.Classes.ButtonMarker_RedON.bmp"))
                imgNotVisible = New Bitmap(System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream("Gallanex.Common.Classes.ButtonMarker_BlueON.bmp"))
                imgNotEnabled.MakeTransparent(Color.Fuchsia)
                imgNotVisible.MakeTransparent(Color.Fuchsia)
                Me.SetStyle(ControlStyles.UserPaint, True)
                AddHandler Me.Paint, AddressOf MyPaint

            Else
                AddHandler btn.Click, AddressOf TextBoxFOlderPicker_ButtonClick

            End If

        End Sub


#Region "EVents"

        ''' <summary>
        ''' Seeds the browser with the current Text, or with DefaultPath when Text is empty. OK
        ''' copies the selected folder into Text, Cancel leaves it unchanged, and exceptions are
        ''' logged under this name and swallowed.
        ''' </summary>
        Private Sub TextBoxFOlderPicker_ButtonClick(ByVal sender As Object, ByVal e As EventArgs)
            ' Create the folder browser dialog
            Try

                Dim fdlg As New FolderBrowserDialog()
                If Text = String.Empty Then
                    fdlg.SelectedPath = DefaultPath
                Else
                    fdlg.SelectedPath = Text
                End If
                If (fdlg.ShowDialog() = Windows.Forms.DialogResult.OK) Then
                    Me.Text = fdlg.SelectedPath
                End If
            Catch ex As Exception
                LogError.Write(ex, "TextBoxFolderPicker_ButtonClick")
            End Try
        End Sub
        ''' <summary>
        ''' Each marker goes at the bottom-right of the clip rectangle, computed from its size only:
        ''' 100 by 20 with a 16 by 16 image gives (84, 4). The blue marker lands over the red one
        ''' when both flags are False.
        ''' </summary>
        Protected Sub MyPaint(ByVal sender As Object, ByVal e As PaintEventArgs)
            ' Me Is Not Enabled


            If (isEnabled = False) Then
                e.Graphics.DrawImage(Me.imgNotEnabled, e.ClipRectangle.Width - Me.imgNotEnabled.Width, e.ClipRectangle.Height - Me.imgNotEnabled.Height)
            End If
            If (isVisible = False) Then
                e.Graphics.DrawImage(Me.imgNotVisible, e.ClipRectangle.Width - imgNotVisible.Width, e.ClipRectangle.Height - imgNotVisible.Height)
            End If
        End Sub
        Private Sub Me_Changed() Handles Me.TextChanged

            Try



            Catch ex As Exception
                Throw ex
            End Try
        End Sub
        Sub MyBase_Resize() Handles Me.Resize
            ' Moves the button back to the right edge on each resize; its size stays as the
            ' constructor set it.
            btn.Location = New Point(Me.Width - btn.Width - 3, -1)
        End Sub
#End Region
    End Class
End Namespace
