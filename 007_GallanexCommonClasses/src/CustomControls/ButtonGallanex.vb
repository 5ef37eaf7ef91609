' Supplies Windows Forms buttons for this program's forms. The base ButtonGallanex sets system
' styling and holds extra designer properties; its subclasses act on their form when clicked. The
' OK button asks two known edit form types to save before it closes the form, while Cancel only
' closes it with a Cancel result. ButtonActivityGallanex and
' CustomControls.ButtonAttachFileGallanex carry the same host, field, security, script and entity
' properties, stored as set. Their isEnabled and isVisible flags change only colour and a painted
' marker, not the real Enabled or Visible state. On each click the attach-file button runs its
' ACTCodeSnippet text through CompilerDynamicVB and logs any failure instead of raising it.
Imports System.ComponentModel
Imports Act
Imports Gallanex.Common.Utilities

Namespace CustomControls

    <System.Drawing.ToolboxBitmap(GetType(System.Windows.Forms.Button))> _
    Partial Public Class ButtonGallanex
        Inherits System.Windows.Forms.Button

        ''' <summary>
        ''' Every subclass constructor runs this first, so each button starts with a visual-style
        ''' background and FlatStyle.System. Subclasses then apply their own text, size and
        ''' DialogResult on top.
        ''' </summary>
        Public Sub New()
            MyBase.New()

            Me.UseVisualStyleBackColor = True
            Me.FlatStyle = Windows.Forms.FlatStyle.System
        End Sub

        'Control is 'not' visible in the test-harness
        <Browsable(False)>
        <CategoryAttribute("Custom")>
        Public Property BorderWidth() As Int32
            Get
                Return _borderWidth
            End Get
            Set(ByVal value As Int32)
                _borderWidth = value
            End Set
        End Property
        ''' <summary>
        ''' Defaults to 1 until a caller sets another value; there is no range check, so zero or
        ''' negative widths are kept as given.
        ''' </summary>
        Private _borderWidth As Int32 = 1
        '=================================================================
        'Control is 'not' visible in the test-harness
        <Browsable(False)>
        <CategoryAttribute("Custom")>
        Public Property BorderColor() As Drawing.Color
            Get
                Return _borderColor
            End Get
            Set(ByVal value As Drawing.Color)
                _borderColor = value
            End Set
        End Property
        ''' <summary>
        ''' Defaults to Black; any Color, including Color.Empty, is stored unchanged.
        ''' </summary>
        Private _borderColor As Drawing.Color = Drawing.Color.Black
        ''' <summary>
        ''' Declared without a type, so it returns Object. The getter always returns the enum value
        ''' converted from 1 and does not read _ACTFieldType.
        ''' </summary>
        <Browsable(False)>
        <Category("Custom")> _
        Public ReadOnly Property ACTFieldType
            Get
                Return CType(1, Framework.Database.FieldDataType)
            End Get
        End Property
        Private _ACTFieldType As Framework.Database.FieldDataType
        Private _ACTisRemovable As Boolean = True
        ''' <summary>
        ''' Exposed as String over a Boolean field. The getter turns the flag into "True" or
        ''' "False", and the setter converts text by VB rules, so "true", "False" or "1" are
        ''' accepted while text such as "yes" throws InvalidCastException.
        ''' </summary>
        <System.ComponentModel.TypeConverterAttribute(GetType(DesignerTypeConverter))> _
        <DefaultValue(True)>
        <Browsable(False)>
        <Category("ACT!")> _
        <Description("Can the end-user remove this control from the form.")> _
        Public Property ACTisRemovable() As String
            Get
                Return _ACTisRemovable
            End Get
            Set(ByVal value As String)
                _ACTisRemovable = value
            End Set
        End Property
        '=================================================================
        <Browsable(True)> _
        <CategoryAttribute("Custom")> _
        <DescriptionAttribute("The text on the button.")> _
        Public Property ButtonText() As String
            Get

                ' Falls back to Text until ButtonText has been given a non-empty value. After that
                ' it returns the stored value even if Text is changed directly: setting ButtonText
                ' to "Save" and then Text to "Go" still reads "Save".
                If _buttontext = String.Empty Then
                    Return Me.Text
                Else
                    Return _buttontext
                End If
            End Get
            Set(ByVal value As String)
                ' Empty input is ignored. Because VB compares Nothing as equal to String.Empty,
                ' Nothing is ignored too, so the caption cannot be cleared through this property.
                If value <> String.Empty Then
                    Me.Text = value
                    _buttontext = value
                End If
            End Set
        End Property
        Private _buttontext As String = String.Empty
        '=========================================================
        <Browsable(True)> _
        <CategoryAttribute("Custom")> _
        Public Property Tooltip() As String
            Get
                Return _tooltip
            End Get
            Set(ByVal value As String)
                _tooltip = value
                Me.Invalidate()
            End Set
        End Property
        Private _tooltip As String = String.Empty

    End Class

    ''' <summary>
    ''' OK button: on click it saves the hosting form when that form is one of two edit form types,
    ''' then closes it with an OK result.
    ''' </summary>
    <ToolboxBitmap(GetType(Button))> _
    Public Class ButtonOKGallanex
        Inherits ButtonGallanex


        Public Sub New()
            MyBase.New()

            Me.UseVisualStyleBackColor = True
            Me.DialogResult = DialogResult.OK
            ' The ampersand makes O the Alt-key mnemonic; the caption shows as OK.
            Me.Text = "&OK"


            ' Default size of 100 by 30 pixels; a size the form sets after construction replaces
            ' it.
            Me.Width = 100
            Me.Height = 30

        End Sub

        ''' <summary>
        ''' FindForm walks up the parent chain to the containing form. If the button sits on no form
        ''' it returns Nothing: both type checks are then False and Close throws
        ''' NullReferenceException.
        ''' </summary>
        Private Sub Button_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Click
            ' Set again here so the form sees OK even if DialogResult was changed after
            ' construction.
            Me.DialogResult = DialogResult.OK

            ' Saving comes before Close, so the data is written while the form is still open. A
            ' form of neither type is closed without saving.
            If TypeOf Me.FindForm Is frmSubEntityItemEditGallanex Then
                CType(Me.FindForm, frmSubEntityItemEditGallanex).SaveChanges(True)
            End If

            If TypeOf Me.FindForm Is frmSubEntityItemEditSmartNotes Then
                CType(Me.FindForm, frmSubEntityItemEditSmartNotes).SaveChanges(True)
            End If

            ' Close is needed for forms opened with Show, where a button's DialogResult alone does
            ' not close them; for a dialog it ends ShowDialog with OK.
            Me.FindForm.Close()

        End Sub
    End Class

    ''' <summary>
    ''' Cancel button: closes its form with a Cancel result and saves nothing.
    ''' </summary>
    <ToolboxBitmap(GetType(Button))> _
    Public Class ButtonCancelGallanex
        Inherits ButtonGallanex

        Public Sub New()
            MyBase.New()

            Me.UseVisualStyleBackColor = True
            Me.DialogResult = DialogResult.Cancel
            Me.Text = "Cancel"
            Me.Width = 100
            Me.Height = 30
        End Sub

        Private Sub Button_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Click

            Me.DialogResult = DialogResult.Cancel
            ' As with the OK button, if the button is on no form, FindForm returns Nothing and
            ' this call throws.
            Me.FindForm.Close()

        End Sub
    End Class

    <System.Drawing.ToolboxBitmap(GetType(System.Windows.Forms.Button))> _
    Partial Public Class ButtonActivityGallanex
        Inherits ButtonGallanex
        '================================================================
        ' Custom control property
        '================================================================

        <Browsable(False)>
        Public Property HostFramework() As Act.Framework.ActFramework
            Get
                Return _HostFramework
            End Get
            Set(ByVal value As Act.Framework.ActFramework)
                _HostFramework = value
            End Set
        End Property
        Private _HostFramework As ACT.Framework.ActFramework

        '=================================================================
        Public Property HostApplication() As Act.UI.ActApplication
            Get
                Return _HostApplication
            End Get
            Set(ByVal value As Act.UI.ActApplication)
                _HostApplication = value
            End Set
        End Property
        Private _HostApplication As ACT.UI.ActApplication

        '================================================================
        '   ACT! Field
        '================================================================
        <TypeConverter(GetType(ACTCustomTableFieldList))>
        <CategoryAttribute("Button")> _
        <BrowsableAttribute(True)>
        <DescriptionAttribute("Set the ACT! field ")> _
        Public Property ACTField() As String
            Get
                Return _ACTField
            End Get
            Set(ByVal value As String)
                _ACTField = value
            End Set
        End Property
        Private _ACTField As String = String.Empty
        '================================================================
        '   ACT! Security Field
        '================================================================
        <BrowsableAttribute(True)>
        <CategoryAttribute("ACT!")> _
        <DescriptionAttribute("The users and/or teams which have privileges to this feild")> _
        <EditorAttribute(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor))> _
        Public Property ACTSecurity() As String
            Get
                Return _ACTSecurity
            End Get
            Set(ByVal value As String)
                _ACTSecurity = value
            End Set
        End Property
        ''' <summary>
        ''' This property and the next two string properties open the same myFormPropertyEditor in
        ''' the designer. Each keeps the edited text unchanged and starts empty.
        ''' </summary>
        Private _ACTSecurity As String = String.Empty
        '===================================================================
        <BrowsableAttribute(True)>
        <CategoryAttribute("Custom")> _
        <DescriptionAttribute("Open the code editor.")> _
        <EditorAttribute(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor))> _
        Public Property ACTCodeSnippet As String
            Get
                Return _CodeSnippet
            End Get
            Set(ByVal value As String)
                _CodeSnippet = value
            End Set
        End Property
        Private _CodeSnippet As String = String.Empty
        '==========================================================================
        <BrowsableAttribute(True)>
        <CategoryAttribute("Custom")> _
        <DescriptionAttribute("Address fields to map.")> _
        <EditorAttribute(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor))> _
        Public Property ACTAddressFields() As String
            Get
                Return _AddressFields
            End Get
            Set(ByVal value As String)
                _AddressFields = value
            End Set
        End Property
        Private _AddressFields As String = String.Empty

        '================================================================
        <BrowsableAttribute(False)>
        <CategoryAttribute("ACT!")> _
        <DescriptionAttribute("Is this Bindable ")> _
        Public Property ACTBindable() As Boolean
            Get
                ' Always returns False whatever was assigned, so setting True has no visible
                ' effect through this property.
                Return False
            End Get
            Set(ByVal value As Boolean)
                _ACTBindable = value
            End Set
        End Property
        Private _ACTBindable As Boolean = True
        <Browsable(False)>
        Public ReadOnly Property ACTPropertyName()
            Get
                ' The same constant "Text" for every instance.
                Return "Text"
            End Get
        End Property
        '=========================================================
        'Control is 'not' visible in the test-harness
        <Browsable(False)>
        Public Property isEnabled() As Boolean
            Get
                Return _isEnabled
            End Get
            Set(ByVal value As Boolean)
                _isEnabled = value

                'Invert control color if not enabled
                If value = False Then
                    ' On a control not yet added to a container, Parent is Nothing and the
                    ' inherited default is used. Enabled is never changed here, so the
                    ' button still raises Click; only the colour and the marker change.
                    If Parent Is Nothing Then Me.ResetBackColor() Else Me.BackColor = Parent.BackColor
                Else
                    ' The enabled state always uses White, overriding any designer BackColor.
                    ' Toggling False and then True therefore leaves the button White, not its
                    ' earlier custom colour.
                    Me.BackColor = Color.White
                End If

                'Paint the marker
                Me.Invalidate()
            End Set
        End Property
        Private _isEnabled As Boolean = True
        '=================================================================
        'Control is 'not' visible in the test-harness
        <Browsable(False)>
        Public Property isVisible() As Boolean
            Get
                Return _isVisible
            End Get
            Set(ByVal value As Boolean)
                ' Only the flag and the marker change; the control's Visible property is
                ' untouched, so the button stays shown at run time.
                _isVisible = value
                'Paint the marker
                Me.Invalidate()
            End Set
        End Property
        Private _isVisible As Boolean = True
        '=========================================================

        <Browsable(True)>
        Public Property Tooltip() As String
            Get
                ' This Tooltip hides ButtonGallanex.Tooltip, and the two keep separate values.
                ' Which one is read depends on the declared type of the reference.
                Return _tooltip
            End Get
            Set(ByVal value As String)
                _tooltip = value
                Me.Invalidate()
            End Set
        End Property
        Private _tooltip As String = String.Empty
        ''' <summary>
        ''' Private fields of the base class are not visible here, so this is a separate field.
        ''' ACTisRemovable, declared in ButtonGallanex, still reads the base class's own field.
        ''' </summary>
        Private _ACTisRemovable As Boolean = True


#Region "Constructors"
        ' New and the click (which schedules the activity set by the Activity_* properties) are in 006's part of this class.

        ''' --------------------------------------------------------------------
        ''' <summary>
        ''' Draw the markers when in design mode
        ''' </summary>
        ''' <param name="sender"></param>
        ''' <param name="e"></param>
        ''' --------------------------------------------------------------------
        Protected Sub MyPaint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)


            'Set location
            If isEnabled = False Then
                ' Each marker goes in the bottom-right corner of the clip rectangle. A fully
                ' repainted 100-by-30 button with a 16-by-16 marker draws it at (84, 14). Only the
                ' rectangle's width and height are used, not its position, so a partial repaint
                ' places the marker relative to the smaller area.
                e.Graphics.DrawImage(imgNotEnabled, e.ClipRectangle.Width - imgNotEnabled.Width, e.ClipRectangle.Height - imgNotEnabled.Height)
            End If
            ' When both flags are False, both markers land in the same corner and the not-visible
            ' marker is drawn over the not-enabled one.
            If isVisible = False Then
                e.Graphics.DrawImage(imgNotVisible, e.ClipRectangle.Width - imgNotVisible.Width, e.ClipRectangle.Height - imgNotVisible.Height)
            End If
        End Sub

        ''' <summary>
        ''' These stay Nothing until loaded. MyPaint reads their Width and Height, so it may only
        ''' run after both are set.
        ''' </summary>
        Private imgNotEnabled As Drawing.Bitmap = Nothing
        Private imgNotVisible As Drawing.Bitmap = Nothing
