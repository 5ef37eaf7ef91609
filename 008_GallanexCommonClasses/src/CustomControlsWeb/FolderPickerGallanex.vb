' A text-box web control, built on usrTextBoxLinkedWeb, set up for linking to a folder, with
' designer settings for the bound ACT! field, security, visibility and tooltip. The constructor
' sets LinkType to LinkTypes.Folder after the base constructor has run. The click handler shows a
' folder browser dialog inside a Using block and logs any exception rather than passing it on.
Imports System.Windows.Forms

Imports Act.Framework
Imports Act.Framework.Database
Imports Gallanex.Common.Classes.CustomControls
Imports Act.Framework.CustomEntities
Imports Gallanex.Common.Enums
Imports System.Drawing
Imports System.ComponentModel
Imports Gallanex.Common.Utilities

Namespace CustomControlsWeb
    <ToolboxBitmap(GetType(TextBox))> _
Public Class FolderPickerGallanex
        Inherits usrTextBoxLinkedWeb

#Region " Variables Properties and Control Creation "
        Friend WithEvents btn As Button = New Button

        Private _ACTField As String = String.Empty

        Private _ACTBindable As Boolean = True
        Private imgNotEnabled As Bitmap = Nothing
        Private imgNotVisible As Bitmap = Nothing
        Private _isEnabled As Boolean = True
        Private _isVisible As Boolean = True
        Private _tooltip As String = String.Empty
        Private _ACTisRemovable As Boolean = True
        Private _ACTFieldType As FieldDataType
        Private _ACTSecurity As String = String.Empty
#End Region
        <Browsable(False)> _
        Public ReadOnly Property ACTFieldType() As FieldDataType
            Get
                ' Fixed at CharacterString; the _ACTFieldType field is never read by this
                ' property.
                Return FieldDataType.CharacterString
            End Get
        End Property


        <TypeConverterAttribute(GetType(CustomControls.DesignerTypeConverter))> _
        <Browsable(False)> _
        <Category("ACT!")> _
        <DefaultValue(True)> _
        <Description("Can the end-user remove this control from the form.")> _
        Public Property ACTisRemovable() As String
            Get
                Return _ACTisRemovable
            End Get
            Set(ByVal Value As String)
                _ACTisRemovable = Value
            End Set
        End Property

        '''<summary>
        '''Set the ACT! field
        '''</summary>
        <Category("ACT!")> _
        <Browsable(True)> _
        <Description("Set the ACT! field ")> _
        <TypeConverterAttribute(GetType(CustomControls.ACTCustomTableFieldList))> _
        Public Property ACTField() As String
            Get
                Return _ACTField
            End Get
            Set(ByVal Value As String)
                _ACTField = Value
            End Set
        End Property

        <Description("The users and/or teams which have privileges to this feild")> _
        <Category("ACT!")> _
        <Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor))> _
        <Browsable(True)> _
        Public Property ACTSecurity() As String
            Get
                Return _ACTSecurity
            End Get
            Set(ByVal Value As String)
                _ACTSecurity = Value

            End Set
        End Property

        '''<summary>
        '''Is this Bindable 
        '''</summary>
        <Description("Is this Bindable ")> _
        <Browsable(False)> _
        <Category("ACT!")> _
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
                ' A constant that names the inherited Text property as the property tied to the
                ' field.
                Return "Text"
            End Get
        End Property

        <Browsable(False)> _
        Public Property isEnabled() As Boolean
            Get
                Return _isEnabled
            End Get
            Set(ByVal Value As Boolean)
                _isEnabled = Value
            End Set
        End Property

        <Browsable(False)> _
        Public Property isVisible() As Boolean
            Get
                Return _isVisible
            End Get
            Set(ByVal Value As Boolean)
                ' Plain stored flag; nothing in this class reads it back except the getter.
                _isVisible = Value
            End Set
        End Property

        <Category("ACT!")> _
        <Browsable(True)> _
        Public Property Tooltip() As String
            Get
                Return _tooltip
            End Get
            Set(ByVal Value As String)
                _tooltip = Value
            End Set
        End Property

        Public Sub New()
            MyBase.new()
            ' Runs after the base constructor, so every new picker starts with the Folder link
            ' type.
            LinkType = LinkTypes.Folder

        End Sub


        ''' <summary>
        ''' Shows a modal folder browser dialog. Exceptions are logged under
        ''' "TextBoxFolderPicker_ButtonClick" and swallowed.
        ''' </summary>
        Private Sub TextBoxFOlderPicker_ButtonClick(ByVal sender As Object, ByVal e As System.EventArgs)
            Try
                ' Using disposes the dialog whether the user confirms, cancels or an exception
                ' occurs.
                Using dialog As New FolderBrowserDialog
                If dialog.ShowDialog() = DialogResult.OK Then
                End If
                End Using
            Catch ex As Exception
                LogError.Write(ex, "TextBoxFolderPicker_ButtonClick")
            End Try
        End Sub
    End Class
End Namespace
