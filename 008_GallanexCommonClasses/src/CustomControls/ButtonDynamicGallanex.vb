' Wires a button's Click to CompilerDynamicVB. Outside the designer, each click builds a compiler
' from HostApplication, HostFramework and the owning form, then passes the ACTCodeSnippet text,
' the form again and EntityBindingSource.Current to CompileAndRunCode. The host and binding-source
' properties are plain stores, so the hosting form has to assign them before the first click.
' Designer attributes send the snippet and security text to a form-based editor and let type
' converters serve the field and entity names. The other field, entity and display properties only
' hold what is assigned; the click path does not read them. Any exception from building or running
' the snippet is logged under "RunCode" instead of being raised.
Imports System.Windows.Forms
Imports Act.Framework
Imports Act.Framework.CustomEntities
Imports Act.Framework.SubEntities
Imports Act.Framework.Records
Imports DevExpress.Utils
Imports System.ComponentModel
Imports DevExpress.XtraSpellChecker
Imports System.Drawing
Imports System.Drawing.Design
Imports System.Drawing.Drawing2D
Imports Act.Framework.Database
Imports Act.UI


Namespace CustomControls
''' <summary>
''' Toolbox button that compiles and runs the VB code in ACTCodeSnippet when it is clicked at run
''' time. It keeps its own copies of the host, entity and display properties alongside those of
''' ButtonGallanex.
''' </summary>
<ToolboxBitmap(GetType(System.Windows.Forms.Button))> _
Public Class ButtonDynamicGallanex
    Inherits ButtonGallanex


#Region "Private Members"

    Private _ACTField As String = String.Empty
    Private _ACTBindable As Boolean = True
    Private _isEnabled As Boolean = True
    Private _isVisible As Boolean = True
    Private _tooltip As String = String.Empty
    Private _ACTisRemovable As Boolean = True
    Private _ACTFieldType As FieldDataType
    Private _ACTSecurity As String = String.Empty
    ''' <summary>
    ''' The default is a single Return statement that shows a message box, so a newly dropped button
    ''' runs something visible before its snippet is edited; doubled quotes are VB escapes for quote
    ''' marks inside the literal.
    ''' </summary>
    Private _CodeSnippet As String = "Return MessageBox.Show(""Run any VB.NET code using this button. Please see the ACTCodeSnippet property in the form designer."", ""Hello World"",MessageBoxButtons.OK,MessageBoxIcon.Asterisk )"
    ''' <summary>
    ''' Both host references start as Nothing and are only set through their properties; the click
    ''' passes them on unchanged, so an unassigned host reaches CompilerDynamicVB as Nothing.
    ''' </summary>
    Private _HostApplication As ActApplication
    Private _HostFramework As ActFramework
    Private imgNotEnabled As Bitmap = Nothing
    Private imgNotVisible As Bitmap = Nothing
    Private _EntityName As String = String.Empty
    Private _EntityDescriptor As CustomEntityDescriptor
    Private _EntityBindingSource As BindingSource
    Private _EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
    Private _EntityList As CustomEntityList(Of CustomSubEntityGallanex)
    Private _EntityIcon As Icon
    Private _EntityBitMap As Bitmap

#End Region

