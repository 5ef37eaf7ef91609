' Subclasses stock WinForms controls and components, plus a UITabPage, so they can carry extra
' ACT! settings in the form designer. Most of them add an ACTisRemovable flag and a tooltip
' string. ListViewGallanex and RadioButtonGallanex also store the ACT! field they bind to and a
' security string, and report a fixed field type and the name of a base-control property as text.
' The properties keep their values in private fields for the property grid, and ACTSecurity is
' edited through _ComponentEditors.myFormPropertyEditor. The isEnabled and isVisible flags change
' only back colour and repainting, never the base Enabled or Visible.
Imports Gallanex.Common.Classes.CustomControls
Imports System.ComponentModel
Imports System.Windows.Forms
Imports Act.Framework.Database
Imports System.Drawing.Design

Namespace CustomControls
    ''' <summary>
    ''' ListView subclass that carries the full set of ACT! designer properties; ToolboxBitmap
    ''' reuses the stock ListView icon for the toolbox entry.
    ''' </summary>
    <ToolboxBitmap(GetType(System.Windows.Forms.ListView))> Public Class ListViewGallanex : Inherits ListView
        ''' <summary>
        ''' Backing fields start as empty text or True, so a newly dropped control reports no field,
        ''' no security entries, bindable, enabled, visible and removable until the designer sets
        ''' otherwise.
        ''' </summary>
        Private _ACTField As String = String.Empty
        Private _ACTBindable As Boolean = True
        Private _isEnabled As Boolean = True
        Private _isVisible As Boolean = True
        Private _tooltip As String = String.Empty
        Private _ACTisRemovable As Boolean = True
        Private _ACTFieldType As FieldDataType
        Private _ACTSecurity As String = String.Empty
        Public Sub New()
            MyBase.New()
        End Sub
        ''' <summary>
        ''' Returns the constant CharacterCode rather than a stored value, so every ListViewGallanex
        ''' reports the same ACT! field type whatever field ACTField names.
        ''' </summary>
        <Browsable(False)> Public ReadOnly Property ACTFieldType() As FieldDataType
            Get
                Return FieldDataType.CharacterCode
            End Get
        End Property
        ''' <summary>
        ''' The backing field is Boolean, so an assigned string goes through VB's implicit
        ''' String-to-Boolean conversion and the getter hands back "True" or "False"; text that
        ''' conversion cannot read throws InvalidCastException.
        ''' </summary>
        <Browsable(False)> <DefaultValue(True)> <Category("ACT!")> <DescriptionAttribute("Can the end-user remove this control from the form.")> <TypeConverterAttribute(GetType(DesignerTypeConverter))> Overloads Property ACTisRemovable() As String
            Get
                Return Me._ACTisRemovable
            End Get
            Set(ByVal value As String)
                Me._ACTisRemovable = value
            End Set
        End Property
        ''' <summary>
        ''' The chosen field name is kept as plain text; the setter does no checking, so any string,
        ''' including an empty one, is stored as given.
        ''' </summary>
        <Category("ACT!")> <DescriptionAttribute("Set the ACT! field ")> <Browsable(True)> <TypeConverterAttribute(GetType(ACTCustomTableFieldList))> _
