' A folder-picking form of the linked web text box. Its constructor sets the inherited link type
' to Folder, and its ACT properties store designer settings for the bound field, security, tooltip
' and removability. The button handler shows a folder dialog, and MyPaint stamps badges when
' isEnabled or isVisible is False.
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
Public Class FolderPickerGallanex
    Inherits usrTextBoxLinkedWeb


#Region " Act Control Interface "

#Region " Act Properties "

    Private _ACTField As String = String.Empty
    <CategoryAttribute("ACT!")> <Browsable(True)> <Description("Set the ACT! field ")> <TypeConverter(GetType(ACTCustomTableFieldList))> _
   Public Property ACTField() As String
        Get
            Return _ACTField
        End Get
        Set(ByVal value As String)
            _ACTField = value
        End Set
    End Property

    Private _ACTBindable As Boolean = True
    <CategoryAttribute("ACT!")> <Browsable(False)> <Description("Is this Bindable ")> _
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
            ' Names Text as the property holding the bound value.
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
            ' Storing the flag lets MyPaint draw the not-enabled badge once it is cleared.
            _isEnabled = value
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

    Private _tooltip As String = String.Empty
    <CategoryAttribute("ACT!")> <Browsable(True)> Public Property Tooltip() As String
        Get
            Return _tooltip
        End Get
        Set(ByVal value As String)

            _tooltip = value
        End Set
    End Property


    Private _ACTisRemovable As Boolean = True
    <CategoryAttribute("ACT!")> <Description("Can the end-user remove this control from the form.")> <DefaultValue(True)> <TypeConverter(GetType(DesignerTypeConverter))> <Browsable(False)> Public Property ACTisRemovable() As String
        Get
            Return CStr(_ACTisRemovable)
        End Get
        Set(ByVal value As String)
            ' CBool conversion: "False" clears the flag, and text that CBool cannot convert throws
            ' InvalidCastException.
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
    <Browsable(True)> <CategoryAttribute("ACT!")> <Description("The users and/or teams which have privileges to this feild")> <Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor))> _
   Public Property ACTSecurity() As String
        Get
            Return Me._ACTSecurity
        End Get
        Set(ByVal value As String)

            Me._ACTSecurity = value
        End Set
    End Property
#End Region

#End Region

    Friend WithEvents btn As New Button
    Private imgNotEnabled As Bitmap = Nothing
    Private imgNotVisible As Bitmap = Nothing

    Public Sub New()
        ' Set after the base constructor runs, so the base sees Folder as its link type from the
        ' start.
        LinkType = usrTextBoxLinkedWeb.LinkTypes.Folder
    End Sub

    Private Sub TextBoxFOlderPicker_ButtonClick(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ' Using disposes the dialog on every path, including when the handler below logs a
            ' failure.
            Using FrmFolderPicker As New FolderBrowserDialog
                If FrmFolderPicker.ShowDialog = Windows.Forms.DialogResult.OK Then
                End If
            End Using

        Catch ex As Exception
            ' Errors are logged with this handler's name and swallowed, so the page keeps running.
            Gallanex.Common.Utilities.LogError.Write(ex, "TextBoxFolderPicker_ButtonClick")

        End Try

    End Sub

    Protected Sub MyPaint(ByVal sender As Object, ByVal e As Windows.Forms.PaintEventArgs)

        'Decorates the not enabled image 
        If Not isEnabled Then
            ' The badge sits with its bottom-right corner on the clip rectangle's corner: a 120 by
            ' 24 area and a 16 by 16 image draw at (104, 8).
            e.Graphics.DrawImage(imgNotEnabled, e.ClipRectangle.Width - imgNotEnabled.Width, e.ClipRectangle.Height - imgNotEnabled.Height)
        End If

        If Not isVisible Then
            e.Graphics.DrawImage(imgNotVisible, e.ClipRectangle.Width - imgNotVisible.Width, e.ClipRectangle.Height - imgNotVisible.Height)
        End If

    End Sub
End Class
End Namespace
