' A checked combo box that holds ACT! settings as plain property values for the designer and other
' code to read: bound field name, security string, removability and bindability. It also adds
' enabled, visible and tooltip flags that only store state and repaint. Each setter writes
' straight into a backing field declared further down, and each getter returns it unchanged. The
' enabled flag works with OnParentChanged, so that a disabled control takes its parent's back
' colour whether the flag is cleared before or after the control gets a parent.
Imports System.ComponentModel
Imports Act.Framework
Imports Act.Framework.Database

Namespace CustomControls

    ''' <summary>
    ''' Janus GridEX checked combo box that carries the same ACT! field, security and removability
    ''' settings as the other custom controls.
    ''' </summary>
    <System.Drawing.ToolboxBitmap(GetType(System.Windows.Forms.ComboBox))> _
    Public Class ComboBoxCheckedGallanex
        Inherits Janus.Windows.GridEX.EditControls.CheckedComboBox

#Region "Control variables "

#End Region

#Region "Control Properties "

        ''' <summary>
        ''' Only delegates to the base checked combo box, so a new control's ACT! state comes
        ''' entirely from the field initializers below.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub


#End Region


#Region " iControlCoreGallanex Implementation "
        <Browsable(False)> _
        Public ReadOnly Property ACTFieldType() As Database.FieldDataType
            Get
                ' Always reports the same field type, the enum member with value 1, whatever
                ' ACTField is set to.
                Return CType(1, Database.FieldDataType)
            End Get
        End Property

        ''' <summary>
        ''' Hidden from the property grid, and values go through DesignerTypeConverter.
        ''' DefaultValue(True) makes the designer treat True as the unchanged value, which matches
        ''' the backing field's initializer.
        ''' </summary>
        <TypeConverter(GetType(DesignerTypeConverter))> _
        <DefaultValue(True)> _
        <Browsable(False)> _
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

        ''' <summary>
        ''' ACTCustomTableFieldList supplies the designer's choices. The chosen string is stored as
        ''' given, with no check that it names an existing field.
        ''' </summary>
        <TypeConverter(GetType(ACTCustomTableFieldList))> _
           <Browsable(True)> _
           <Category("ACT!")> _
           <Description("Set the ACT! field ")> _
        Public Property ACTField() As String
            Get
                Return Me._ACTField
            End Get
            Set(ByVal value As String)
                Me._ACTField = value
            End Set
        End Property

        ''' <summary>
        ''' Edited through myFormPropertyEditor. The resulting users/teams string is kept verbatim
        ''' and is not interpreted anywhere in this control.
        ''' </summary>
        <Category("ACT!")> _
                 <Description("The users and/or teams which have privileges to this feild")> _
                 <Browsable(True)> _
                <Editor(GetType(_ComponentEditors.myFormPropertyEditor), _
                GetType(System.Drawing.Design.UITypeEditor))> _
                Public Property ACTSecurity() As String
            Get
                Return Me._ACTSecurity
            End Get
            Set(ByVal value As String)
                Me._ACTSecurity = value
            End Set

        End Property

        <Browsable(False)> _
        <Category("ACT!")> _
        <Description("Is this Bindable ")> _
        Public Property ACTBindable() As Boolean
            Get
                Return Me._ACTBindable
            End Get
            Set(ByVal value As Boolean)
                Me._ACTBindable = value
            End Set
        End Property

        ''' <summary>
        ''' Bindings target Values on this control, where the checked list box uses Value and the
        ''' button uses Text.
        ''' </summary>
        <Browsable(False)> _
       Public ReadOnly Property ACTPropertyName() As Object
            Get
                Return "Values"
            End Get
        End Property

        ''' <summary>
        ''' Leaves the base Enabled property untouched and only changes appearance. True paints the
        ''' back colour white. False copies the parent's back colour if a parent exists, and
        ''' otherwise leaves the colour for OnParentChanged to set.
        ''' </summary>
        <Browsable(False)> _
        Public Property isEnabled() As Boolean

            Get
                Return Me._isEnabled
            End Get
            Set(ByVal value As Boolean)
                Me._isEnabled = value
                ' Set before the control has a parent, the back colour is copied once a parent
                ' is assigned (OnParentChanged).
                If Not value Then
                    If Me.Parent IsNot Nothing Then MyBase.BackColor = Me.Parent.BackColor
                Else
                    MyBase.BackColor = Drawing.Color.White
                End If
                MyBase.Invalidate()
            End Set
        End Property
        ''' <summary>
        ''' The base handler runs first so the ParentChanged event is raised before the colour
        ''' update. For example, a disabled control placed on a grey panel turns grey, while an
        ''' enabled one keeps its current colour.
        ''' </summary>
        Protected Overrides Sub OnParentChanged(ByVal e As EventArgs)
            MyBase.OnParentChanged(e)
            If Not Me._isEnabled AndAlso Me.Parent IsNot Nothing Then MyBase.BackColor = Me.Parent.BackColor
        End Sub

        ''' <summary>
        ''' Only stores the flag and repaints; the base Visible property is not changed, so the
        ''' control stays shown.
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
        ''' <summary>
        ''' The text is kept for other code to read, and no tooltip component is attached here.
        ''' Setting it only forces a repaint.
        ''' </summary>
        <Browsable(True)> _
<Category("Custom")> _
        Public Property Tooltip() As String
            Get
                Return Me._tooltip
            End Get
            Set(ByVal value As String)
                Me._tooltip = value
                MyBase.Invalidate()
            End Set
        End Property

#End Region

#Region "Property Variables "
        ''' <summary>
        ''' These initializers define a fresh control's state: empty field and security strings, and
        ''' enabled, visible, bindable and removable all True.
        ''' </summary>
        Dim _ACTField As String = String.Empty
        Dim _ACTBindable As Boolean = True
        Dim _isEnabled As Boolean = True
        Dim _isVisible As Boolean = True
        Dim _tooltip As String = String.Empty
        Dim _ACTisRemovable As Boolean = True


        Dim _ACTFieldType As Database.FieldDataType
        Dim _ACTSecurity As String = String.Empty

#End Region


#Region "Private Methods "
        ''' <summary>
        ''' Runs on each TextChanged raised by this control, and any exception from the Try body is
        ''' rethrown to the code that raised the event.
        ''' </summary>
        Private Sub Me_Changed() _
             Handles Me.TextChanged
            Try

            Catch ex As System.Exception
                Throw (ex)
            End Try
        End Sub

#End Region

#Region "Protected events"

#End Region


    End Class
   
End Namespace
