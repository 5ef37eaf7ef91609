' Provides a button whose run-time click calls the host's UIHistoryManager.RecordHistory when
' ACTCodeSnippet is empty, and otherwise compiles and runs the snippet against the form's current
' record. The language comes from the workgroup preferences. Exactly "C#" uses
' CompilerDynamicCSharp, which also gets EntityManager, and any other value uses
' CompilerDynamicVB. The host references and entity properties are assigned from outside after
' construction and are read by the handler without checks. Exceptions are caught and shown in an
' error form or a message box rather than rethrown.
#Region " Option Statements "

Option Explicit On
Option Strict On

#End Region

#Region " Imports "

Imports System.Drawing
Imports System.Windows.Forms
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Drawing.Design

Imports Act.Framework
Imports Act.Framework.Database
Imports Act.Framework.Interfaces
Imports Act.Framework.Records
Imports Act.Framework.CustomEntities
Imports Act.UI
Imports Gallanex.Common.Data
Imports Gallanex.Common.UI
Imports Gallanex.Common.Utilities
Imports System.Reflection
Imports System.Linq
#End Region

Namespace CustomControls

    <ToolboxBitmap(GetType(System.Windows.Forms.Button))>
    Partial Public Class ButtonHistoryGallanex
        Inherits ButtonGallanex

#Region " NOTES "

#End Region

#Region "Properties"

        Private _ACTField As String = String.Empty
        Private _ACTBindable As Boolean = True
        Private _isEnabled As Boolean = True
        Private _isVisible As Boolean = True
        Private _tooltip As String = String.Empty
        Private _ACTisRemovable As Boolean = True
        Private _ACTFieldType As FieldDataType
        Private _ACTSecurity As String = String.Empty
        ''' <summary>
        ''' Decides the click branch: empty or Nothing records history through the host, and
        ''' anything else is compiled and run.
        ''' </summary>
        Private _CodeSnippet As String = String.Empty
        Private _AddressFields As String = String.Empty

        ''' <summary>
        ''' Supplied from outside after construction; the click handler dereferences both, so they
        ''' must be set before a run-time click.
        ''' </summary>
        Private _HostApplication As ActApplication
        Private _HostFramework As ActFramework

        Private imgNotEnabled As Bitmap = Nothing
        Private imgNotVisible As Bitmap = Nothing

        <Browsable(False)>
        Public Property HostFramework() As ActFramework
            Get
                Return Me._HostFramework
            End Get
            Set(ByVal value As ActFramework)
                Me._HostFramework = value
            End Set
        End Property

        Public Property HostApplication() As ActApplication
            Get
                Return Me._HostApplication
            End Get
            Set(ByVal value As ActApplication)
                Me._HostApplication = value
            End Set
        End Property


        ''' <summary>
        ''' Listed under ACT!, with ACTCustomTableFieldList as the Property Grid type converter.
        ''' </summary>
        <System.ComponentModel.Category("ACT!")>
        <Browsable(True)>
        <Description("Set the ACT! field ")>
        <TypeConverter(GetType(ACTCustomTableFieldList))>
        Public Property ACTField As String
            Get
                Return _ACTField
            End Get
            Set(ByVal value As String)
                Me._ACTField = value
            End Set
        End Property


        ''' <summary>
        ''' Stored as entered through myFormPropertyEditor; the click handler does not consult it.
        ''' </summary>
        <Category("ACT!")>
        <Browsable(True)>
        <Description("The users and/or teams which have privileges to this feild")>
        <Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(UITypeEditor))>
        Public Property ACTSecurity As String
            Get
                Return _ACTSecurity
            End Get
            Set(ByVal value As String)
                _ACTSecurity = value
            End Set
        End Property

        ''' <summary>
        ''' Entering any text here switches the click from recording history to running this code.
        ''' </summary>
        <Category("Custom")>
        <Browsable(True)>
        <Description("Open the code editor.")>
        <Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(UITypeEditor))>
        Public Property ACTCodeSnippet As String
            Get
                Return _CodeSnippet

            End Get
            Set(ByVal value As String)
                _CodeSnippet = value

            End Set
        End Property

        <Category("Custom")>
        <Browsable(True)>
        <Description("Address fields to map.")>
        <Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(UITypeEditor))>
        Public Property ACTAddressFields As String
            Get
                Return _AddressFields
            End Get
            Set(ByVal value As String)
                _AddressFields = value
            End Set
        End Property

        ''' <summary>
        ''' Reads always give False; assignments only land in _ACTBindable.
        ''' </summary>
        <Browsable(False)>
        <Description("Is this Bindable ")>
        Public Property ACTBindable As Boolean
            Get
                Return False
            End Get
            Set(ByVal value As Boolean)
                Me._ACTBindable = value
            End Set
        End Property

        <Browsable(False)>
        Public ReadOnly Property ACTPropertyName() As Object
            Get
                Return "Text"
            End Get
        End Property

        ''' <summary>
        ''' Keeps a separate flag and only restyles; the inherited Enabled stays untouched, so this
        ''' setter does not block clicks.
        ''' </summary>
        <Browsable(False)>
        Public Property isEnabled() As Boolean
            Get
                Return Me._isEnabled
            End Get
            Set(ByVal value As Boolean)
                Me._isEnabled = value

                ' The disabled look borrows the parent's background, or the inherited default when
                ' Parent is Nothing. Enabling always forces white.
                If Not value Then
                    If Me.Parent Is Nothing Then Me.ResetBackColor() Else Me.BackColor = Me.Parent.BackColor
                Else
                    Me.BackColor = System.Drawing.Color.White
                End If

                Me.Invalidate()

            End Set
        End Property

        <Browsable(False)>
        Public Property isVisible() As Boolean
            Get
                Return Me._isVisible
            End Get
            Set(ByVal value As Boolean)
                Me._isVisible = value

                Me.Invalidate()
            End Set
        End Property

        <Browsable(True)>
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

