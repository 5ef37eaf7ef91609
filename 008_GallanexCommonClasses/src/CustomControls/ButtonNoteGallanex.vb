' Runs a stored VB script when clicked at run time, the same way the map button does. The
' constructor seeds ACTCodeSnippet with a one-line script that calls
' HostApplication.UINoteManager.InsertNote(). Button_Click builds a CompilerDynamicVB from
' HostApplication, HostFramework and the containing form, then runs the script with the binding
' source's current item. Errors in that path are logged under "RunCode" instead of being shown.
' Most other properties only hold designer-set values under the "ACT!" and "Custom" categories.
Imports System.ComponentModel
Imports Act.Framework
Imports Act.Framework.Contacts
Imports Act.UI
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes.CustomControls
Imports System.Windows.Forms
Imports Act.Framework.CustomEntities
Imports System.Xml.Serialization

Namespace CustomControls
    <ToolboxBitmap(GetType(System.Windows.Forms.Button))> _
    Public Class ButtonNoteGallanex

        Inherits ButtonGallanex

#Region "Properties"

        ''' <summary>
        ''' Only HostFramework is hidden from the property grid; HostApplication stays browsable.
        ''' The default script calls into HostApplication, so it must be set before a click.
        ''' </summary>
        <Browsable(False)> _
        Public Property HostFramework As Act.Framework.ActFramework
        Public Property HostApplication As ActApplication

