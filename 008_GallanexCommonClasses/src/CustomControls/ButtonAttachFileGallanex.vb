' Gives a form a button whose click, at run time only, compiles and runs a VB script held in
' ACTCodeSnippet. The script arrives at CompilerDynamicVB together with the host application, host
' framework, containing form and the current item of EntityBindingSource. The constructor supplies
' a default script that opens the host's attach-file action. Errors are logged rather than shown.
' The remaining properties mostly just keep values for the property grid, so the host objects and
' binding source need to be set before the button is clicked.
Imports System.ComponentModel
Imports Act.Framework.Data.FieldDataType
Imports Act.Framework
Imports Act.UI
Imports Act.UI.Core
Imports Act.Framework.CustomEntities
Imports Act.Framework.Database

Imports System.Windows.Forms
Imports Act.Shared.Collections

Namespace CustomControls
''' <summary>
''' Attach File button.
''' </summary>
''' <remarks></remarks>
<System.Drawing.ToolboxBitmapAttribute(GetType(System.Windows.Forms.Button))> _
Public Class ButtonAttachFileGallanex
    Inherits ButtonGallanex
    Dim _ACTField As String = String.Empty
    Dim _ACTBindable As Boolean = True
    Dim _isEnabled As Boolean = True
    Dim _isVisible As Boolean = True
    Dim _tooltip As String = String.Empty
    Dim _ACTisRemovable As Boolean = True
    Dim _ACTFieldType As Act.Framework.Database.FieldDataType

    Dim _ACTSecurity As String = String.Empty
    Dim _CodeSnippet As String = String.Empty
    Dim _AddressFields As String = String.Empty
    ''' <summary>
    ''' The class never assigns these itself; both have to be set from outside before a click, since
    ''' Button_Click hands them to the compiler.
    ''' </summary>
    Dim _HostApplication As ActApplication
    Dim _HostFramework As ActFramework
#Region "Properties"

    ''' <summary>
    ''' Gets or sets the framework object.
    ''' </summary>
    ''' <value>The framework instance.</value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <Browsable(False)> _
    Public Property HostFramework() As ActFramework
        Get
            Return _HostFramework
        End Get
        Set(ByVal value As ActFramework)
            _HostFramework = value
        End Set
    End Property
    ''' <summary>
    ''' Gets or sets the application instance.
    ''' </summary>
    ''' <value>The application instance.</value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property HostApplication() As ActApplication
        Get

            Return _HostApplication
        End Get
        Set(ByVal value As ActApplication)
            _HostApplication = value

        End Set
    End Property
    ''' <summary>
    ''' The property stores the chosen name only; the ACTCustomTableFieldList converter supplies the
    ''' choices shown in the property grid.
    ''' </summary>
    <Category("ACT!"), TypeConverter(GetType(ACTCustomTableFieldList)), Description("Set the ACT! field "), Browsable(True)> _
Public Property ACTField() As String

        Get
            Return _ACTField

        End Get
        Set(ByVal Value As String)
            _ACTField = Value

        End Set

    End Property

    ''' <summary>
    ''' Edited through myFormPropertyEditor in the property grid and otherwise only kept.
    ''' </summary>
    <Description("The users and/or teams which have privileges to this feild"), Category("ACT!"), Browsable(True), Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(Drawing.Design.UITypeEditor))> _
Public Property ACTSecurity() As String

        Get

            Return _ACTSecurity

        End Get
        Set(ByVal Value As String)
            _ACTSecurity = value

        End Set

    End Property
    ''' <summary>
    ''' The script text run on click. Starts with the default from the constructor; a Nothing value
    ''' makes ToString fail in Button_Click, which the Catch there logs.
    ''' </summary>
    <Category("Custom"), Browsable(True), Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(Drawing.Design.UITypeEditor)), Description("Open the code editor.")> _
Public Property ACTCodeSnippet() As String

        Get
            Return _CodeSnippet

        End Get
        Set(ByVal Value As String)
            _CodeSnippet = Value

        End Set

    End Property
    ''' <summary>
    ''' Addresses to map
    ''' </summary>
    ''' <remarks></remarks>
    <Description("Address fields to map."), Category("Custom"), Browsable(True), Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(Drawing.Design.UITypeEditor))> _
  Public Property ACTAddressFields() As String

        Get
            Return _AddressFields

        End Get
        Set(ByVal Value As String)
            _AddressFields = Value

        End Set

    End Property
    ''' <summary>
    ''' The getter returns False no matter what was set; the setter writes only to _ACTBindable.
    ''' </summary>
    <Description("Is this Bindable "), Browsable(False)> _