Property ACTField() As String
            Get
                Return Me._ACTField
            End Get
            Set(ByVal value As String)
                Me._ACTField = value
            End Set
        End Property
        ''' <summary>
        ''' The ellipsis opens _ComponentEditors.myFormPropertyEditor, which matches the property
        ''' name ACTSecurity to an EditorSecurity editor and stores its GetTeamsString result here,
        ''' so renaming this property breaks that match.
        ''' </summary>
        <Category("ACT!")> <DescriptionAttribute("The users and/or teams which have privileges to this feild")> <Browsable(True)> <System.ComponentModel.Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(UITypeEditor))> _
    Property ACTSecurity() As String
            Get
                Return Me._ACTSecurity
            End Get
            Set(ByVal value As String)
                Me._ACTSecurity = value
            End Set
        End Property

        ''' <summary>
        ''' Hidden from the property grid; the setter only records the flag and nothing in this
        ''' class reacts to it.
        ''' </summary>
        <Category("ACT!")> <DescriptionAttribute("Is this Bindable ")> <Browsable(False)> _
        Overloads Property ACTBindable() As Boolean
            Get
                Return Me._ACTBindable
            End Get
            Set(ByVal value As Boolean)
                Me._ACTBindable = value
            End Set
        End Property
        ''' <summary>
        ''' Declared without As, so it is typed Object; it returns the literal property name
        ''' SelectedItems as text, not the selection itself.
        ''' </summary>
        <Browsable(False)> Public ReadOnly Property ACTPropertyName()
            Get
                Return "SelectedItems"
            End Get
        End Property
        ''' <summary>
        ''' Unlike the base Enabled, this flag leaves input handling alone: setting it only swaps
        ''' the back colour and forces a repaint.
        ''' </summary>
        <Browsable(False)> Public Property isEnabled() As Boolean
            Get
                Return Me._isEnabled
            End Get
            Set(ByVal value As Boolean)
                Me._isEnabled = value
                ' False reads Me.Parent, so the control must already sit in a container when the
                ' flag is cleared; True always sets White, replacing any BackColor chosen earlier.
                If value = False Then
                    Me.BackColor = Me.Parent.BackColor
                Else
                    Me.BackColor = Color.White
                End If
                Me.Invalidate()
            End Set
        End Property
        ''' <summary>
        ''' Only records the flag and repaints; the base Visible property is not touched, so the
        ''' list stays on screen whatever value is set.
        ''' </summary>
        <Browsable(False)> Public Property isVisible() As Boolean
            Get
                Return Me._isVisible
            End Get
            Set(ByVal value As Boolean)
                Me._isVisible = value
                Me.Invalidate()
            End Set
        End Property
        ''' <summary>
        ''' The text is stored and the control repainted, but nothing in this class passes it to a
        ''' ToolTip component.
        ''' </summary>
        <Browsable(True)> <Category("Custom")> Public Property Tooltip() As String
            Get
                Return Me._tooltip
            End Get
            Set(ByVal value As String)
                Me._tooltip = value
                Me.Invalidate()
            End Set
        End Property
        Private Sub Me_Changed() Handles Me.SelectedIndexChanged
            Try
            Catch ex As Exception
                Throw ex
            End Try
        End Sub

    End Class
End Namespace
Partial Friend Class PictureGallanex : Inherits PictureBox

    ''' <summary>
    ''' MyClass.New calls this class's own parameterless constructor, so InitializeComponent runs
    ''' first; only then is the picture box added to the container, which ties its disposal to the
    ''' container's.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New(ByVal container As System.ComponentModel.IContainer)
        MyClass.New()

        'Required for Windows.Forms Class Composition Designer support
        If (container IsNot Nothing) Then
            ' A Nothing container is allowed and simply skips registration.
            container.Add(Me)
        End If

    End Sub

    ''' <summary>
    ''' MyBase.New must come first so the PictureBox base is built before InitializeComponent
    ''' configures it.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