#Region "Public Accesors"

    ''' <summary>
    ''' Browsable(False) hides this from the property grid, so it can only be assigned in code.
    ''' </summary>
    <Browsable(False)> _
    Public Property HostFramework As ActFramework
        Get
            Return Me._HostFramework
        End Get
        Set(value As ActFramework)
            Me._HostFramework = value
        End Set
    End Property
    ''' <summary>
    ''' Without a Browsable attribute this one is listed in the property grid, unlike HostFramework.
    ''' </summary>
    Public Property HostApplication As ActApplication
        Get
            Return Me._HostApplication
        End Get
        Set(value As ActApplication)
            Me._HostApplication = value
        End Set
    End Property

    <TypeConverter(GetType(ACTCustomTableFieldList))> _
    <Category("ACT!")> _
    <Browsable(True)> _
    <Description("Set the ACT! field ")> _
    Public Property ACTField() As String
        Get
            Return _ACTField
        End Get
        Set(ByVal value As String)
            _ACTField = value
        End Set
    End Property

    <Category("ACT!")> _
    <Browsable(True)> _
    <Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(UITypeEditor))> _
    <Description("The users and/or teams which have privileges to this feild")> _
    Public Property ACTSecurity() As String
        Get
            Return _ACTSecurity
        End Get
        Set(ByVal value As String)
            _ACTSecurity = value
        End Set
    End Property

    ''' <summary>
    ''' The Editor attribute makes the property grid open myFormPropertyEditor for this value; the
    ''' click reads the stored text verbatim.
    ''' </summary>
    <Browsable(True)> _
    <Category("Custom")> _
    <Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(UITypeEditor))> _
    <Description("Open the code editor.")> _
    Public Property ACTCodeSnippet() As String
        Get
            Return _CodeSnippet
        End Get
        Set(ByVal value As String)
            _CodeSnippet = value
        End Set
    End Property

    ''' <summary>
    ''' The getter returns False whatever the setter stored, so callers always see this button as
    ''' not bindable.
    ''' </summary>
    <Browsable(False)> _
    <Description("Is this Bindable ")> _
    Public Property ACTBindable() As Boolean
        Get
            Return False
        End Get
        Set(ByVal value As Boolean)
            _ACTBindable = value
        End Set
    End Property

    ''' <summary>
    ''' Always the constant "Text", returned as an Object.
    ''' </summary>
    <Browsable(False)> _
    Public ReadOnly Property ACTPropertyName() As Object
        Get
            Return "Text"
        End Get
    End Property

    ''' <summary>
    ''' Changes only the colours and repaints; Control.Enabled is left alone and Button_Click does
    ''' not look at this flag, so clicks still run the snippet.
    ''' </summary>
    <Browsable(False)> _
    Public Property isEnabled() As Boolean
        Get
            Return _isEnabled
        End Get
        Set(ByVal value As Boolean)
            _isEnabled = value
            ' The disabled look copies the parent's back colour, or the inherited default when
            ' there is no Parent yet. The enabled look is always white.
            If Not value Then
                If Me.Parent Is Nothing Then Me.ResetBackColor() Else Me.BackColor = Me.Parent.BackColor
            Else
                Me.BackColor = Color.White
            End If
            Me.Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Stores the flag and repaints; Control.Visible is not changed.
    ''' </summary>
    <Browsable(False)> _
    Public Property isVisible() As Boolean
        Get
            Return _isVisible
        End Get
        Set(ByVal value As Boolean)
            _isVisible = value
            Me.Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Stores the text and repaints; no ToolTip component is attached to the button here.
    ''' </summary>
    <Browsable(True)> _
    Public Property Tooltip() As String
        Get
            Return _tooltip
        End Get
        Set(ByVal value As String)
            _tooltip = value
            Me.Invalidate()
        End Set
    End Property

#End Region

#Region "New Class and Methods"
    ''' <summary>
    ''' DialogResult.None keeps a click from closing a modal parent form, so the form stays open
    ''' while the snippet runs.
    ''' </summary>
    Public Sub New()
        Me.UseVisualStyleBackColor = True
        Me.DialogResult = Windows.Forms.DialogResult.None
        Me.Text = "Dynamic Code"
        Me.Width = 140
        Me.Height = 30
    End Sub

#End Region

    Private Sub Me_Changed() Handles Me.TextChanged
        Try
         
        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' The DesignMode check keeps a click in the form designer from compiling anything; at run time
    ''' a fresh compiler is built on every click.
    ''' </summary>
    Private Sub Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Click
        If Not Me.DesignMode Then
            Try
                Dim vb = New Gallanex.Common.Utilities.CompilerDynamicVB(Me.HostApplication, Me.HostFramework, Me.FindForm)
                ' If EntityBindingSource was never assigned, reading Current throws and the error
                ' is logged without running the snippet; an empty binding source yields a Current
                ' of Nothing, which is passed on as is.
                vb.CompileAndRunCode("VB", Me.ACTCodeSnippet.ToString(), Me.FindForm, EntityBindingSource.Current)
            Catch ex As Exception
                ' Errors are only written to the log, so the user sees no message when the snippet
                ' fails.
                Utilities.LogError.Write(ex, "RunCode")
            End Try
        End If
    End Sub

#Region "Entity"

    ''' <summary>
    ''' Stores only the name; it does not look up or fill EntityDescriptor.
    ''' </summary>
    <TypeConverter(GetType(ACTTableTypeConverterWithEntity))> _
    <Category("ACT!")> _
    <Browsable(True)> _
    Public Property EntityName() As String
        Get
            Return _EntityName
        End Get
        Set(ByVal value As String)
            _EntityName = value
        End Set
    End Property

    <Browsable(True)> _
    Public Property EntityDescriptor() As CustomEntityDescriptor
        Get
            Return _EntityDescriptor
        End Get
        Set(ByVal value As CustomEntityDescriptor)
            _EntityDescriptor = value
        End Set
    End Property

    <Browsable(False)> _
    Public Property EntityManager() As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Get
            Return _EntityManager
        End Get
        Set(ByVal value As CustomSubEntityManager(Of CustomSubEntityGallanex))
            _EntityManager = value
        End Set
    End Property

    <Browsable(False)> _
    Public Property EntityBindingSource() As BindingSource
        Get
            Return _EntityBindingSource
        End Get
        Set(ByVal value As BindingSource)
            _EntityBindingSource = value
        End Set
    End Property

    <Browsable(False)> _
    Public Property EntityList() As CustomEntityList(Of CustomSubEntityGallanex)
        Get
            Return _EntityList
        End Get
        Set(ByVal value As CustomEntityList(Of CustomSubEntityGallanex))
            _EntityList = value
        End Set
    End Property

    ''' <summary>
    ''' Reads EntityDescriptor directly, so this throws while no descriptor has been assigned.
    ''' </summary>
    <Browsable(False)> _
    Public ReadOnly Property EntityDisplayName() As String
        Get
            Return EntityDescriptor.DisplayName
        End Get
    End Property

    <Browsable(False)> _
    Public Property EntityIcon() As Icon
        Get
            Return _EntityIcon
        End Get
        Set(ByVal value As Icon)
            _EntityIcon = value
        End Set
    End Property

    <Browsable(False)> _
    Public Property EntityBitMap() As Bitmap
        Get
            Return _EntityBitMap
        End Get
        Set(ByVal value As Bitmap)
            _EntityBitMap = value
        End Set
    End Property

#End Region

End Class
End Namespace