#End Region

        Private Sub Me_Changed() Handles MyBase.TextChanged
            Try

            Catch ex As Exception
                Throw ex
            End Try
        End Sub


        Private _ACTFieldType As Framework.Database.FieldDataType


        <TypeConverter(GetType(ACTTableTypeConverterWithEntity))>
        <Browsable(True)>
        <Category("ACT!")> _
        Public Property EntityName() As String
            Get
                Return _EntityName
            End Get
            Set(ByVal value As String)
                _EntityName = value
            End Set
        End Property
        ''' <summary>
        ''' Setting EntityName does not update EntityDescriptor; the two are set independently.
        ''' </summary>
        Private _EntityName As String = String.Empty
        Private _EntityDescriptor As Framework.CustomEntities.CustomEntityDescriptor
        <Browsable(True)>
        Public Property EntityDescriptor() As Framework.CustomEntities.CustomEntityDescriptor
            Get
                Return _EntityDescriptor
            End Get
            Set(ByVal value As Framework.CustomEntities.CustomEntityDescriptor)
                _EntityDescriptor = value
            End Set
        End Property
        ''' <summary>
        ''' EntityManager, EntityBindingSource and EntityList are held as given references, hidden
        ''' from the property grid, and not created by the members shown here.
        ''' </summary>
        Private _EntityManager As ACT.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)

        <Browsable(False)>
        Public Property EntityManager() As ACT.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
            Get
                Return _EntityManager
            End Get
            Set(ByVal value As ACT.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex))
                _EntityManager = value
            End Set
        End Property
        Private _EntityBindingSource As BindingSource

        <Browsable(False)>
        Public Property EntityBindingSource() As BindingSource
            Get
                Return _EntityBindingSource
            End Get
            Set(ByVal value As BindingSource)
                _EntityBindingSource = value
            End Set
        End Property
        Private _EntityList As ACT.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex)

        <Browsable(False)>
        Public Property EntityList() As ACT.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex)
            Get
                Return _EntityList
            End Get
            Set(ByVal value As ACT.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex))
                _EntityList = value
            End Set
        End Property
        <Browsable(False)>
        Public ReadOnly Property EntityDisplayName() As String
            Get
                ' Reads through EntityDescriptor, so it throws NullReferenceException until
                ' EntityDescriptor has been set.
                Return EntityDescriptor.DisplayName
            End Get
        End Property
        <Browsable(False)>
        Public Property EntityIcon() As Drawing.Icon
            Get
                Return _EntityIcon
            End Get
            Set(ByVal value As Drawing.Icon)
                _EntityIcon = value
            End Set
        End Property
        Private _EntityIcon As Drawing.Icon
        <Browsable(False)>
        Public Property EntityBitMap() As Drawing.Bitmap
            Get
                Return _EntityBitMap
            End Get
            Set(ByVal value As Drawing.Bitmap)
                _EntityBitMap = value
            End Set
        End Property
        Private _EntityBitMap As Drawing.Bitmap

    End Class
End Namespace

''' <summary>
''' Designer-style component outside the CustomControls namespace. It shares its name with
''' CustomControls.ButtonAttachFileGallanex but is a different type, and as a Friend class it is
''' usable only inside this assembly.
''' </summary>
Friend Class ButtonAttachFileGallanex
    Inherits System.ComponentModel.Component

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New(ByVal container As System.ComponentModel.IContainer)
        ' Chains to the parameterless constructor so InitializeComponent runs first, then
        ' registers with the container so that disposing the container also disposes this
        ' component.
        MyClass.New()

        'Required for Windows.Forms Class Composition Designer support
        If (container IsNot Nothing) Then
            container.Add(Me)
        End If

    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()

        'This call is required by the Component Designer.
        InitializeComponent()

    End Sub

    'Component overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Owned components are released only on explicit disposal; the Finally ensures the
            ' base Component cleanup runs even if that throws.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Component Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Component Designer
    'It can be modified using the Component Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
    End Sub