#Region "Events"

#End Region

#Region " New() "

        ''' <summary>
        ''' Sets the caption, a 140 by 30 size and an empty snippet, so a fresh button records
        ''' history until code is entered.
        ''' </summary>
        Public Sub New()

            ' Try to make sure the button is like the text box

            Me.UseVisualStyleBackColor = True
            ' DialogResult.None means a click leaves the containing form's DialogResult alone, so
            ' a modal form is not closed.
            Me.DialogResult = DialogResult.None
            Me.Text = "Create History"
            Me.Width = 140
            Me.Height = 30
            ACTCodeSnippet = ""

        End Sub

#End Region


        ''' <summary>
        ''' Skipped in the designer. At run time it records history, or loads the preferences and
        ''' compiles and runs the snippet in the configured language, reporting any exception.
        ''' </summary>
        Private Sub Button_Click(sender As Object, e As EventArgs) Handles Me.Click
            If Not Me.DesignMode Then
                Try
                    ' VB string comparison treats Nothing as "", so an unset snippet also records
                    ' history.
                    If ACTCodeSnippet = "" Then
                        HostApplication.UIHistoryManager.RecordHistory()
                    Else
                        ' Settings folder beneath the user's My Documents, passed to
                        ' Preferences_Impact along with the workgroup path and current database.
                        Dim m_SettingPath As String = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\\Gallanex Impact V11\Gallanex.UI.Toolkit\"


                        '##############################################################
                        'Load the definitions from the workgroup file.
                        '##############################################################
                        Dim workgroupsettingsfile As New Preferences_Impact(m_SettingPath, HostFramework.SupplementalFileManager.Workgroup.Path.ToString, HostFramework.CurrentDatabase)

                        ' Only the exact text "C#" chooses this branch; "VB", "c#", an empty value
                        ' or any other text runs the VB compiler.
                        If workgroupsettingsfile.GetValue("MathFormula.Language") = "C#" Then

                            If Not ACTCodeSnippet.ToString = "" Then
                                '++ Create a frame manager
                                Dim FrameObject As New CompilerDynamicCSharp(HostApplication, HostFramework, Nothing)
                                ' Passes String.Empty between the snippet and the form, so this
                                ' CompileAndRunCode takes one more argument than the VB call
                                ' below, plus EntityManager.
                                FrameObject.CompileAndRunCode("C#", ACTCodeSnippet.ToString, String.Empty, Me.FindForm(), EntityBindingSource.Current, EntityManager)

                            End If

                        Else
                            ' The VB compiler receives the form at construction and again in the
                            ' call.
                            Dim FrameObject As New CompilerDynamicVB(HostApplication, HostFramework, Me.FindForm)
                            FrameObject.CompileAndRunCode("VB", ACTCodeSnippet.ToString, Me.FindForm(), EntityBindingSource.Current)
                        End If
                    End If
                Catch ex As Exception

                    ' Load failures, recognised by either message prefix, get the detailed error
                    ' form; any other exception gets a message box.
                    If ex.Message.StartsWith("Could not load file or assembly") Or ex.Message.StartsWith("Could not find file") Then
                        ' Fully qualified here; shown modally over the host window, then disposed
                        ' once it closes.
                        Dim db As New Gallanex.Common.Utilities.frmErrorVB(ex, "uibtnTest_Click")
                        db.TopMost = True
                        db.ShowDialog(HostApplication)
                        db.Dispose()
                    Else
                        ' With an inner exception, its message comes first, then two carriage
                        ' returns and the outer message, under "Test"; without one, only the outer
                        ' message appears under "RunCode".
                        If Not (ex.InnerException Is Nothing) Then
                            MessageBox.Show(ex.InnerException.Message & vbCr & vbCr & ex.Message, "Test", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Else
                            MessageBox.Show(ex.Message, "RunCode", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End If

                    End If
                End Try
            End If
        End Sub

#Region " Properties "
        Dim _EntityName As String = String.Empty
        <Browsable(True)>
        <System.ComponentModel.Category("ACT!")>
        <System.ComponentModel.TypeConverterAttribute(GetType(ACTTableTypeConverterWithEntity))>
        Public Property EntityName As String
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
        ''' <summary>
        ''' Its Current item is the record handed to the compiled snippet, so it must be assigned
        ''' before a click that runs code.
        ''' </summary>
        <Browsable(False)>
        Public Property EntityBindingSource As BindingSource
        <Browsable(False)>
        Public Property EntityList As CustomEntityList(Of CustomSubEntityGallanex)
        <Browsable(False)>
        Public ReadOnly Property EntityDisplayName As String
            Get
                ' Requires EntityDescriptor to be assigned before reading.
                Return Me.EntityDescriptor.DisplayName
            End Get
        End Property
        <Browsable(False)>
        Public Property EntityIcon As Icon
        <Browsable(False)>
        Public Property EntityBitMap As Bitmap

#End Region

    End Class

End Namespace
