' A WinForms button for a form hosted in the ACT! application, built on ButtonGallanex. At run
' time a click does one of two things: with no code snippet it calls the host's note manager to
' insert a note, and otherwise it compiles and runs the snippet against the form and its current
' bound record. A saved preference picks C# or VB for that. The host and entity properties are
' assigned from outside the class and must be set before a click. Compile or run failures are
' caught and shown to the user rather than thrown.
#Region "Imports"

Imports Act.Framework
Imports Act.Framework.CustomEntities
Imports Act.UI
Imports System.ComponentModel
Imports Gallanex.Common.Utilities


#End Region

Namespace CustomControls
''' <summary>
''' The designer toolbox shows the standard Button icon for this control.
''' </summary>
<System.Drawing.ToolboxBitmap(GetType(System.Windows.Forms.Button))>
Public Class ButtonNoteGallanex
    Inherits ButtonGallanex
#Region "Properties"

    ''' <summary>
    ''' Used in the click handler to read the workgroup path and database for preferences, and
    ''' passed to both compilers. If it is left unset, a snippet click fails with an error message.
    ''' </summary>
    <Browsable(False)>
    Public Property HostFramework As ActFramework

    ''' <summary>
    ''' Used for InsertNote, both compilers and as the owner of the error dialog. It must be set
    ''' before any run-time click.
    ''' </summary>
    Public Property HostApplication As ActApplication

    <Category("ACT!")>
    <Browsable(True)>
    <Description("Set the ACT! field ")>
    <System.ComponentModel.TypeConverter(GetType(ACTCustomTableFieldList))>
    Public Property ACTField() As String
        Get
            Return _ACTField
        End Get
        Set(value As String)
            _ACTField = value
        End Set
    End Property

    <Category("ACT!")>
    <Browsable(True)>
    <Description("The users and/or teams which have privileges to this feild")>
    <EditorAttribute(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor))>
    Public Property ACTSecurity() As String
        Get
            Return _ACTSecurity
        End Get
        Set(value As String)
            _ACTSecurity = value
        End Set
    End Property

    <Category("Custom")>
    <Browsable(True)>
    <Description("Open the code editor.")>
    <EditorAttribute(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor))>
    Public Property ACTCodeSnippet() As String
        Get
            Return _CodeSnippet
        End Get
        Set(value As String)
            _CodeSnippet = value
        End Set
    End Property
    <Category("Custom")>
    <Browsable(True)>
    <Description("Address fields to map.")>
    <EditorAttribute(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor))>
    Public Property ACTAddressFields() As String
        Get
            Return _AddressFields
        End Get
        Set(value As String)
            _AddressFields = value
        End Set
    End Property
    ''' <summary>
    ''' The getter returns False whatever value is assigned. The setter stores into _ACTBindable,
    ''' which this property never reads.
    ''' </summary>
    <Browsable(False)>
    <Description("Is this Bindable ")>
    Public Property ACTBindable As Boolean
        Get
            Return False
        End Get
        Set(value As Boolean)
            _ACTBindable = value
        End Set
    End Property
    ''' <summary>
    ''' Reports "Text" as the property name for binding, so the caption is the value the button
    ''' exposes.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property ACTPropertyName As Object
        Get
            Return "Text"
        End Get
    End Property
    ''' <summary>
    ''' This does not change the control's Enabled state. It only recolours the button and repaints,
    ''' so the button still raises Click while "disabled".
    ''' </summary>
    <Browsable(False)>
    Public Property isEnabled() As Boolean
        Get
            Return _isEnabled
        End Get
        Set(ByVal value As Boolean)
            _isEnabled = value
            If Not value Then
                ' Disabling copies the parent's color, or the inherited default when there is no
                ' Parent yet.
                If MyBase.Parent Is Nothing Then Me.ResetBackColor() Else Me.BackColor = MyBase.Parent.BackColor
            Else
                ' Enabling sets white and does not restore an earlier colour. A designer-set
                ' BackColor is lost after a disable/enable cycle.
                Me.BackColor = Color.White
            End If
            Me.Invalidate()
        End Set
    End Property
    Dim _isEnabled As Boolean = True


    <Browsable(False)>
    Public Property isVisible() As Boolean
        Get
            Return _isVisible
        End Get
        Set(ByVal value As Boolean)
            ' Like isEnabled, this leaves Visible untouched and only stores the flag before
            ' repainting.
            _isVisible = value
            Me.Invalidate()
        End Set
    End Property
    Dim _isVisible As Boolean = True


    <Browsable(True)>
    Public Property Tooltip() As String
        Get
            Return _tooltip
        End Get
        Set(value As String)
            _tooltip = value
            Me.Invalidate()
        End Set
    End Property
    Dim _tooltip As String = String.Empty

    Dim _ACTisRemovable As Boolean = True