End Class

Namespace CustomControls
    ''' <summary>
    ''' Button that runs the stored script on click. By default the script attaches a file to
    ''' history. Its members follow the same rules as ButtonActivityGallanex.
    ''' </summary>
    <System.Drawing.ToolboxBitmap(GetType(System.Windows.Forms.Button))> _
    Public Class ButtonAttachFileGallanex
        Inherits ButtonGallanex

        ''' <summary>
        ''' Passed as-is, together with HostApplication, to CompilerDynamicVB on each click; neither
        ''' is checked for Nothing here.
        ''' </summary>
        <Browsable(False)>
        Public Property HostFramework() As Act.Framework.ActFramework
            Get
                Return _HostFramework
            End Get
            Set(ByVal value As Act.Framework.ActFramework)
                _HostFramework = value
            End Set
        End Property
        Private _HostFramework As ACT.Framework.ActFramework

        '=================================================================
        Public Property HostApplication() As Act.UI.ActApplication
            Get
                Return _HostApplication
            End Get
            Set(ByVal value As Act.UI.ActApplication)
                _HostApplication = value
            End Set
        End Property
        Private _HostApplication As ACT.UI.ActApplication

        '================================================================
        '   ACT! Field
        '================================================================
        <TypeConverter(GetType(ACTCustomTableFieldList))>
        <BrowsableAttribute(True)>
        <CategoryAttribute("ACT!")> _
        <DescriptionAttribute("Set the ACT! field ")> _
        Public Property ACTField() As String
            Get
                Return _ACTField
            End Get
            Set(ByVal value As String)
                _ACTField = value
            End Set
        End Property
        Private _ACTField As String = String.Empty
        '================================================================
        '   ACT! Security Field
        '================================================================

        <DescriptionAttribute("The users and/or teams which have privileges to this feild")> _
        <EditorAttribute(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor))> _
        <BrowsableAttribute(True)>
        <CategoryAttribute("ACT!")> _
        Public Property ACTSecurity() As String
            Get
                Return _ACTSecurity
            End Get
            Set(ByVal value As String)
                _ACTSecurity = value
            End Set
        End Property
        Private _ACTSecurity As String = String.Empty
        '===================================================================
        <BrowsableAttribute(True)>
        <CategoryAttribute("Custom")> _
        <DescriptionAttribute("Open the code editor.")> _
        <EditorAttribute(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor))> _
        Public Property ACTCodeSnippet As String
            Get
                Return _CodeSnippet
            End Get
            Set(ByVal value As String)
                _CodeSnippet = value
            End Set
        End Property
        Private _CodeSnippet As String = String.Empty
        '==========================================================================
        <BrowsableAttribute(True)>
        <CategoryAttribute("Custom")> _
        <DescriptionAttribute("Address fields to map.")> _
        <EditorAttribute(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor))> _
        Public Property ACTAddressFields() As String
            Get
                Return _AddressFields
            End Get
            Set(ByVal value As String)
                _AddressFields = value
            End Set
        End Property
        Private _AddressFields As String = String.Empty

        '================================================================
        <BrowsableAttribute(False)>
        <CategoryAttribute("ACT!")> _
        <DescriptionAttribute("Is this Bindable ")> _
        Public Property ACTBindable() As Boolean
            Get
                ' As in ButtonActivityGallanex, the getter always returns False regardless of the
                ' stored field.
                Return False
            End Get
            Set(ByVal value As Boolean)
                _ACTBindable = value
            End Set
        End Property
        Private _ACTBindable As Boolean = True
        '################################################################
        <Browsable(False)>
        Public ReadOnly Property ACTPropertyName()
            Get
                Return "Text"
            End Get
        End Property

        '=========================================================
        <Browsable(False)>
        Public Property isEnabled() As Boolean
            Get
                Return _isEnabled
            End Get
            Set(ByVal value As Boolean)
                _isEnabled = value

                'Invert control color if not enabled
                If value = False Then
                    ' Without a Parent yet, the inherited default is used. Enabled is not changed,
                    ' so Click still fires.
                    If Parent Is Nothing Then Me.ResetBackColor() Else Me.BackColor = Parent.BackColor

                Else
                    Me.BackColor = Color.White
                End If

                'Paint the marker
                Me.Invalidate()
            End Set
        End Property
        Private _isEnabled As Boolean = True
        '=================================================================
        <Browsable(False)>
        Public Property isVisible() As Boolean
            Get
                Return _isVisible
            End Get
            Set(ByVal value As Boolean)
                _isVisible = value
                'Paint the marker
                Me.Invalidate()
            End Set
        End Property
        Private _isVisible As Boolean = True
        '=========================================================
        <Browsable(True)>
        Public Property Tooltip() As String
            Get
                ' Hides ButtonGallanex.Tooltip and keeps a separate value.
                Return _tooltip
            End Get
            Set(ByVal value As String)
                _tooltip = value
                Me.Invalidate()
            End Set
        End Property
        Private _tooltip As String = String.Empty
        Private _ACTisRemovable As Boolean = True


