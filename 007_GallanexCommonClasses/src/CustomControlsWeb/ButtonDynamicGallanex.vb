' Defines a designer-facing button that stores a field name, a security string, a VB.NET code
' snippet and a set of custom-entity objects as properties. The settings shown in the designer use
' type converters and a UI type editor, so the property grid offers lists or an editor form. The
' host and entity objects are hidden from the grid and must be assigned by the caller in code.
' Most properties only store and return their backing field. The exceptions are isEnabled, which
' also sets the background; Tooltip, which forwards to the base class; and EntityDisplayName,
' which needs EntityDescriptor set first. Clicks outside design mode go through a handler that
' logs any exception instead of passing it on.
Imports System.Windows.Forms
Imports Act.Framework.Database
Imports Act.Framework.CustomEntities
Imports Act.UI
Imports Act.Framework
Imports System.Web
Imports System.ComponentModel
Imports Gallanex.Common.Classes.CustomControls
Imports Gallanex.Common.Utilities


Namespace CustomControlsWeb
    ''' <summary>
    ''' Designer button that holds a VB.NET code snippet plus field, security and entity settings.
    ''' The host objects stay Nothing until a caller assigns them.
    ''' </summary>
    <System.Drawing.ToolboxBitmap(GetType(System.Windows.Forms.TextBox))> _