Public Overloads Property ACTBindable() As Boolean

        Get
            Return False

        End Get
        Set(ByVal Value As Boolean)
            _ACTBindable = Value

        End Set

    End Property
    ''' <summary>
    ''' Fixed answer: the string Text, returned as Object.
    ''' </summary>
    <Browsable(False)> _
    Public ReadOnly Property ACTPropertyName() As Object
        Get
            Return "Text"
        End Get
    End Property

    ''' <summary>
    ''' Only the colors change; the base Enabled stays as it was, so clicks still run the script.
    ''' False takes the parent's BackColor and throws if there is no parent yet; True sets white.
    ''' Invalidate forces a repaint.
    ''' </summary>
    <Browsable(False)> _
    Public Property isEnabled() As Boolean
        Get
            Return _isEnabled
        End Get
        Set(ByVal value As Boolean)
            _isEnabled = value
            If value = False Then

                Me.BackColor = Me.Parent.BackColor
            Else

                Me.BackColor = Color.White

            End If
            Invalidate()
        End Set
    End Property
    ''' <summary>
    ''' Stores the flag and repaints; the base Visible property is not touched.
    ''' </summary>
    <Browsable(False)> _
    Public Property isVisible() As Boolean
        Get
            Return _isVisible
        End Get
        Set(ByVal value As Boolean)

            _isVisible = value

            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Has its own backing field and hides ButtonGallanex.Tooltip, so a reference typed as
    ''' ButtonGallanex sees the base class value, not this one.
    ''' </summary>
    <Browsable(True)> _
  Public Property Tooltip() As String
        Get
            Return _tooltip
        End Get
        Set(ByVal value As String)
            _tooltip = value
            Invalidate()
        End Set
    End Property

#End Region
    ''' <summary>
    ''' DialogResult None keeps a click from closing a modally shown form. Text starts as Create
    ''' History; the base ButtonText getter rewrites a Text starting with ButtonAttachFileGallanex
    ''' to Attach File.
    ''' </summary>
    Public Sub New()
        UseVisualStyleBackColor = True

        DialogResult = System.Windows.Forms.DialogResult.None
        Me.Text = "Create History"

        Me.Width = 140
        Me.Height = 30

        ' The default script, joined with vbCr, calls AttachFile on HostApplication's
        ' UIHistoryManager.
        ACTCodeSnippet = "'--------------------------------------------------" & vbCr & _
                "' Attach a file" & vbCr & _
                "'--------------------------------------------------" & vbCr & _
                " HostApplication.UIHistoryManager.AttachFile()"

    End Sub

    Private Sub Me_Changed() Handles Me.TextChanged
        Try

        Catch ex As System.Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Does nothing in the designer, so placing or clicking the button while designing a form never
    ''' runs the script.
    ''' </summary>
    Private Sub Button_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Click
        If Me.DesignMode = False Then
            Try


                ' Built fresh per click, so the latest host objects, form and script are used each
                ' time.
                Dim cdc As New Gallanex.Common.Utilities.CompilerDynamicVB(Me.HostApplication, Me.HostFramework, Me.FindForm)
                ' Passes VB as the language and the binding source's current item. An unset
                ' EntityBindingSource makes this line throw, which is caught below.
                cdc.CompileAndRunCode("VB", Me.ACTCodeSnippet.ToString, Me.FindForm, EntityBindingSource.Current)
            Catch ex As Exception
                ' Any failure while compiling or running is written under RunCode and swallowed,
                ' so the form remains usable.
                Gallanex.Common.Utilities.LogError.Write(ex, "RunCode")
            End Try

        End If

    End Sub
#Region "Entity stuff"
    ''' <summary>
    ''' The active entity
    ''' </summary>
    ''' <remarks></remarks>
    <TypeConverter(GetType(ACTTableTypeConverterWithEntity)), Browsable(True), Category("ACT!")> _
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
    ''' <summary>
    ''' Must be assigned before use; Button_Click passes its Current item on to the compiled script.
    ''' </summary>
    <Browsable(False)> _
    Public Property EntityBindingSource() As System.Windows.Forms.BindingSource
        Get
            Return _EntityBindingSource
        End Get
        Set(ByVal value As System.Windows.Forms.BindingSource)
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
    ''' Goes straight to EntityDescriptor, so reading it before a descriptor is set throws
    ''' NullReferenceException.
    ''' </summary>
    <Browsable(False)> _
    Public ReadOnly Property EntityDisplayName() As String
        Get
            Return EntityDescriptor.DisplayName
        End Get
    End Property
    <Browsable(False)> _
    Public Property EntityIcon() As System.Drawing.Icon
        Get
            Return _EntityIcon
        End Get
        Set(ByVal Value As System.Drawing.Icon)
            _EntityIcon = Value

        End Set
    End Property
    <Browsable(False)> _
  Public Property EntityBitMap() As System.Drawing.Bitmap
        Get
            Return _EntityBitMap
        End Get
        Set(ByVal value As System.Drawing.Bitmap)
            _EntityBitMap = value
        End Set
    End Property
    ''' <summary>
    ''' Not filled in by this class; each stays Nothing, or empty for the name, until assigned
    ''' through its property.
    ''' </summary>
    Dim _EntityName As String = String.Empty
    Dim _EntityDescriptor As CustomEntityDescriptor
    Dim _EntityBindingSource As System.Windows.Forms.BindingSource
    Dim _EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
    Dim _EntityList As CustomEntityList(Of CustomSubEntityGallanex)

    Dim _EntityIcon As Drawing.Icon
    Dim _EntityBitMap As Drawing.Bitmap
#End Region
    Dim imgNotEnabled As System.Drawing.Bitmap = Nothing
    Dim imgNotVisible As System.Drawing.Bitmap = Nothing
End Class
End Namespace
