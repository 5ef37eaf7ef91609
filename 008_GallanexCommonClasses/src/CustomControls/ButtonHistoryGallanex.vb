' Sets up the click-to-run button so that, unchanged, it runs a snippet calling
' HostApplication.UIHistoryManager.RecordHistory(), stored in ACTCodeSnippet by the constructor.
' The class declares its own host, field, snippet, display and entity members over ButtonGallanex,
' plus an ACTAddressFields string edited through the same form editor as the snippet. A click
' outside the designer hands the host application, framework, owning form, snippet text and
' current binding item to CompilerDynamicVB and logs any exception under "RunCode". A Friend class
' of the same name outside the namespace is a bare Component that only creates and disposes a
' components container.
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
<ToolboxBitmap(GetType(System.Windows.Forms.Button))> _
Public Class ButtonHistoryGallanex
    Inherits ButtonGallanex

    ''' <summary>
    ''' The implicit base call and the field initializers below run before this body, so
    ''' _CodeSnippet starts as String.Empty and the assignment to ACTCodeSnippet at the end is the
    ''' value that remains.
    ''' </summary>
    Public Sub New()

        Me.UseVisualStyleBackColor = True
        Me.DialogResult = Windows.Forms.DialogResult.None
        Me.Text = "Create History"
        Me.Width = 140
        Me.Height = 30

        ' The four lines are joined with vbCr; the first three are VB comment lines, so the only
        ' statement in the snippet is the RecordHistory call on HostApplication.UIHistoryManager.
        ACTCodeSnippet = "'--------------------------------------------------" & vbCr & _
        "' Create a new history" & vbCr & _
        "'--------------------------------------------------" & vbCr & _
        "HostApplication.UIHistoryManager.RecordHistory()"
    End Sub

#Region "Private Members"

    ''' <summary>
    ''' Being private, these fields are distinct from any base-class fields of the same names; each
    ''' value lives only in this class.
    ''' </summary>
    Private _ACTField As String = String.Empty
    Private _ACTBindable As Boolean = True
    Private _isEnabled As Boolean = True
    Private _isVisible As Boolean = True
    Private _tooltip As String = String.Empty
    Private _ACTisRemovable As Boolean = True
    Private _ACTFieldType As FieldDataType
    Private _ACTSecurity As String = String.Empty
    Private _CodeSnippet As String = String.Empty
    ''' <summary>
    ''' Backing store for ACTAddressFields; nothing else in this class reads it.
    ''' </summary>
    Private _AddressFields As String = String.Empty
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
    ''' Hidden from the property grid; only code can assign it.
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
    Public Property HostApplication As ActApplication
        Get
            Return Me._HostApplication
        End Get
        Set(value As ActApplication)
            Me._HostApplication = value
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
        Set(ByVal value As String)
            _ACTField = value
        End Set
    End Property

    <Browsable(True)> _
    <Description("The users and/or teams which have privileges to this feild")> _
    <Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(UITypeEditor))> _
    <Category("ACT!")> _
    Public Property ACTSecurity() As String
        Get
            Return _ACTSecurity
        End Get
        Set(ByVal value As String)
            _ACTSecurity = value
        End Set
    End Property

    ''' <summary>
    ''' Edited through myFormPropertyEditor in the property grid; the constructor fills it with the
    ''' history snippet, and the click reads it verbatim.
    ''' </summary>
    <Description("Open the code editor.")> _
    <Browsable(True)> _
    <Category("Custom")> _
    <Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(UITypeEditor))> _
    Public Property ACTCodeSnippet() As String
        Get
            Return _CodeSnippet
        End Get
        Set(ByVal value As String)
            _CodeSnippet = value
        End Set
    End Property

    ''' <summary>
    ''' With no access modifier a VB property is Public; the value is only stored here and edited
    ''' through the same form editor as the snippet.
    ''' </summary>
    <Category("Custom")> _
    <Browsable(True)> _
    <Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(UITypeEditor))> _
    <Description("Address fields to map.")> Property ACTAddressFields As String
        Get
            Return Me._AddressFields
        End Get
        Set(value As String)
            Me._AddressFields = value
        End Set
    End Property

    ''' <summary>
    ''' The getter always returns False, ignoring what the setter stored.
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

    <Browsable(False)> _
    Public ReadOnly Property ACTPropertyName() As Object
        Get
            Return "Text"
        End Get
    End Property

    ''' <summary>
    ''' Setting False copies Parent.BackColor without a check, so the button must already have a
    ''' Parent or the setter throws NullReferenceException. Only colours change: Control.Enabled
    ''' stays as it is and the click does not consult this flag.
    ''' </summary>
    <Browsable(False)> _
    Public Property isEnabled() As Boolean
        Get
            Return _isEnabled
        End Get
        Set(ByVal value As Boolean)
            _isEnabled = value
            If Not value Then
                Me.BackColor = Me.Parent.BackColor
            Else
                Me.BackColor = Color.White
            End If
            Me.Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Stores the flag and repaints; Control.Visible is unchanged.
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

    Private Sub Me_Changed() Handles Me.TextChanged
        Try

        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Runs only outside the designer: each click builds a new CompilerDynamicVB from the host
    ''' objects and owning form and runs the snippet against EntityBindingSource.Current.
    ''' </summary>
    Private Sub Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Click
        If Not Me.DesignMode Then
            Try
                Dim vb = New Gallanex.Common.Utilities.CompilerDynamicVB(Me.HostApplication, Me.HostFramework, Me.FindForm)
                ' An unassigned EntityBindingSource makes the Current read throw; that exception,
                ' like any escaping CompileAndRunCode, is logged and the snippet does not run.
                vb.CompileAndRunCode("VB", Me.ACTCodeSnippet.ToString(), Me.FindForm, EntityBindingSource.Current)
            Catch ex As Exception
                Utilities.LogError.Write(ex, "RunCode")
            End Try
        End If
    End Sub

#Region "Entity"

    ''' <summary>
    ''' Stores the name only; EntityDescriptor is not derived from it.
    ''' </summary>
    <Category("ACT!")> _
    <TypeConverter(GetType(ACTTableTypeConverterWithEntity))> _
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

    <Browsable(False)> _
    Public ReadOnly Property EntityDisplayName() As String
        Get
            ' Throws while EntityDescriptor is Nothing, since DisplayName is read without a check.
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

''' <summary>
''' Sits outside the CustomControls namespace, so it does not clash with the button class of the
''' same name; it is a plain Component whose only state is the components container.
''' </summary>
Friend Class ButtonHistoryGallanex
    Inherits System.ComponentModel.Component

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New(ByVal container As System.ComponentModel.IContainer)
        MyClass.New()

        If (container IsNot Nothing) Then
            container.Add(Me)
        End If
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()

        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    ''' <summary>
    ''' Created by InitializeComponent and owned by this component, which disposes it.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
    End Sub

End Class