End Class
Namespace CustomControls
    ''' <summary>
    ''' Separate from the Friend PictureGallanex in Gallanex.Common.Classes; this one adds nothing to
    ''' PictureBox.
    ''' </summary>
    <ToolboxBitmap(GetType(System.Windows.Forms.PictureBox))> Public Class PictureGallanex : Inherits Windows.Forms.PictureBox
        Public Sub New()
            MyBase.New()
        End Sub
    End Class
    ''' <summary>
    ''' ProgressBar subclass with only the Tooltip and ACTisRemovable extras; it has no ACT! field
    ''' binding, so there is no ACTField, ACTFieldType or ACTPropertyName.
    ''' </summary>
    <ToolboxBitmap(GetType(System.Windows.Forms.ProgressBar))> Public Class ProgressBarGallanex : Inherits Windows.Forms.ProgressBar
        Private _ACTisRemovable As Boolean = True
        Private _tooltip As String = String.Empty
        Public Sub New()
            MyBase.New()
        End Sub
        ''' <summary>
        ''' Same store-and-repaint behaviour as ListViewGallanex.Tooltip; the base ProgressBar does
        ''' not use this text.
        ''' </summary>
        <Browsable(True)> <Category("Custom")> Public Property Tooltip() As String
            Get
                Return Me._tooltip
            End Get
            Set(ByVal value As String)
                Me._tooltip = value
                Me.Invalidate()
            End Set
        End Property
        ''' <summary>
        ''' Same String-over-Boolean rule as ListViewGallanex: only "True" or "False" can be set.
        ''' </summary>
        <Browsable(False)> <DefaultValue(True)> <Category("ACT!")> <DescriptionAttribute("Can the end-user remove this control from the form.")> <TypeConverterAttribute(GetType(DesignerTypeConverter))> _
Overloads Property ACTisRemovable() As String
            Get
                Return Me._ACTisRemovable
            End Get
            Set(ByVal value As String)
                Me._ACTisRemovable = value
            End Set
        End Property
    End Class
    ''' <summary>
    ''' RadioButton subclass that mirrors ListViewGallanex member for member; only ACTFieldType,
    ''' ACTPropertyName and the handled change event differ.
    ''' </summary>
    <ToolboxBitmap(GetType(System.Windows.Forms.RadioButton))> Public Class RadioButtonGallanex : Inherits RadioButton
        Private _ACTField As String = String.Empty
        Private _ACTBindable As Boolean = True
        Private _isEnabled As Boolean = True
        Private _isVisible As Boolean = True
        Private _tooltip As String = String.Empty
        Private _ACTisRemovable As Boolean = True
        Private _ACTFieldType As FieldDataType
        Private _ACTSecurity As String = String.Empty
        Public Sub New()
            MyBase.New()
        End Sub
        ''' <summary>
        ''' Fixed at FieldDataType.Boolean, which matches the two-state value a radio button holds.
        ''' </summary>
        <Browsable(False)> Public ReadOnly Property ACTFieldType() As FieldDataType
            Get
                Return FieldDataType.Boolean
            End Get
        End Property
        ''' <summary>
        ''' Same String-over-Boolean rule as ListViewGallanex: only "True" or "False" can be set.
        ''' </summary>
        <Browsable(False)> <DefaultValue(True)> <Category("ACT!")> <DescriptionAttribute("Can the end-user remove this control from the form.")> <TypeConverterAttribute(GetType(DesignerTypeConverter))> Overloads Property ACTisRemovable() As String
            Get
                Return Me._ACTisRemovable
            End Get
            Set(ByVal value As String)
                Me._ACTisRemovable = value
            End Set
        End Property
        <Category("ACT!")> <DescriptionAttribute("Set the ACT! field ")> <Browsable(True)> <TypeConverterAttribute(GetType(ACTCustomTableFieldList))> _
Property ACTField() As String
            Get
                Return Me._ACTField
            End Get
            Set(ByVal value As String)
                Me._ACTField = value
            End Set
        End Property
        <Category("ACT!")> <DescriptionAttribute("The users and/or teams which have privileges to this feild")> <Browsable(True)> <System.ComponentModel.Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(UITypeEditor))> _
    Property ACTSecurity() As String
            Get
                Return Me._ACTSecurity
            End Get
            Set(ByVal value As String)
                Me._ACTSecurity = value
            End Set
        End Property

        <Category("ACT!")> <DescriptionAttribute("Is this Bindable ")> <Browsable(False)> _
        Overloads Property ACTBindable() As Boolean
            Get
                Return Me._ACTBindable
            End Get
            Set(ByVal value As Boolean)
                Me._ACTBindable = value
            End Set
        End Property
        ''' <summary>
        ''' Object-typed like the ListView version; it returns the literal Checked, the RadioButton
        ''' property whose True or False state lines up with the Boolean field type above.
        ''' </summary>
        <Browsable(False)> Public ReadOnly Property ACTPropertyName()
            Get
                Return "Checked"
            End Get
        End Property
        ''' <summary>
        ''' Same back-colour swap as ListViewGallanex.isEnabled: False adopts the parent's colour,
        ''' so a parent is required, and True sets White; the base Enabled and checking behaviour
        ''' are unaffected.
        ''' </summary>
        <Browsable(False)> Public Property isEnabled() As Boolean
            Get
                Return Me._isEnabled
            End Get
            Set(ByVal value As Boolean)
                Me._isEnabled = value
                If value = False Then
                    Me.BackColor = Me.Parent.BackColor
                Else
                    Me.BackColor = Color.White
                End If
                Me.Invalidate()
            End Set
        End Property


        ''' <summary>
        ''' Stores the flag and repaints only; the button's own Visible keeps its value.
        ''' </summary>
        <Browsable(False)> Public Property isVisible() As Boolean
            Get
                Return Me._isVisible
            End Get
            Set(ByVal value As Boolean)
                Me._isVisible = value
                Me.Invalidate()
            End Set
        End Property
        <Browsable(True)> <Category("Custom")> Public Property Tooltip() As String
            Get
                Return Me._tooltip
            End Get
            Set(ByVal value As String)
                Me._tooltip = value
                Me.Invalidate()
            End Set
        End Property
        Private Sub Me_Changed() Handles Me.CheckedChanged
            Try
            Catch ex As Exception
                Throw ex
            End Try
        End Sub
    End Class
    ''' <summary>
    ''' Tab page built on UITabPage rather than the WinForms TabPage, although the toolbox icon
    ''' comes from TabPage; it adds only Tooltip and ACTisRemovable.
    ''' </summary>
    <ToolboxBitmap(GetType(System.Windows.Forms.TabPage))> Public Class TabPageGallanex : Inherits Janus.Windows.UI.Tab.UITabPage
        Private _ACTisRemovable As Boolean = True
        Private _tooltip As String = String.Empty
        Public Sub New()
            MyBase.New()
        End Sub
        <Browsable(True)> <Category("Custom")> Public Property Tooltip() As String
            Get
                Return Me._tooltip
            End Get
            Set(ByVal value As String)
                Me._tooltip = value
                Me.Invalidate()
            End Set
        End Property
        <Browsable(False)> <DefaultValue(True)> <Category("ACT!")> <DescriptionAttribute("Can the end-user remove this control from the form.")> <TypeConverterAttribute(GetType(DesignerTypeConverter))> _
Overloads Property ACTisRemovable() As String
            Get
                Return Me._ACTisRemovable
            End Get
            Set(ByVal value As String)
                Me._ACTisRemovable = value
            End Set
        End Property
    End Class
    ''' <summary>
    ''' Timer is a component, not a control, so it has no surface to repaint.
    ''' </summary>
    <ToolboxBitmap(GetType(System.Windows.Forms.Timer))> Public Class TimerGallanex : Inherits Windows.Forms.Timer
        Private _ACTisRemovable As Boolean = True
        Private _tooltip As String = String.Empty
        Public Sub New()
            MyBase.New()
        End Sub
        ''' <summary>
        ''' Because a Timer cannot be invalidated, this setter only stores the text.
        ''' </summary>
        <Browsable(True)> <Category("Custom")> Public Property Tooltip() As String
            Get
                Return Me._tooltip
            End Get
            Set(ByVal value As String)
                Me._tooltip = value
            End Set
        End Property
        <Browsable(False)> <DefaultValue(True)> <Category("ACT!")> <DescriptionAttribute("Can the end-user remove this control from the form.")> <TypeConverterAttribute(GetType(DesignerTypeConverter))> _
Overloads Property ACTisRemovable() As String
            Get
                Return Me._ACTisRemovable
            End Get
            Set(ByVal value As String)
                Me._ACTisRemovable = value
            End Set
        End Property
    End Class
    ''' <summary>
    ''' ToolTip subclass whose own Tooltip property is a separate stored string; it plays no part in
    ''' the text the base ToolTip shows for any control.
    ''' </summary>
    <ToolboxBitmap(GetType(System.Windows.Forms.ToolTip))> Public Class TooltipGallanex : Inherits Windows.Forms.ToolTip
        Private _ACTisRemovable As Boolean = True
        Private _tooltip As String = String.Empty
        Public Sub New()
            MyBase.New()
        End Sub
        ''' <summary>
        ''' The setter only stores the text, because ToolTip is a component with nothing to
        ''' invalidate.
        ''' </summary>
        <Browsable(True)> <Category("Custom")> Public Property Tooltip() As String
            Get
                Return Me._tooltip
            End Get
            Set(ByVal value As String)
                Me._tooltip = value
            End Set
        End Property
        <Browsable(False)> <DefaultValue(True)> <Category("ACT!")> <DescriptionAttribute("Can the end-user remove this control from the form.")> <TypeConverterAttribute(GetType(DesignerTypeConverter))> _
        Overloads Property ACTisRemovable() As String
            Get
                Return Me._ACTisRemovable
            End Get
            Set(ByVal value As String)
                Me._ACTisRemovable = value
            End Set
        End Property
    End Class
    ''' <summary>
    ''' TreeNode is not a Control, so there is nothing to invalidate and no Tooltip is added; only
    ''' ACTisRemovable is carried.
    ''' </summary>
    <ToolboxBitmap(GetType(System.Windows.Forms.TreeNode))> Public Class TreeNodeGallanex : Inherits System.Windows.Forms.TreeNode
        Private _ACTisRemovable As Boolean = True
        Public Sub New()
            MyBase.New()
        End Sub
        <Browsable(False)> <DefaultValue(True)> <Category("ACT!")> <DescriptionAttribute("Can the end-user remove this control from the form.")> <TypeConverterAttribute(GetType(DesignerTypeConverter))> _
        Overloads Property ACTisRemovable() As String
            Get
                Return Me._ACTisRemovable
            End Get
            Set(ByVal value As String)
                Me._ACTisRemovable = value
            End Set
        End Property
    End Class
    ''' <summary>
    ''' TreeView subclass with the same Tooltip and ACTisRemovable pair as ProgressBarGallanex.
    ''' </summary>
    <ToolboxBitmap(GetType(System.Windows.Forms.TreeView))> Public Class TreeViewGallanex : Inherits Windows.Forms.TreeView
        Private _ACTisRemovable As Boolean = True
        Private _tooltip As String = String.Empty
        Public Sub New()
            MyBase.New()
        End Sub
        <Browsable(True)> <Category("Custom")> Public Property Tooltip() As String
            Get
                Return Me._tooltip
            End Get
            Set(ByVal value As String)
                Me._tooltip = value
                Me.Invalidate()
            End Set
        End Property
        <Browsable(False)> <DefaultValue(True)> <Category("ACT!")> <DescriptionAttribute("Can the end-user remove this control from the form.")> <TypeConverterAttribute(GetType(DesignerTypeConverter))> _
Overloads Property ACTisRemovable() As String
            Get
                Return Me._ACTisRemovable
            End Get
            Set(ByVal value As String)
                Me._ACTisRemovable = value
            End Set
        End Property
    End Class
End Namespace
