' A text-box web control, built on usrTextBoxLinkedWeb, set up for linking to a file and holding
' ACT! binding settings. The constructor sets LinkType to LinkTypes.File after the base
' constructor has run. The properties store the designer settings for field, security, code
' snippet and link state. The click handler shows an open-file dialog and, when ACTAskToLink is
' on, asks whether to attach a shortcut or the whole file. The answer is recorded in isLinked.
Imports System.Windows.Forms

Imports Act.Framework
Imports Act.Framework.Database
Imports Gallanex.Common.Classes.CustomControls
Imports Act.Framework.CustomEntities
Imports Gallanex.Common.Classes.CustomControlsWeb
Imports Gallanex.Common.Enums
Imports Act.Framework.Extensions
Imports Act.Framework.Actions
Imports System.Drawing
Imports System.ComponentModel
Imports Gallanex.Common
Imports Gallanex.Common.Utilities

Namespace CustomControlsWeb
    <ToolboxBitmap(GetType(TextBox))> _
Public Class FilePickerGallanex
        Inherits usrTextBoxLinkedWeb

#Region " Variables Properties and Control Creation "
        Friend WithEvents btn As Button = New Button

        Private _ACTField As String = String.Empty

        Private _ACTBindable As Boolean = True
        Private imgNotEnabled As Bitmap = Nothing
        Private imgNotVisible As Bitmap = Nothing
        Private _isEnabled As Boolean = True
        Private _isVisible As Boolean = True
        Private _isLinked As Boolean = False
        Private _isNew As Boolean = False
        Private _ACTAskToLink As Boolean = False
        Private _tooltip As String = String.Empty
        Private _ACTisRemovable As Boolean = True
        Private _ACTFieldType As FieldDataType
        Private _ACTSecurity As String = String.Empty
        Private _CodeSnippet As String = String.Empty
#End Region
        <Browsable(False)> _
        Public ReadOnly Property ACTFieldType() As FieldDataType
            Get
                ' Fixed at CharacterString; the _ACTFieldType field is never read by this
                ' property.
                Return FieldDataType.CharacterString
            End Get
        End Property


        <Description("Can the end-user remove this control from the form.")> _
        <Browsable(False)> _
        <Category("ACT!")> _
        <TypeConverterAttribute(GetType(CustomControls.DesignerTypeConverter))> _
        <DefaultValue(True)> _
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
        <Description("Set the ACT! field ")> _
        <TypeConverterAttribute(GetType(CustomControls.ACTCustomTableFieldList))> _
        <Category("ACT!")> _
        <Browsable(True)> _
        Public Property ACTField() As String
            Get
                Return _ACTField
            End Get
            Set(ByVal Value As String)
                _ACTField = Value
            End Set
        End Property

        <Category("ACT!")> _
        <Description("The users and/or teams which have privileges to this feild")> _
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

        <Browsable(True)> _
        <Category("ACT!")> _
        <Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor))> _
        <Description("Open the code editor.")> _
        Public Property CodeSnippet() As String
            Get
                Return _CodeSnippet
            End Get
            Set(ByVal Value As String)
                _CodeSnippet = Value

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
                ' A constant that names the inherited Text property, unlike the drop-down list,
                ' which names Value.
                Return "Text"
            End Get
        End Property

        <Browsable(False)> _
        Public Property isEnabled() As Boolean
            Get
                Return _isEnabled
            End Get
            Set(ByVal Value As Boolean)
            End Set
        End Property

        <Browsable(False)> _
        Public Property isVisible() As Boolean
            Get
                Return _isVisible
            End Get
            Set(ByVal Value As Boolean)
                _isVisible = Value
            End Set
        End Property

        <Browsable(False)> _
        Public Property isLinked() As Boolean
            Get
                Return _isLinked
            End Get
            Set(ByVal Value As Boolean)
                _isLinked = Value
            End Set
        End Property

        <Browsable(False)> _
        Public Property isNew() As Boolean
            Get
                Return _isNew
            End Get
            Set(ByVal Value As Boolean)
                _isNew = Value
            End Set
        End Property

        ''' <summary>
        ''' When True, the click handler asks how to attach the chosen file; when False, isLinked
        ''' keeps whatever value it already had.
        ''' </summary>
        <Browsable(True)> _
        Public Property ACTAskToLink() As Boolean
            Get
                Return _ACTAskToLink
            End Get
            Set(ByVal Value As Boolean)
                _ACTAskToLink = Value
            End Set
        End Property

        <Browsable(True)> _
        <Category("ACT!")> _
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
            ' Runs after the base constructor, so every new picker starts with the File link type.
            LinkType = LinkTypes.File

        End Sub


        ''' <summary>
        ''' Shows an open-file dialog and, after OK, may ask how to attach the file. Any exception,
        ''' including one raised while showing either dialog, is logged under
        ''' "TextBoxFilePicker_ButtonClick" and not rethrown.
        ''' </summary>
        Private Sub TextBoxFilePicker_ButtonClick(ByVal sender As Object, ByVal e As System.EventArgs)
            Try

                ' Using disposes the dialog on every path, including when an exception leaves the
                ' block.
                Using dialog As New OpenFileDialog
                If dialog.ShowDialog() = DialogResult.OK Then
                    ' A cancelled file dialog skips the question entirely, and without
                    ' ACTAskToLink no question is asked, so isLinked stays unchanged in both
                    ' cases.
                    If ACTAskToLink = True Then
                        Dim messageString As String = "Do you want to attach the shortcut?" & vbCr & vbCr & "YES = Attaches the shortcut of the file." & vbCr & "NO = Attaches the entire file."
                        ' Button1 is Yes, so pressing Enter picks the shortcut; with only Yes and
                        ' No offered, the result is always one of the two.
                        Dim result As Windows.Forms.DialogResult = MessageBox.Show(messageString, "Attach", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                        ' Yes sets isLinked to True, meaning the shortcut is attached; No sets it
                        ' to False, meaning the whole file.
                        If result = DialogResult.Yes Then
                            Me.isLinked = True
                        Else
                            Me.isLinked = False
                        End If
                    End If

                End If
                End Using
            Catch ex As Exception
                LogError.Write(ex, "TextBoxFilePicker_ButtonClick")
            End Try
        End Sub
    End Class
End Namespace