#Region "ACT! Properties"

        Private _ACTField As String = String.Empty
        <Category("ACT!")> _
         <TypeConverter(GetType(ACTCustomTableFieldList))> _
        <Browsable(True)> _
        <Description("Set the ACT! field ")> _
       Public Property ACTField() As String
            Get
                Return _ACTField
            End Get
            Set(ByVal Value As String)
                _ACTField = Value
            End Set
        End Property


        <Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor)), _
        Description("The users and/or teams which have privileges to this feild"), _
        Browsable(True), _
        Category("ACT!")> _
       Public Property ACTSecurity() As String = String.Empty

        ''' <summary>
        ''' Holds the script that Button_Click compiles and runs; a value the designer serializes
        ''' replaces the constructor's default.
        ''' </summary>
        Private _CodeSnippet As String = String.Empty
        <Category("Custom")> _
        <Browsable(True)> _
        <Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor)), _
    Description("Open the code editor.")> _
        Public Property ACTCodeSnippet As String
            Get
                Return _CodeSnippet
            End Get
            Set(ByVal Value As String)
                _CodeSnippet = Value
            End Set
        End Property

        Private _AddressFields As String = String.Empty
        <Description("Address fields to map."), _
        Category("Custom"), _
        Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor)), _
        Browsable(True)> _
        Public Property ACTAddressFields As String
            Get
                Return _AddressFields
            End Get
            Set(ByVal Value As String)
                _AddressFields = Value
            End Set
        End Property

        Private _ACTBindable As Boolean = True
        <Browsable(False), _
    Description("Is this Bindable ")> _
    Public Property ACTBindable() As Boolean
            Get
                ' Returns False whatever was last assigned; the setter only updates _ACTBindable.
                Return False
            End Get
            Set(ByVal Value As Boolean)
                _ACTBindable = Value
            End Set
        End Property


        <Browsable(False)> _
        Public ReadOnly Property ACTPropertyName() As Object
            Get
                Return "Text"
            End Get
        End Property

        ''' <summary>
        ''' Kept apart from Control.Enabled, so the button still raises Click when this is False.
        ''' </summary>
        Private _isEnabled As Boolean = True
        <Browsable(False)> _
            Public Property isEnabled() As Boolean
            Get
                Return _isEnabled
            End Get
            Set(ByVal Value As Boolean)
                _isEnabled = Value
                If Value = False Then
                    ' Reads Parent.BackColor directly, so the button must already be on a parent
                    ' when this is set to False.
                    Me.BackColor = Me.Parent.BackColor
                Else
                    Me.BackColor = Color.White
                End If
                ' Repaints so the new back color appears at once.
                Invalidate()
            End Set
        End Property

        Private _isVisible As Boolean = True
        <Browsable(False)> _
    Public Property isVisible() As Boolean
            Get
                Return _isVisible
            End Get
            Set(ByVal Value As Boolean)
                ' Control.Visible is left unchanged; only the stored flag and a repaint happen.
                _isVisible = Value
                Invalidate()
            End Set
        End Property

        Private _tooltip As String = String.Empty
        <Browsable(True)> _
        Public Property Tooltip() As String
            Get
                Return _tooltip
            End Get
            Set(ByVal Value As String)
                _tooltip = Value
                Invalidate()
            End Set
        End Property


        Private _ACTisRemovable As Boolean = True

        Private _ACTFieldType As Act.Framework.Database.FieldDataType

        Private imgNotEnabled As Bitmap = Nothing
        Private imgNotVisible As Bitmap = Nothing

        Private Sub Me_Changed() Handles MyBase.TextChanged
            Try

            Catch ex As Exception
                Throw ex
            End Try
        End Sub

#End Region

#End Region

        ' -------------------------------------------------------
        ' Constructor
        ' -------------------------------------------------------
        Public Sub New()
            ' The base constructor runs first, so these defaults override ButtonGallanex's.
            MyBase.New()

            Me.UseVisualStyleBackColor = True
            ' A DialogResult of None keeps a click from closing a modal host form.
            Me.DialogResult = System.Windows.Forms.DialogResult.None
            Me.Text = "Create History"
            Me.Width = 140
            Me.Height = 30

            ' A single statement with no trailing vbCr. It needs HostApplication from the compile
            ' context and ignores the current record passed in by the click handler.
            Me.ACTCodeSnippet = "'--------------------------------------------------" & vbCr & _
                              ("' Create a new noe") & vbCr & _
                              ("'--------------------------------------------------") & vbCr & _
                              ("HostApplication.UINoteManager.InsertNote()")

        End Sub

        Private Sub Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Click

            ' Design-time clicks are ignored, so the designer never runs the script.
            If DesignMode = False Then
                Try

                    Dim compiler As Gallanex.Common.Utilities.CompilerDynamicVB = _
                        New Gallanex.Common.Utilities.CompilerDynamicVB( _
                                        Me.HostApplication, Me.HostFramework, Me.FindForm())
                    ' EntityBindingSource must be assigned before a click, even though this script
                    ' never uses the record; a Nothing source throws here and is logged.
                    compiler.CompileAndRunCode("VB", Me.ACTCodeSnippet.ToString, Me.FindForm, Me.EntityBindingSource.Current)

                Catch ex As Exception
                    ' Failures go only to the log, with no message to the user.
                    Gallanex.Common.Utilities.LogError.Write(ex, "RunCode")
                End Try
            End If
        End Sub

#Region "Sub Entity Properties"
        Private _EntityName As String = String.Empty
        <Browsable(True)> _
        <TypeConverter(GetType(ACTTableTypeConverterWithEntity))> _
        <Category("ACT!")> _
        Public Property EntityName() As String
            Get
                Return _EntityName
            End Get
            Set(ByVal Value As String)
                _EntityName = Value
            End Set
        End Property

        ''' <summary>
        ''' Left browsable; EntityDisplayName reads its DisplayName, so it must be assigned before
        ''' that property is read.
        ''' </summary>
        <Browsable(True)> _
        Public Property EntityDescriptor() As Act.Framework.CustomEntities.CustomEntityDescriptor

        <Browsable(False)> _
        Public Property EntityManager() As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)

        <Browsable(False)> _
        Public Property EntityBindingSource() As BindingSource

        <Browsable(False)> _
        Public Property EntityList() As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex)

        <Browsable(False)> _
        Public ReadOnly Property EntityDisplayName() As String
            Get
                Return EntityDescriptor.DisplayName
            End Get
        End Property

        <Browsable(False)> _
        Public Property EntityIcon() As System.Drawing.Icon

        <Browsable(False)> _
        Public Property EntityBitMap() As System.Drawing.Bitmap
#End Region


    End Class
End Namespace