Public Class ButtonDynamicGallanex
        Inherits ButtonGallanex

        ''' <summary>
        ''' Holds the field name picked in the designer through the ACTCustomTableFieldList
        ''' converter on ACTField, and stays empty until one is chosen.
        ''' </summary>
        Private _ACTField As String = String.Empty
        Private _ACTBindable As Boolean = True
        ''' <summary>
        ''' Starts True. isEnabled keeps this flag apart from Control.Enabled, so marking the button
        ''' not enabled leaves it clickable unless Enabled itself is changed.
        ''' </summary>
        Private _isEnabled As Boolean = True
        Private _isVisible As Boolean = True

        Private _ACTisRemovable As Boolean = True
        Private _ACTFieldType As FieldDataType


        ''' <summary>
        ''' Starts empty and changes only through the ACTSecurity setter.
        ''' </summary>
        Private _ACTSecurity As String = String.Empty
        ''' <summary>
        ''' The default snippet is only VB.NET source text. Nothing in this class compiles it.
        ''' </summary>
        Private _CodeSnippet As String = "Return MessageBox.Show(""Run any VB.NET code using this button. Please see the ACTCodeSnippet property in the form designer."", ""Hello World"",MessageBoxButtons.OK,MessageBoxIcon.Asterisk )"

        Private _HostApplication As ActApplication
        Private _HostFramework As ActFramework
        Private imgNotEnabled As Bitmap = Nothing
        Private imgNotVisible As Bitmap = Nothing

        ''' <summary>
        ''' Hidden from the property grid, so the designer neither shows nor edits it.
        ''' HostApplication below has no Browsable attribute and so is listed by default.
        ''' </summary>
        <Browsable(False)> _
        Public Property HostFramework() As ActFramework
            Get
                Return _HostFramework
            End Get
            Set(ByVal Value As ActFramework)
                _HostFramework = Value
            End Set
        End Property

        Public Property HostApplication() As ActApplication
            Get

                Return _HostApplication
            End Get
            Set(ByVal Value As ActApplication)
                _HostApplication = Value
            End Set
        End Property


        ''' <summary>
        ''' The converter supplies the drop-down of field names in the grid. The setter itself
        ''' stores any string without checking it against that list.
        ''' </summary>
        <System.ComponentModel.Browsable(True)> _
        <System.ComponentModel.TypeConverter(GetType(CustomControls.ACTCustomTableFieldList))> _
        <Description("Set the ACT! field ")> _
        <Category("ACT!")> _
        Public Property ACTField() As String
            Get
                Return _ACTField
            End Get
            Set(ByVal Value As String)
                _ACTField = Value
            End Set
        End Property

        ''' <summary>
        ''' Uses the same UI type editor as ACTCodeSnippet, so the grid opens the same editor form
        ''' for both. The text the editor returns is stored unparsed.
        ''' </summary>
        <Description("The users and/or teams which have privileges to this feild")> _
        <Category("ACT!")> _
        <System.ComponentModel.Browsable(True)> _
        <System.ComponentModel.Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor))> _
       Public Property ACTSecurity() As String
            Get
                Return _ACTSecurity
            End Get
            Set(ByVal Value As String)
                _ACTSecurity = Value
            End Set
        End Property

        ''' <summary>
        ''' The grid shows the default snippet until the editor or code assigns new text, and any
        ''' string, including an empty one, is stored as given.
        ''' </summary>
        <Description("Open the code editor.")> _
        <System.ComponentModel.Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor))> _
        <System.ComponentModel.Browsable(True)> _
        <Category("ACT!")> _
        Public Property ACTCodeSnippet() As String
            Get
                Return _CodeSnippet
            End Get
            Set(ByVal Value As String)
                _CodeSnippet = Value
            End Set
        End Property

        <Description("Is this Bindable ")> _
        <System.ComponentModel.Browsable(False)> _
        <Category("ACT!")> _
        Public Property ACTBindable() As Boolean
            Get
                ' Always False. The assigned value is stored in _ACTBindable, which this class
                ' never reads.
                Return False
            End Get
            Set(ByVal Value As Boolean)
                _ACTBindable = Value
            End Set
        End Property

        <Browsable(False)> _
          Public ReadOnly Property ACTPropertyName() As Object
            Get

                ' Always names Text as the bound property.
                Return "Text"


            End Get
        End Property

        ''' <summary>
        ''' Example: setting True turns the background white, and a later False keeps it white while
        ''' the getter returns False.
        ''' </summary>
        <Browsable(False)> _
      Public Property isEnabled() As Boolean
            Get
                Return _isEnabled
            End Get
            Set(ByVal Value As Boolean)
                _isEnabled = Value
                ' Enabling sets a white background. Disabling leaves the background as it was.
                If Value = True Then
                    Me.BackColor = Color.White
                End If
            End Set
        End Property


        <Browsable(False)> _
       Public Property isVisible() As Boolean
            Get
                Return _isVisible
            End Get
            Set(ByVal Value As Boolean)
                ' Stored only. The control's Visible property is not changed.
                _isVisible = Value
            End Set
        End Property

        <Browsable(True)> _
          Public Property Tooltip() As String
            Get
                ' This hides ButtonGallanex.Tooltip and passes through to it, so a value written
                ' through a ButtonGallanex reference is seen here as well.
                Return MyBase.Tooltip
            End Get
            Set(ByVal Value As String)
                MyBase.Tooltip = Value
            End Set
        End Property

        Public Sub New()
            ' The button is 140 by 30 pixels, wider than the OK and Cancel buttons.
            Me.Text = "Dynamic Code"

            Me.Width = 140
            Me.Height = 30
        End Sub


        ''' <summary>
        ''' Handles this control's own Click events. DesignMode is True only once the control is
        ''' sited in a designer, so an unsited instance created in code takes the run path.
        ''' </summary>
        Private Sub Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Click

            ' Skipped in design mode.
            If Me.DesignMode = False Then

                Try

                Catch ex As Exception
                    ' Errors are logged under "RunCode" and not rethrown, so the click does not
                    ' fail the request.
                    LogError.Write(ex, "RunCode")
                End Try

            End If
        End Sub

        Private _EntityName As String = String.Empty

        ''' <summary>
        ''' The converter lists table names for the grid. The other entity properties below must
        ''' still be assigned on their own.
        ''' </summary>
        <System.ComponentModel.Browsable(True)> _
         <System.ComponentModel.TypeConverter(GetType(CustomControls.ACTTableTypeConverterWithEntity))> _
               <Category("ACT!")> _
         Public Property EntityName() As String
            Get
                Return _EntityName
            End Get
            Set(ByVal Value As String)
                ' Stored only. EntityDescriptor is not looked up from this name.
                _EntityName = Value


            End Set
        End Property

        ''' <summary>
        ''' Shown in the grid but given no converter or editor. EntityDisplayName reads it directly,
        ''' so it must be assigned before that property is read.
        ''' </summary>
        Private _EntityDescriptor As CustomEntityDescriptor
        <System.ComponentModel.Browsable(True)> _
         Public Property EntityDescriptor() As CustomEntityDescriptor
            Get
                Return _EntityDescriptor
            End Get
            Set(ByVal Value As CustomEntityDescriptor)
                _EntityDescriptor = Value
            End Set
        End Property

        ''' <summary>
        ''' EntityManager, EntityBindingSource and EntityList are independent references, and
        ''' assigning one does not bind or update the others.
        ''' </summary>
        Private _EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
        <System.ComponentModel.Browsable(False)> _
        Public Property EntityManager() As CustomSubEntityManager(Of CustomSubEntityGallanex)
            Get
                Return _EntityManager
            End Get
            Set(ByVal Value As CustomSubEntityManager(Of CustomSubEntityGallanex))
                _EntityManager = Value
            End Set
        End Property

        Private _EntityBindingSource As BindingSource
       <System.ComponentModel.Browsable(False)> _
        Public Property EntityBindingSource() As BindingSource
            Get
                Return _EntityBindingSource
            End Get
            Set(ByVal Value As BindingSource)
                _EntityBindingSource = Value
            End Set
        End Property

        Private _EntityList As CustomEntityList(Of CustomSubEntityGallanex)
         <System.ComponentModel.Browsable(False)> _
        Public Property EntityList() As CustomEntityList(Of CustomSubEntityGallanex)
            Get
                Return _EntityList
            End Get
            Set(ByVal Value As CustomEntityList(Of CustomSubEntityGallanex))
                _EntityList = Value
            End Set
        End Property


        <System.ComponentModel.Browsable(False)> _
      Public ReadOnly Property EntityDisplayName() As String
            Get
                ' Reading this before EntityDescriptor is assigned throws NullReferenceException.
                Return EntityDescriptor.DisplayName
            End Get
        End Property

        ''' <summary>
        ''' The icon and bitmap setters keep the reference the caller passed, so the caller keeps
        ''' control of the object's lifetime.
        ''' </summary>
        Private _EntityIcon As Icon
         <System.ComponentModel.Browsable(False)> _
           Public Property EntityIcon() As Icon
            Get
                Return _EntityIcon
            End Get
            Set(ByVal Value As Icon)
                _EntityIcon = Value
            End Set
        End Property

        Private _EntityBitMap As Bitmap
         <System.ComponentModel.Browsable(False)> _
        Public Property EntityBitMap() As Bitmap
            Get
                Return _EntityBitMap
            End Get
            Set(ByVal Value As Bitmap)
                _EntityBitMap = Value
            End Set
        End Property


    End Class

End Namespace