#End Region

#Region "Variables"
    Dim _ACTField As String = String.Empty
    Dim _ACTBindable As Boolean = True

    Dim _ACTFieldType As Act.Framework.Database.FieldDataType
    Dim _ACTSecurity As String = String.Empty

    Dim _CodeSnippet As String = String.Empty
    Dim _AddressFields As String = String.Empty

    Dim imgNotEnabled As Bitmap = Nothing
    Dim imgNotVisible As Bitmap = Nothing

    Dim _EntityName As String = String.Empty
#End Region
#Region "Sub"
#Region "New"
    ''' <summary>
    ''' Sets the default caption and size that a new button shows when it is dropped on a form.
    ''' </summary>
    Public Sub New()


        Me.UseVisualStyleBackColor = True
        Me.DialogResult = System.Windows.Forms.DialogResult.None

        Me.Text = "Create History"
        Me.Width = 140
        Me.Height = 30

        ' An empty snippet makes a click insert a note instead of running code.
        ACTCodeSnippet = ""
    End Sub
#End Region
    Private Sub Me_Changed() Handles Me.TextChanged
        Try
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Private Sub Button_Click(sender As Object, e As EventArgs) Handles Me.Click
        ' Skips all host calls while the form is edited in the designer, where the host objects
        ' are not assigned.
        If Not Me.DesignMode Then
            Try

                'Run the macro on click
                If ACTCodeSnippet = "" Then
                    HostApplication.UINoteManager.InsertNote()

                Else
                    ' The language preference is read on every click from a folder under My
                    ' Documents, plus the workgroup path and the current database.
                    Dim pref As New Preferences_Impact(System.Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\\Gallanex Impact V11\Gallanex.UI.Toolkit\", HostFramework.SupplementalFileManager.Workgroup.Path.ToString, HostFramework.CurrentDatabase)
                    ' Only the exact value "C#" selects the C# compiler. Any other value, such as
                    ' "VB" or an empty result, falls through to VB.
                    If pref.GetValue("MathFormula.Language") = "C#" Then
                        If ACTCodeSnippet.ToString <> "" Then
                            Dim c As New CompilerDynamicCSharp(HostApplication, HostFramework, Nothing)
                            ' The C# path passes the form, the current binding item and
                            ' EntityManager. The VB path passes the form and current item but no
                            ' manager. EntityBindingSource must be set, or Current throws and the
                            ' error is shown below.
                            c.CompileAndRunCode("C#", ACTCodeSnippet.ToString, String.Empty, Me.FindForm, EntityBindingSource.Current, EntityManager)
                        End If
                    Else
                        Dim c As New CompilerDynamicVB(HostApplication, HostFramework, Me.FindForm)
                        c.CompileAndRunCode("VB", ACTCodeSnippet.ToString, Me.FindForm, EntityBindingSource.Current)
                    End If

                End If


            Catch ex As Exception

                ' Both tests rely on the English text of the .NET message. Missing assemblies or
                ' files open the detailed error form on top of the host. Everything else gets a
                ' plain message box.
                If ex.Message.StartsWith("Could not load file or assembly") Or ex.Message.StartsWith("Could not find file") Then
                    Dim d = New Gallanex.Common.Utilities.frmErrorVB(ex, "uibtnTest_Click") With {.TopMost = True}
                    d.ShowDialog(HostApplication)


                Else

                    ' When an inner exception exists, its message is shown first, then a blank
                    ' line, then the outer message.
                    If ex.InnerException IsNot Nothing Then

                        MessageBox.Show(ex.InnerException.Message & vbCr & vbCr & ex.Message, "Test", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Else
                        MessageBox.Show(ex.Message, "RunCode", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                End If
            End Try


        End If

    End Sub

#Region "Entity Properties"

    <Browsable(True)>
    <System.ComponentModel.TypeConverter(GetType(ACTTableTypeConverterWithEntity))>
    <Category("ACT!")>
    Public Property EntityName() As String
        Get
            Return _EntityName
        End Get
        Set(ByVal value As String)
            _EntityName = value
        End Set
    End Property

    <Browsable(True)>
    Public Property EntityDescriptor As CustomEntityDescriptor


    <Browsable(False)>
    Public Property EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
    <Browsable(False)>
    Public Property EntityBindingSource As BindingSource

    <Browsable(False)>
    Public Property EntityList As CustomEntityList(Of CustomSubEntityGallanex)
    <Browsable(False)>
    Public ReadOnly Property EntityDisplayName As String
        Get
            ' This throws if EntityDescriptor has not been assigned.
            Return EntityDescriptor.DisplayName
        End Get
    End Property

    <Browsable(False)>
    Public Property EntityIcon As Icon
    <Browsable(False)>
    Public Property EntityBitMap As Bitmap

#End Region
#End Region
End Class

End Namespace
