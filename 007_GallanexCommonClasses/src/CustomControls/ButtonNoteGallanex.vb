' Provides a designer-placeable button that, when clicked at run time, passes its ACTCodeSnippet
' text to CompilerDynamicVB to run, along with the host application, the host framework and the
' containing form, and logs any failure instead of letting it escape. The constructor sets the
' caption, the size and a default snippet that calls HostApplication.UINoteManager.InsertNote().
' Most other members are plain stored properties that the designer's type converters and editors
' work with. The click passes HostApplication and HostFramework on exactly as they are at that
' moment. The isEnabled and isVisible flags only affect painting: they adjust the back color and
' request a repaint, so that MyPaint can overlay marker bitmaps.
Imports System.ComponentModel
Imports Act.Framework
Imports Act.Framework.Database
Imports Act.UI
Imports Gallanex.Common.Utilities
Imports System.Windows.Forms

Namespace CustomControls
    <System.Drawing.ToolboxBitmap(GetType(System.Windows.Forms.Button))> Public Class ButtonNoteGallanex
        Inherits ButtonGallanex


        ''' <summary>
        ''' Sets defaults in a fixed order: base construction first, then the caption and a 140 by
        ''' 30 size, then the snippet. The design-mode branch loads the two marker bitmaps from
        ''' embedded resources and switches to user painting so MyPaint can draw them.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            Me.UseVisualStyleBackColor = True
            Me.DialogResult = DialogResult.None
            Me.Text = "Create History"
            Me.Width = 140
            Me.Height = 30
            If Me.DesignMode Then
                imgNotEnabled = New Drawing.Bitmap(System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream("Gallanex.Common.Classes.ButtonMarker_RedON.bmp"))
                imgNotVisible = New Drawing.Bitmap(System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream("Gallanex.Common.Classes.ButtonMarker_BlueON.bmp"))
                ' MakeTransparent turns every fuchsia pixel of each bitmap transparent, so only
                ' the marker shape shows over the button face.
                imgNotEnabled.MakeTransparent(Drawing.Color.Fuchsia)
                imgNotVisible.MakeTransparent(Drawing.Color.Fuchsia)
                Me.SetStyle(ControlStyles.UserPaint, True)
                AddHandler Me.Paint, AddressOf MyPaint
            End If
            ' Default snippet that Button_Click runs; it is plain text and is replaced whole when
            ' the designer's editor assigns ACTCodeSnippet.
            Me.ACTCodeSnippet = "'--------------------------------------------------" & vbCrLf & _
                            "' Create a new noe" & vbCrLf & _
                            "'--------------------------------------------------" & vbCrLf & _
                            "HostApplication.UINoteManager.InsertNote()"
        End Sub

        Private _ACTField As String = String.Empty

        <TypeConverter(GetType(ACTCustomTableFieldList))> _
        <Description("Set the ACT! field ")> _
        <Browsable(True)> _
        <Category("ACT!")> _
        Public Property ACTField() As String
            Get
                Return Me._ACTField
            End Get
            Set(ByVal value As String)
                Me._ACTField = value
            End Set
        End Property

        Private _ACTSecurity As String = String.Empty

        <Category("ACT!")> _
        <Description("The users and/or teams which have privileges to this feild")> _
        <Editor(GetType(_ComponentEditors.myFormPropertyEditor), _
        GetType(System.Drawing.Design.UITypeEditor))> _
        <Browsable(True)> _
        Public Property ACTSecurity() As String
            Get
                Return Me._ACTSecurity
            End Get
            Set(ByVal value As String)
                Me._ACTSecurity = value
            End Set

        End Property

        Private _CodeSnippet As String = String.Empty

        <System.ComponentModel.Browsable(True)> _
        <Editor(GetType(_ComponentEditors.myFormPropertyEditor), _
        GetType(System.Drawing.Design.UITypeEditor))> _
        <Description("Open the code editor.")> _
        <System.ComponentModel.Category("Custom")> _
        Public Property ACTCodeSnippet() As String
            Get
                Return Me._CodeSnippet
            End Get
            Set(ByVal value As String)
                Me._CodeSnippet = value
            End Set

        End Property

        Private _AddressFields As String = String.Empty

        <System.ComponentModel.Browsable(True)> _
        <Editor(GetType(_ComponentEditors.myFormPropertyEditor), _
        GetType(System.Drawing.Design.UITypeEditor))> _
        <Description("Address fields to map.")> _
         <System.ComponentModel.Category("Custom")> _
        Public Property ACTAddressFields() As String
            Get
                Return Me._AddressFields
            End Get
            Set(ByVal value As String)
                Me._AddressFields = value
            End Set
        End Property

        ''' <summary>
        ''' Shadows the base ACTBindable: the getter reports False whatever was assigned, and the
        ''' setter only records the value in _ACTBindable.
        ''' </summary>
        <Browsable(False)> _
        <Description("Is this Bindable ")> _
        <Category("ACT!")> _
        Public Shadows Property ACTBindable() As Boolean


            Get
                Return False
            End Get
            Set(ByVal value As Boolean)
                Me._ACTBindable = value
            End Set
        End Property

        ''' <summary>
        ''' Returns the fixed name "Text"; with no As clause the property is typed Object, so
        ''' callers receive it as Object.
        ''' </summary>
        <Browsable(False)> _
        Public ReadOnly Property ACTPropertyName()
            Get
                Return "Text"
            End Get
        End Property

        Private _ACTBindable As Boolean = True

        Private _isEnabled As Boolean = True

        ''' <summary>
        ''' Drawing flag, separate from Control.Enabled. False copies the parent's back color and
        ''' True restores white; either way Invalidate makes MyPaint redraw the red marker state.
        ''' </summary>
        <Browsable(False)> _
        Public Property isEnabled() As Boolean
            Get
                Return Me._isEnabled
            End Get
            Set(ByVal value As Boolean)
                Me._isEnabled = value
                If Not value Then
                    MyBase.BackColor = Me.Parent.BackColor
                Else
                    MyBase.BackColor = Drawing.Color.White
                End If
                MyBase.Invalidate()
            End Set
        End Property

        Private _isVisible As Boolean = True

        ''' <summary>
        ''' Does not hide the control; it only stores the flag and repaints so MyPaint shows or
        ''' leaves out the blue marker.
        ''' </summary>
        <Browsable(False)> _
        Public Property isVisible() As Boolean
            Get
                Return Me._isVisible
            End Get
            Set(ByVal value As Boolean)
                Me._isVisible = value
                MyBase.Invalidate()

            End Set
        End Property


        Private _tooltip As String = String.Empty

        <Browsable(True)> _
        Public Property Tooltip() As String
            Get
                Return Me._tooltip
            End Get
            Set(ByVal value As String)
                Me._tooltip = value
                MyBase.Invalidate()
            End Set
        End Property
        Dim _ACTisRemovable As Boolean = True

        Dim _ACTFieldType As Database.FieldDataType

        ''' <summary>
        ''' Places each marker at the bottom-right of the clip rectangle: x is clip width minus
        ''' image width, y is clip height minus image height. For example, a 16 by 16 marker in a
        ''' 140 by 30 clip lands at (124, 14).
        ''' </summary>
        Protected Sub MyPaint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)
            If Not isEnabled Then
                e.Graphics.DrawImage(imgNotEnabled, e.ClipRectangle.Width - imgNotEnabled.Width, e.ClipRectangle.Height - imgNotEnabled.Height)
            End If

            If Not isVisible Then
                e.Graphics.DrawImage(imgNotVisible, e.ClipRectangle.Width - imgNotVisible.Width, e.ClipRectangle.Height - imgNotVisible.Height)
            End If
        End Sub


#Region "Variables"

        Dim _HostApplication As Act.UI.ActApplication

        Dim _HostFramework As Act.Framework.ActFramework

        ''' <summary>
        ''' These stay Nothing unless the design-mode branch of the constructor loads them; MyPaint
        ''' is attached to Paint only in that same branch.
        ''' </summary>
        Dim imgNotEnabled As System.Drawing.Bitmap = Nothing
        Dim imgNotVisible As System.Drawing.Bitmap = Nothing

#End Region

#Region "Private Subs"

        Private Sub Me_Changed() _
             Handles Me.TextChanged
            Try
            Catch ex As System.Exception
                Throw (ex)
            End Try
        End Sub

        ''' <summary>
        ''' Runs only outside design mode, so clicking the button in the form designer executes
        ''' nothing.
        ''' </summary>
        Private Sub Button_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
          Handles Me.Click

            If Not Me.DesignMode Then
                Try
                    ' A new compiler is built on every click, so no state carries over between
                    ' runs. FindForm returns the containing form, or Nothing when the button sits
                    ' on no form.
                    Dim DynamicCompiler As New CompilerDynamicVB(Me.HostApplication, Me.HostFramework, Me.FindForm())
                    DynamicCompiler.Run(Me.ACTCodeSnippet.ToString, False, True, Me.FindForm)

                Catch ex As System.Exception
                    ' Errors from building or running the snippet are written to the error log
                    ' under "RunCode" and are not rethrown from this handler.
                    LogError.Write(ex, "RunCode")
                End Try

            End If

        End Sub

#End Region

#Region "iControlCoreGallanex Implementation "

        Private _EntityName As String = String.Empty

        <Category("ACT!")> _
        <Browsable(True)> _
        <TypeConverter(GetType(ACTTableTypeConverterWithEntity))> _
        Public Property EntityName() As String
            Get
                Return Me._EntityName
            End Get
            Set(ByVal value As String)
                Me._EntityName = value
            End Set
        End Property

        <Browsable(True)> _
        Public Property EntityDescriptor() As Act.Framework.CustomEntities.CustomEntityDescriptor

        <Browsable(False)> _
        Public Property EntityManager() As Act.Framework.CustomEntities.CustomSubEntityManager(Of Classes.CustomSubEntityGallanex)

        <Browsable(False)> _
        Public Property EntityBindingSource() As System.Windows.Forms.BindingSource

        <Browsable(False)> _
        Public Property EntityList() As Act.Framework.CustomEntities.CustomEntityList(Of Classes.CustomSubEntityGallanex)

        ''' <summary>
        ''' Reads straight through to EntityDescriptor, so it throws NullReferenceException until
        ''' EntityDescriptor is assigned.
        ''' </summary>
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


        ''' <summary>
        ''' Field-backed value that Button_Click hands to the compiler. Overloads hides any base
        ''' member of the same name by name.
        ''' </summary>
        <Browsable(False)> _
        Public Overloads Property HostFramework() As Act.Framework.ActFramework
            Get
                Return Me._HostFramework
            End Get
            Set(ByVal value As Act.Framework.ActFramework)
                Me._HostFramework = value
            End Set
        End Property

        Public Overloads Property HostApplication() As Act.UI.ActApplication
            Get
                Return Me._HostApplication
            End Get
            Set(ByVal value As Act.UI.ActApplication)
                Me._HostApplication = value
            End Set
        End Property

#End Region

    End Class

End Namespace