#Region "Constructors"
        ''' <summary>
        ''' DialogResult None lets a click run the script without ending a dialog. The wider
        ''' 140-pixel default fits the longer caption.
        ''' </summary>
        Public Sub New()
            MyBase.New()

            '=========================================
            Me.UseVisualStyleBackColor = True
            Me.DialogResult = DialogResult.None
            MyBase.Text = "Create History"
            Me.Width = 140
            Me.Height = 30

            '==========================================
            If Me.DesignMode Then
                ' The marker bitmaps come from resources embedded in the executing assembly. A
                ' wrong resource name makes GetManifestResourceStream return Nothing, and the
                ' Bitmap constructor then throws.
                imgNotEnabled = New System.Drawing.Bitmap(System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream("Gallanex.Common.Classes.ButtonMarker_RedON.bmp"))
                imgNotVisible = New System.Drawing.Bitmap(System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream("Gallanex.Common.Classes.ButtonMarker_BlueON.bmp"))
                ' Fuchsia pixels become transparent, so only the marker's shape shows over the
                ' button face.
                imgNotEnabled.MakeTransparent(System.Drawing.Color.Fuchsia)
                imgNotVisible.MakeTransparent(System.Drawing.Color.Fuchsia)
                ' The images and the Paint handler are set up together in this block, so MyPaint
                ' is only attached once both bitmaps exist.
                Me.SetStyle(ControlStyles.UserPaint, True)
                AddHandler Me.Paint, AddressOf MyPaint
            End If

            ' Default script: its lines are joined with vbCr, the apostrophe lines are VB
            ' comments, and only the AttachFile call does work. A value the form sets after
            ' construction replaces this default.
            Me.ACTCodeSnippet = "'--------------------------------------------------" & vbCr & "' Attach a file" & vbCr & "'--------------------------------------------------" & vbCr & " HostApplication.UIHistoryManager.AttachFile()"


        End Sub

        ''' --------------------------------------------------------------------
        ''' <summary>
        ''' Draw the markers when in design mode
        ''' </summary>
        ''' <param name="sender"></param>
        ''' <param name="e"></param>
        ''' --------------------------------------------------------------------
        Protected Sub MyPaint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)


            'Set location
            If isEnabled = False Then
                ' Same bottom-right placement and overlap rule as in ButtonActivityGallanex.
                e.Graphics.DrawImage(imgNotEnabled, e.ClipRectangle.Width - imgNotEnabled.Width, e.ClipRectangle.Height - imgNotEnabled.Height)
            End If
            If isVisible = False Then
                e.Graphics.DrawImage(imgNotVisible, e.ClipRectangle.Width - imgNotVisible.Width, e.ClipRectangle.Height - imgNotVisible.Height)
            End If
        End Sub

        Private imgNotEnabled As Drawing.Bitmap = Nothing
        Private imgNotVisible As Drawing.Bitmap = Nothing
#End Region

        Private Sub Me_Changed() Handles MyBase.TextChanged
            Try

            Catch ex As Exception
                Throw ex
            End Try
        End Sub

        'Runs the code as defined
        '------------------------
        Private Sub Button_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Click

            ' Skipped in design mode so that clicks inside the forms designer do not run the
            ' script.
            If Not Me.DesignMode Then
                Try

                    ' A new CompilerDynamicVB is created on each click, receiving the current host
                    ' objects and the containing form.
                    Dim vbCompilerServices As New CompilerDynamicVB(HostApplication, HostFramework, Me.FindForm)

                    ' If ACTCodeSnippet is Nothing, ToString throws NullReferenceException, and
                    ' the Catch below logs it like any other failure.
                    vbCompilerServices.Run(Me.ACTCodeSnippet.ToString, False, True, Me.FindForm)
                Catch ex As Exception
                    ' Errors are logged under "RunCode" and swallowed, so a failing script never
                    ' propagates out of the Click handler.
                    LogError.Write(ex, "RunCode")
                End Try
            End If


        End Sub

        Private _ACTFieldType As Framework.Database.FieldDataType


        <Browsable(True)>
        <TypeConverter(GetType(ACTTableTypeConverterWithEntity))>
        <Category("ACT!")> _
        Public Property EntityName() As String
            Get
                Return _EntityName
            End Get
            Set(ByVal value As String)
                _EntityName = value
            End Set
        End Property
        Private _EntityName As String = String.Empty
        Private _EntityDescriptor As Framework.CustomEntities.CustomEntityDescriptor
        <Browsable(True)>
        Public Property EntityDescriptor() As Framework.CustomEntities.CustomEntityDescriptor
            Get
                Return _EntityDescriptor
            End Get
            Set(ByVal value As Framework.CustomEntities.CustomEntityDescriptor)
                _EntityDescriptor = value
            End Set
        End Property
        Private _EntityManager As ACT.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)

        <Browsable(False)>
        Public Property EntityManager() As ACT.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
            Get
                Return _EntityManager
            End Get
            Set(ByVal value As ACT.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex))
                _EntityManager = value
            End Set
        End Property
        Private _EntityBindingSource As BindingSource

        <Browsable(False)>
        Public Property EntityBindingSource() As BindingSource
            Get
                Return _EntityBindingSource
            End Get
            Set(ByVal value As BindingSource)
                _EntityBindingSource = value
            End Set
        End Property
        Private _EntityList As ACT.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex)

        <Browsable(False)>
        Public Property EntityList() As ACT.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex)
            Get
                Return _EntityList
            End Get
            Set(ByVal value As ACT.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex))
                _EntityList = value
            End Set
        End Property
        <Browsable(False)>
        Public ReadOnly Property EntityDisplayName() As String
            Get
                ' Like the activity button, this throws NullReferenceException until
                ' EntityDescriptor is set.
                Return EntityDescriptor.DisplayName
            End Get
        End Property
        <Browsable(False)>
        Public Property EntityIcon() As Drawing.Icon
            Get
                Return _EntityIcon
            End Get
            Set(ByVal value As Drawing.Icon)
                _EntityIcon = value
            End Set
        End Property
        Private _EntityIcon As Drawing.Icon
        <Browsable(False)>
        Public Property EntityBitMap() As Drawing.Bitmap
            Get
                Return _EntityBitMap
            End Get
            Set(ByVal value As Drawing.Bitmap)
                _EntityBitMap = value
            End Set
        End Property
        Private _EntityBitMap As Drawing.Bitmap

    End Class
End Namespace
