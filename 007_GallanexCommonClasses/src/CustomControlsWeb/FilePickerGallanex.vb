' A web text-box control bound to an Act! field. Its constructor sets the inherited link type to
' File, so the base usrTextBoxLinkedWeb treats it as a file link. Its ACT properties hold designer
' settings such as the bound field, the security text and whether to ask about linking. The button
' handler opens a file dialog and, when ACTAskToLink is on, asks whether to attach a shortcut or
' the whole file, storing the answer in isLinked. MyPaint stamps badges for a disabled or hidden
' state.
Imports System.Windows.Forms
Imports System.Drawing

Imports Act.Framework
Imports Act.Framework.Database
Imports Act.Framework.CustomEntities
Imports Act.Shared.Collections
Imports System.ComponentModel
Imports Act.Framework.Extensions
Imports Gallanex.Common.Classes.CustomControls

Namespace CustomControlsWeb
<System.Drawing.ToolboxBitmap(GetType(System.Windows.Forms.TextBox))> _
Public Class FilePickerGallanex
    Inherits usrTextBoxLinkedWeb


#Region " Act Control Interface "

#Region " Act Properties "

    Private _ACTField As String = String.Empty
    <Browsable(True)> _
    <CategoryAttribute("ACT!")> _
    <TypeConverter(GetType(ACTCustomTableFieldList))> _
    <Description("Set the ACT! field ")> _
    Public Property ACTField() As String
        Get
            Return _ACTField
        End Get
        Set(ByVal value As String)
            _ACTField = value
        End Set
    End Property

    Private _ACTBindable As Boolean = True
    <Browsable(False)> _
    <Description("Is this Bindable ")> _
    <CategoryAttribute("ACT!")> _
    Public Property ACTBindable() As Boolean
        Get
            Return _ACTBindable
        End Get
        Set(ByVal value As Boolean)
            _ACTBindable = value
        End Set
    End Property

    <Browsable(False)> _
    Public ReadOnly Property ACTPropertyName()
        Get
            ' Names Text as the property that carries the bound field's value.
            Return "Text"
        End Get
    End Property

    Private _isEnabled As Boolean = True
    <Browsable(False)> _
    Public Property isEnabled() As Boolean
        Get
            Return _isEnabled
        End Get
        Set(ByVal value As Boolean)

        End Set
    End Property

    Private _isVisible As Boolean = True
    <Browsable(False)> _
    Public Property isVisible() As Boolean
        Get
            Return _isVisible
        End Get
        Set(ByVal value As Boolean)
            _isVisible = value
        End Set
    End Property


    ''' <summary>
    ''' False by default, which matches the No answer: attach the entire file rather than a
    ''' shortcut.
    ''' </summary>
    Private _isLinked As Boolean = False
    <Browsable(False)> Public Property isLinked() As Boolean
        Get
            Return _isLinked
        End Get
        Set(ByVal value As Boolean)
            _isLinked = value
        End Set
    End Property

    Private _isNew As Boolean = False
    <Browsable(False)> Public Property isNew() As Boolean
        Get
            Return Me._isNew
        End Get
        Set(ByVal value As Boolean)

            Me._isNew = value
        End Set
    End Property

    Private _ACTAskToLink As Boolean = False
    <Browsable(True)> Public Property ACTAskToLink() As Boolean
        Get
            Return Me._ACTAskToLink
        End Get
        Set(ByVal value As Boolean)

            Me._ACTAskToLink = value
        End Set
    End Property
    Private _tooltip As String = String.Empty
    <Browsable(True)> _
    <CategoryAttribute("ACT!")> Public Property Tooltip() As String
        Get
            Return _tooltip
        End Get
        Set(ByVal value As String)

            _tooltip = value
        End Set
    End Property


    Private _ACTisRemovable As Boolean = True
    <Browsable(False)> _
    <TypeConverter(GetType(DesignerTypeConverter))> _
    <Description("Can the end-user remove this control from the form.")> _
    <Category("ACT!")> _
    <DefaultValue(True)> _
    Public Property ACTisRemovable() As String
        Get
            ' Text over a Boolean: the getter gives "True" or "False", and the setter takes
            ' anything CBool accepts and throws InvalidCastException for other text.
            Return CStr(_ACTisRemovable)
        End Get
        Set(ByVal value As String)
            _ACTisRemovable = CBool(value)
        End Set
    End Property

    Private _ACTFieldType As Act.Framework.Database.FieldDataType
    <Browsable(False)> _
    Public ReadOnly Property ACTFieldType() As FieldDataType
        Get
            Return CType(1, FieldDataType)
        End Get
    End Property


    Private _ACTSecurity As String = String.Empty
    <Browsable(True)> _
    <Category("ACT!")> _
    <Description("The users and/or teams which have privileges to this feild")> _
    <Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor))> _
    Public Property ACTSecurity() As String
        Get
            Return Me._ACTSecurity
        End Get
        Set(ByVal value As String)

            Me._ACTSecurity = value
        End Set
    End Property

    <Category("ACT!")> <Browsable(True)> <Description("Open the code editor.")> _
    <Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor))> _
   Public Property CodeSnippet() As String
        Get
            Return Me._ACTSecurity
        End Get
        Set(ByVal value As String)

            Me._ACTSecurity = value
        End Set
    End Property


#End Region

#End Region

    ''' <summary>
    ''' Windows Forms button created along with the control; WithEvents lets handlers attach to it
    ''' through Handles clauses.
    ''' </summary>
    Friend WithEvents btn As New Button
    Private imgNotEnabled As Bitmap = Nothing
    Private imgNotVisible As Bitmap = Nothing

    Public Sub New()
        ' Runs after the base constructor, so the link type is File before any property is set.
        LinkType = usrTextBoxLinkedWeb.LinkTypes.File
    End Sub

    Private Sub TextBoxFilePicker_ButtonClick(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ' Using disposes the dialog on every path, including when the handler below logs an
            ' exception.
            Using frmFileOpen As New OpenFileDialog
            If frmFileOpen.ShowDialog = Windows.Forms.DialogResult.OK Then

                'Ask the user if they want to link the file to the activity/contact.
                If ACTAskToLink Then
                    Dim sMessage = "Do you want to attach the shortcut?" & vbCr & vbCr & _
                        "YES = Attaches the shortcut of the file." & vbCr & _
                        "NO = Attaches the entire file."

                    ' Yes is the default button, so pressing Enter chooses a shortcut link.
                    If MessageBox.Show(sMessage, "Attach", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                        isLinked = True
                    Else
                        isLinked = False
                    End If


                End If

            End If
            End Using

        Catch ex As Exception
            ' Failures are logged under the handler's name and are not rethrown.
            Gallanex.Common.Utilities.LogError.Write(ex, "TextBoxFilePicker_ButtonClick")

        End Try

    End Sub

    ''' <summary>
    ''' Draws each badge with its bottom-right corner on the clip rectangle's corner, driven by the
    ''' isEnabled and isVisible flags.
    ''' </summary>
    Protected Sub MyPaint(ByVal sender As Object, ByVal e As Windows.Forms.PaintEventArgs)

        'Decorates the not enabled image 
        If Not isEnabled Then
            e.Graphics.DrawImage(imgNotEnabled, e.ClipRectangle.Width - imgNotEnabled.Width, e.ClipRectangle.Height - imgNotEnabled.Height)
        End If

        If Not isVisible Then
            e.Graphics.DrawImage(imgNotVisible, e.ClipRectangle.Width - imgNotVisible.Width, e.ClipRectangle.Height - imgNotVisible.Height)
        End If

    End Sub
End Class
End Namespace
