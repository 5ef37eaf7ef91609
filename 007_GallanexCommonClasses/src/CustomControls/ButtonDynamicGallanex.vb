' Provides a button for the form designer that, when clicked at run time, compiles and runs the
' VB.NET snippet stored in ACTCodeSnippet. It passes the host application, the host framework and
' the owning form to CompilerDynamicVB. The host must assign HostApplication and HostFramework
' before any click, because the click handler hands both straight to the compiler. The isEnabled
' and isVisible flags leave the standard Enabled and Visible states alone. They recolour the
' button and, when the paint handler is attached, draw a marker in its corner. The entity
' properties only hold values assigned from outside, and EntityDisplayName is the one member that
' derives anything from them.
Namespace CustomControls

  <System.Drawing.ToolboxBitmap(GetType(System.Windows.Forms.Button))> _
  Public Class ButtonDynamicGallanex : Inherits ButtonGallanex

#Region "Properties ACT!"

    ''' <summary>
    ''' The Framework, which exposes e.g. ActCommand. A MUST!
    ''' </summary>
    Private _HostFramework As Act.Framework.ActFramework
    ''' <summary>
    ''' Hidden from the property grid, so it can only be assigned in code, at run time by the host,
    ''' before the button is clicked.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    Public Property HostFramework As Act.Framework.ActFramework
      Get
        Return _HostFramework
      End Get
      Set(ByVal value As Act.Framework.ActFramework)
        _HostFramework = value
      End Set
    End Property

    ''' <summary>
    ''' The ActApplication, which exposes e.g. ActApplication.User...
    ''' </summary>
    Private _HostApplication As Act.UI.ActApplication
    ''' <summary>
    ''' This property has no Browsable(False), so it still appears in the property grid, unlike
    ''' HostFramework. Button_Click passes it to the compiler together with HostFramework.
    ''' </summary>
    Public Property HostApplication As Act.UI.ActApplication
      Get
        Return _HostApplication
      End Get
      Set(ByVal value As Act.UI.ActApplication)
        _HostApplication = value
      End Set
    End Property
#End Region

#Region "Properties - ACT"
    '------------------------------------------------------------------------------------------------
    ' ACT! Properties (priority for .NET classes. All ACT! properties must follow this pattern
    '------------------------------------------------------------------------------------------------
    Private _ACTField As String = String.Empty
    ''' <summary>
    ''' The ACTCustomTableFieldList converter supplies the choices offered in the property grid. The
    ''' setter stores whatever name it is given, without checking it.
    ''' </summary>
    <System.ComponentModel.Browsable(True)> _
     <System.ComponentModel.Category("ACT!")> _
    <System.ComponentModel.TypeConverter(GetType(ACTCustomTableFieldList))> _
    <System.ComponentModel.Description("Set the ACT! field ")> _
    Public Property ACTField() As String
      Get
        Return _ACTField
      End Get
      Set(ByVal value As String)
        _ACTField = value
      End Set
    End Property


    Private _ACTSecurity As String = String.Empty
    ''' <summary>
    ''' This value is edited through myFormPropertyEditor, acting as a UITypeEditor, and is kept as
    ''' a plain string that this class never parses.
    ''' </summary>
    <System.ComponentModel.Editor( _
     GetType(_ComponentEditors.myFormPropertyEditor), _
     GetType(Drawing.Design.UITypeEditor))> _
      <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.Category("ACT!")> _
    <System.ComponentModel.Description("The users and/or teams which have privileges to this feild")> _
    Public Property ACTSecurity As String
      Get
        Return _ACTSecurity
      End Get
      Set(ByVal value As String)
        _ACTSecurity = value
      End Set
    End Property

    ''' <summary>
    ''' The default snippet shows a message box, so a newly dropped button visibly does something
    ''' when clicked. Whatever text this field holds at click time is what Button_Click compiles and
    ''' runs.
    ''' </summary>
    Private _CodeSnippet As String = "Return MessageBox.Show(""Run any VB.NET code using this button. Please see the ACTCodeSnippet property in the form designer."", ""Hello World"",MessageBoxButtons.OK,MessageBoxIcon.Asterisk )"
    <System.ComponentModel.Category("Custom")> _
    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.Editor( _
    GetType(_ComponentEditors.myFormPropertyEditor), _
    GetType(Drawing.Design.UITypeEditor))> _
    <System.ComponentModel.Description("Open the code editor.")> _
    Public Property ACTCodeSnippet() As String
      Get
        Return _CodeSnippet
      End Get
      Set(ByVal value As String)
        _CodeSnippet = value
      End Set
    End Property

    ''' <summary>
    ''' The getter returns False whatever was last assigned. The setter only updates the backing
    ''' field.
    ''' </summary>
    Private _ACTBindable As Boolean = True
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.Description("Is this Bindable ")> _
    <System.ComponentModel.Category("ACT!")> _
    Public Property ACTBindable() As Boolean
      Get
        Return False
      End Get
      Set(ByVal value As Boolean)
        _ACTBindable = value
      End Set
    End Property

    ''' <summary>
    ''' Has no As clause, so its type is Object. It returns the constant "Text" on every read.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property ACTPropertyName()
      Get
        Return "Text"
      End Get

    End Property

    ''' <summary>
    ''' Setting False copies the parent's BackColor, so the control must already have a parent.
    ''' Setting True resets the colour to white. The standard Enabled property is not touched, so
    ''' clicks still run the snippet either way. Invalidate forces a repaint, so MyPaint can add or
    ''' drop the red marker.
    ''' </summary>
    Private _isEnabled As Boolean = True
    <System.ComponentModel.Browsable(False)> _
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
        Me.Invalidate()
      End Set
    End Property

    ''' <summary>
    ''' Only records the flag and repaints so the blue marker can change. The control's own Visible
    ''' state is unchanged.
    ''' </summary>
    Private _isVisible As Boolean = True
    <System.ComponentModel.Browsable(False)> _
    Public Property isVisible() As Boolean
      Get
        Return _isVisible
      End Get
      Set(ByVal value As Boolean)
        _isVisible = value
        Me.Invalidate()
      End Set
    End Property


    ''' <summary>
    ''' Stores the text and repaints. No ToolTip component is attached to it anywhere in this class.
    ''' </summary>
    Private _tooltip As String = String.Empty
    <System.ComponentModel.Browsable(True)> _
    Public Property Tooltip() As String
      Get
        Return _tooltip
      End Get
      Set(ByVal value As String)
        _tooltip = value
        Me.Invalidate()
      End Set
    End Property

    Private _ACTisRemovable As Boolean = True
    Private _ACTFieldType As Act.Framework.Database.FieldDataType
#End Region


#Region "Public Methods"
    ''' <summary>
    ''' DialogResult None keeps a click from closing a modal parent form. The 140 by 30 size is the
    ''' footprint the button has when first dropped.
    ''' </summary>
    Public Sub New()
      MyBase.New()
      Me.UseVisualStyleBackColor = True
      Me.DialogResult = System.Windows.Forms.DialogResult.None
      Me.Text = "Dynamic Code"
      Me.Width = 140
      Me.Height = 30

      ' The marker bitmaps and the paint handler are only set up when DesignMode reads True at
      ' this point. Otherwise both bitmaps stay Nothing, but MyPaint is then never attached, so it
      ' cannot draw with a missing image.
      If Me.DesignMode = True Then
        imgNotEnabled = New Bitmap(System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream("Gallanex.Common.Classes.ButtonMarker_RedON.bmp"))
        imgNotVisible = New Bitmap(System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream("Gallanex.Common.Classes.ButtonMarker_BlueON.bmp"))

        ' Fuchsia pixels become transparent, so only the marker shape covers the button face.
        imgNotEnabled.MakeTransparent(Color.Fuchsia)
        imgNotVisible.MakeTransparent(Color.Fuchsia)

        ' UserPaint lets the control raise Paint for its own drawing, and MyPaint then draws the
        ' markers over it.
        Me.SetStyle(ControlStyles.UserPaint, True)
        AddHandler Me.Paint, AddressOf MyPaint
      End If

    End Sub

    Private imgNotEnabled As Bitmap = Nothing
    Private imgNotVisible As Bitmap = Nothing

    ''' <summary>
    ''' Each marker's top-left corner is the clip size minus the marker size, which puts it at the
    ''' bottom-right. For example, a 140 by 30 clip and a 12 by 12 marker give the point (128, 18).
    ''' With both flags False, the two markers land on the same spot and the blue one is drawn last,
    ''' on top.
    ''' </summary>
    Protected Sub MyPaint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)
      If Me.isEnabled = False Then
        e.Graphics.DrawImage(imgNotEnabled, e.ClipRectangle.Width - imgNotEnabled.Width, e.ClipRectangle.Height - imgNotEnabled.Height)
      End If
      If Me.isVisible = False Then
        e.Graphics.DrawImage(imgNotVisible, e.ClipRectangle.Width - imgNotVisible.Width, e.ClipRectangle.Height - imgNotVisible.Height)
      End If
    End Sub

#End Region

#Region "Private - Control Specific"
    '------------------------------------------------------------------------------------------------
    'Control Specific Events initialized here
    '------------------------------------------------------------------------------------------------
    Private Sub Me_Changed() Handles Me.TextChanged
      Try

      Catch ex As Exception
        Throw ex
      End Try

    End Sub

    ''' <summary>
    ''' Design-time clicks are ignored. At run time, each click builds a fresh CompilerDynamicVB
    ''' from the host objects and the form found by FindForm, then runs the current snippet text.
    ''' </summary>
    Private Sub Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Click

      If Not Me.DesignMode Then
        Try
          Dim cdbr As New Gallanex.Common.Utilities.CompilerDynamicVB(Me.HostApplication, Me.HostFramework, Me.FindForm)
          cdbr.Run(ACTCodeSnippet.ToString, False, True, FindForm)
        Catch ex As Exception
          ' A failing snippet is logged under "RunCode" and not rethrown, so the Click event does
          ' not surface the exception to the form.
          Call Gallanex.Common.Utilities.LogError.Write(ex, "RunCode")
        End Try
      End If

    End Sub

#End Region

#Region "Properties - ACT Entity"
    '------------------------------------------------------------------------------------------------
    ' Alternative to "Form binding custom entity"
    '------------------------------------------------------------------------------------------------
    Private _EntityName As String = String.Empty
    ''' <summary>
    ''' The name is picked through ACTTableTypeConverterWithEntity. Assigning it does not fill in
    ''' EntityDescriptor, which must be set separately.
    ''' </summary>
    <System.ComponentModel.Browsable(True)> _
     <System.ComponentModel.Category("ACT!")> _
    <System.ComponentModel.TypeConverter(GetType(ACTTableTypeConverterWithEntity))> _
    Public Property EntityName() As String
      Get
        Return _EntityName
      End Get
      Set(ByVal value As String)
        _EntityName = value
      End Set
    End Property

    Private _EntityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor

    <System.ComponentModel.Browsable(True)> _
    Public Property EntityDescriptor() As Act.Framework.CustomEntities.CustomEntityDescriptor
      Get
        Return _EntityDescriptor
      End Get
      Set(ByVal value As Act.Framework.CustomEntities.CustomEntityDescriptor)
        _EntityDescriptor = value
      End Set
    End Property

    ''' <summary>
    ''' This manager, and the binding source, list, icon and bitmap below, are hidden from the grid.
    ''' They only keep what the host assigns, and nothing in this class reads them.
    ''' </summary>
    Private _EntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
    <System.ComponentModel.Browsable(False)> _
    Public Property EntityManager() As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
      Get
        Return _EntityManager
      End Get
      Set(ByVal value As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex))
        _EntityManager = value
      End Set
    End Property

    Private _EntityBindingSource As System.Windows.Forms.BindingSource
    <System.ComponentModel.Browsable(False)> _
    Public Property EntityBindingSource() As System.Windows.Forms.BindingSource
      Get
        Return _EntityBindingSource
      End Get
      Set(ByVal value As System.Windows.Forms.BindingSource)
        _EntityBindingSource = value
      End Set
    End Property

    Private _EntityList As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex)
    <System.ComponentModel.Browsable(False)> _
    Public Property EntityList() As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex)
      Get
        Return _EntityList
      End Get
      Set(ByVal value As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex))
        _EntityList = value
      End Set
    End Property

    ''' <summary>
    ''' Reads DisplayName straight from EntityDescriptor, so the descriptor must be assigned before
    ''' this property is read.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property EntityDisplayName() As String
      Get
        Return EntityDescriptor.DisplayName
      End Get
    End Property

    Private _EntityIcon As System.Drawing.Icon
    <System.ComponentModel.Browsable(False)> _
    Public Property EntityIcon() As System.Drawing.Icon
      Get
        Return _EntityIcon
      End Get
      Set(ByVal value As System.Drawing.Icon)
        _EntityIcon = value
      End Set
    End Property

    Private _EntityBitMap As System.Drawing.Bitmap
    <System.ComponentModel.Browsable(False)> _
    Public Property EntityBitMap() As System.Drawing.Bitmap
      Get
        Return _EntityBitMap
      End Get
      Set(ByVal value As System.Drawing.Bitmap)
        _EntityBitMap = value
      End Set
    End Property

#End Region

  End Class

End Namespace
