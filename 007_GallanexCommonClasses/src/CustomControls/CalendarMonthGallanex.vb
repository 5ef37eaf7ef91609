' Extends the standard month calendar with designer-facing settings that name an entity, a field
' to bind, a security setting and a removable flag. ACTPropertyName reports SelectionStart as the
' bound property, and ACTFieldType is fixed to the date type. The isEnabled, isVisible and Tooltip
' flags store their value and force a repaint; isEnabled also recolours the background. When the
' constructor sees DesignMode as true, it loads two marker bitmaps, switches to user painting and
' hooks MyPaint. MyPaint then stamps a marker in the bottom-right corner for each flag that is
' false.
Imports Act.Framework.CustomEntities
Imports Act.Framework.Database
Imports System.ComponentModel


Namespace CustomControls
<System.Drawing.ToolboxBitmap(GetType(System.Windows.Forms.MonthCalendar))> _
Public Class CalendarMonthGallanex
    Inherits MonthCalendar

#Region " Extended "
    Private _ACTField As String = string.Empty
    Private _ACTBindable As [Boolean] = True
    Private _isEnabled As [Boolean] = True
    Private _isVisible As [Boolean] = True
    Private _tooltip As String = String.Empty

    <Browsable(false)> _
    Public ReadOnly Property ACTFieldType() As FieldDataType
        Get
            ' Always the date type, whatever field name ACTField holds.
            Return FieldDataType.ddDate
        End Get
    End Property
    Private _ACTisRemovable As [Boolean] = True
    Private _ACTFieldType As FieldDataType
    
    
    ''' <summary>
    ''' Exposed as a string so the designer converter can edit it, while the value is kept as a
    ''' Boolean; the getter turns it into "True" or "False".
    ''' </summary>
    <TypeConverter(GetType(DesignerTypeConverter))> _
    <Browsable(false)> _
    <DefaultValue(True)> _
    <System.ComponentModel.Description("Can the end-user remove this control from the form.")> _
    <Category("ACT!")> _
    Public Property ACTisRemovable() As String
        Get
            Return _ACTisRemovable
        End Get
        Set(value As String)
            ' CBool accepts "True", "False" and numeric text such as "0"; any other text throws
            ' InvalidCastException, and the stored flag is left unchanged.
            _ACTisRemovable = CBool(value)
        End Set
    End Property
    <Category("ACT!")> _
    <Browsable(True)> _
    <System.ComponentModel.Description("Set the ACT! field ")> _
    <TypeConverter(GetType(ACTCustomTableFieldList))> _
    Public Property ACTField() As String
        Get
            Return _ACTField
        End Get
        Set(value As String)
            _ACTField = value
        End Set
    End Property

    Private _ACTSecurity As String = String.Empty
    <Category("ACT!")> _
    <Browsable(True)> _
    <Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor))> _
    <System.ComponentModel.Description("The users and/or teams which have privileges to this feild")> _
    Public Property ACTSecurity() As String
        Get
            Return _ACTSecurity
        End Get
        Set(value As String)
            _ACTSecurity = value
        End Set
    End Property
    Private _EntityName As String = String.Empty
    <Category("ACT!")> _
    <Browsable(True)> _
    <TypeConverter(GetType(ACTTableTypeConverterWithEntity))> _
    Public Property EntityName() As String
        Get
            Return _EntityName
        End Get
        Set(value As String)
            _EntityName = value
        End Set
    End Property

    <Browsable(False)> _
    <System.ComponentModel.Description("Is this Bindable ")> _
    Public Property ACTBindable() As [Boolean]
        Get
            Return _ACTBindable
        End Get
        Set(value As [Boolean])
            _ACTBindable = value
        End Set
    End Property
    ''' <summary>
    ''' Names the calendar property that holds the bound value; SelectionStart is the first date of
    ''' the current selection.
    ''' </summary>
    <Browsable(False)> _
     Public ReadOnly Property ACTPropertyName() As Object
        Get
            Return "SelectionStart"
        End Get
    End Property
#End Region
#Region "IsEnabled"
    <Browsable(False)> _
    Public Property isEnabled As [Boolean]
        Get
            Return _isEnabled
        End Get
        Set(value As [Boolean])
            _isEnabled = value
             ' A disabled control takes the parent's colour, when it has a parent, and an enabled
             ' one turns white.
             If value = False Then Me.BackColor = If(Parent IsNot Nothing, Parent.BackColor, Me.BackColor) Else Me.BackColor = System.Drawing.Color.White
            ' Repaints so that MyPaint adds or drops the red marker.
            Invalidate()

        End Set
    End Property
#End Region
#Region "isVisable"
    <Browsable(False)> _
        Public Property isVisible As [Boolean]
        Get
            Return _isVisible
        End Get
        Set(value As [Boolean])
            _isVisible = value
            ' Only the stored flag and the marker change here; the control's own Visible property
            ' is untouched.
            Invalidate()

        End Set
    End Property
#End Region
#Region "Tooltip"
    <Browsable(True)> _
    <Category("Custom")> _
       Public Property Tooltip As String
        Get
            Return _tooltip
        End Get
        Set(value As String)
            _tooltip = value
            Invalidate()
        End Set
    End Property
#End Region


    ''' <summary>
    ''' These stay Nothing unless the design-mode branch of the constructor loads them. MyPaint is
    ''' hooked only in that same branch, so it always has both images.
    ''' </summary>
    Private imgNotEnabled As Bitmap = Nothing
    Private imgNotVisible As Bitmap = Nothing

    Public Sub New()

        If Me.DesignMode = True Then
            ' The bitmaps are read from resources embedded in this assembly, so the names must
            ' match the embedded resource names exactly.
            imgNotEnabled = New Bitmap(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("Gallanex.Common.Classes.ButtonMarker_RedON.bmp"))
            imgNotVisible = New Bitmap(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("Gallanex.Common.Classes.ButtonMarker_BlueON.bmp"))

            ' Fuchsia pixels become transparent, so only the marker shape covers the calendar.
            imgNotEnabled.MakeTransparent(Color.Fuchsia)
            imgNotVisible.MakeTransparent(Color.Fuchsia)

            ' UserPaint makes the control raise Paint for its own drawing, which MyPaint relies
            ' on.
            Me.SetStyle(ControlStyles.UserPaint, True)
            AddHandler Me.Paint, AddressOf MyPaint

        End If
    End Sub

#Region "Event Handlers"

    Protected Sub MyPaint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)
 
            If isEnabled = False Then
                ' The marker's top-left corner is the clip size minus the image size; for example,
                ' a 200x150 clip and a 16x16 image give the point (184,134).
                e.Graphics.DrawImage(imgNotEnabled, e.ClipRectangle.Width - imgNotEnabled.Width, e.ClipRectangle.Height - imgNotEnabled.Height)
            End If
            If isVisible = False Then
                ' Both markers share the same corner, so when both flags are false the blue one is
                ' drawn last, over the red.
                e.Graphics.DrawImage(imgNotVisible, e.ClipRectangle.Width - imgNotVisible.Width, e.ClipRectangle.Height - imgNotVisible.Height)
            End If

        End Sub

    Private Sub Me_DateChanged() Handles Me.DateChanged
        Try

        Catch ex As Exception
            Throw ex
        End Try

    End Sub
#End Region

End Class
End Namespace
