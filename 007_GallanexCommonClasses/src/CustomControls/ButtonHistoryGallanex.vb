' Provides a button for the form designer whose click compiles and runs the VB.NET snippet in
' ACTCodeSnippet. The constructor preloads that snippet with a call to
' HostApplication.UIHistoryManager.RecordHistory(). HostApplication and HostFramework must be
' assigned before any click. Both are handed to CompilerDynamicVB along with the owning form, and
' the preset snippet itself relies on HostApplication. The isEnabled and isVisible flags recolour
' the button and, when the paint handler is attached, draw marker bitmaps, without changing the
' standard Enabled or Visible states. ACTAddressFields and the entity properties only hold values
' set from outside.
Imports System.ComponentModel


Namespace CustomControls

  <System.Drawing.ToolboxBitmap(GetType(System.Windows.Forms.Button))> _
  Public Class ButtonHistoryGallanex : Inherits ButtonGallanex

#Region "Properties ACT!"

    ''' <summary>
    ''' The Framework, which exposes e.g. ActCommand. A MUST!
    ''' </summary>
    Private _HostFramework As Act.Framework.ActFramework
    ''' <summary>
    ''' Hidden from the grid, so the host has to set it in code before a click reaches Button_Click.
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
    ''' This property has no Browsable(False), so it stays visible in the designer. It supplies the
    ''' HostApplication that the default history snippet calls.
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
    ''' Choices come from the ACTCustomTableFieldList converter. The setter keeps any string
    ''' unchecked.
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

    ''' <summary>
    ''' The getter always answers False. The assigned value is stored in the field but never
    ''' returned.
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
    ''' Declared without a type, so it returns Object. The value is the constant "Text".
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property ACTPropertyName()
      Get
        Return "Text"
      End Get
    End Property

    ''' <summary>
    ''' Going False borrows the parent's BackColor, so a parent must exist by then. Going True
    ''' resets the colour to white. The click handler never checks this flag, so history is still
    ''' recorded either way. Invalidate lets MyPaint redraw the red marker.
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
    ''' Only the flag changes, followed by a repaint for the blue marker. The control stays shown.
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
    ''' Stores the text and repaints. No ToolTip component is wired to it here.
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

#Region "ACT! Security."
    Private _ACTSecurity As String = String.Empty
    ''' <summary>
    ''' This value is edited through myFormPropertyEditor and kept as an unparsed string.
    ''' </summary>
    <System.ComponentModel.Editor( _
        GetType(_ComponentEditors.myFormPropertyEditor), _
      GetType(Drawing.Design.UITypeEditor))> _
      <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.Description("The users and/or teams which have privileges to this feild")> _
    <System.ComponentModel.Category("ACT!")> _
    Public Property ACTSecurity As String
      Get
        Return _ACTSecurity
      End Get
      Set(ByVal value As String)
        _ACTSecurity = value
      End Set
    End Property
#End Region

    ''' <summary>
    ''' The empty default is replaced in the constructor, so a new button never starts with an empty
    ''' snippet.
    ''' </summary>
    Private _CodeSnippet As String = String.Empty
    <System.ComponentModel.Category("Custom")> _
    <System.ComponentModel.Editor( _
       GetType(_ComponentEditors.myFormPropertyEditor), _
    GetType(Drawing.Design.UITypeEditor))> _
    <System.ComponentModel.Browsable(True)> _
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
    ''' Edited with the same editor as the snippet. The value is stored as text and never read by
    ''' this class.
    ''' </summary>
    Private _AddressFields As String = String.Empty
    <System.ComponentModel.Category("Custom")> _
    <System.ComponentModel.Editor( _
      GetType(_ComponentEditors.myFormPropertyEditor), _
      GetType(Drawing.Design.UITypeEditor))> _
    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.Description("Address fields to map.")> _
    Public Property ACTAddressFields() As String
      Get
        Return _AddressFields
      End Get
      Set(ByVal value As String)
        _AddressFields = value
      End Set
    End Property

#End Region

#Region "Public Methods"
    ''' <summary>
    ''' DialogResult None stops a click from closing a modal parent form. The caption and the 140 by
    ''' 30 size are what the designer shows on drop.
    ''' </summary>
    Public Sub New()
      MyBase.New()
      Me.UseVisualStyleBackColor = True
      Me.DialogResult = System.Windows.Forms.DialogResult.None
      Me.Text = "Create History"

      Me.Width = 140
      Me.Height = 30
      ' The bitmaps and the paint handler exist only if DesignMode reads True during construction.
      ' When it does not, MyPaint is never attached, so the Nothing bitmaps are never drawn.
      If Me.DesignMode = True Then
        imgNotEnabled = New Bitmap(System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream("Gallanex.Common.Classes.ButtonMarker_RedON.bmp"))
        imgNotVisible = New Bitmap(System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream("Gallanex.Common.Classes.ButtonMarker_BlueON.bmp"))

        ' Fuchsia is keyed out, so only the marker shape shows over the button.
        imgNotEnabled.MakeTransparent(Color.Fuchsia)
        imgNotVisible.MakeTransparent(Color.Fuchsia)

        ' UserPaint makes the control raise Paint, so MyPaint can draw the markers on top of it.
        Me.SetStyle(ControlStyles.UserPaint, True)
        AddHandler Me.Paint, AddressOf MyPaint
      End If
      ' Sets the starting snippet for every new instance, with lines joined by vbCr only. In VB
      ' the first three lines are apostrophe comments, which leaves the RecordHistory call as the
      ' only statement.
      ACTCodeSnippet = "'--------------------------------------------------" & vbCr & _
                       "' Create a new history" & vbCr & _
                       "'--------------------------------------------------" & vbCr & _
                       "HostApplication.UIHistoryManager.RecordHistory()"

    End Sub

    Private imgNotEnabled As Bitmap = Nothing
    Private imgNotVisible As Bitmap = Nothing

    ''' <summary>
    ''' Both markers are anchored at the bottom-right of the clip rectangle. For example, a 140 by
    ''' 30 clip and a 16 by 16 marker give the point (124, 14). When both flags are False, the blue
    ''' marker is painted over the red one at that same spot.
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
    ''' Does nothing in design mode. At run time, each click builds a new CompilerDynamicVB with the
    ''' host application, the framework and the form from FindForm, and runs the snippet as it
    ''' stands at that moment.
    ''' </summary>
    Private Sub Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Click

      If Not Me.DesignMode Then
        Try
          Dim cdbr As New Gallanex.Common.Utilities.CompilerDynamicVB(Me.HostApplication, Me.HostFramework, Me.FindForm)
          cdbr.Run(ACTCodeSnippet.ToString, False, True, FindForm)
        Catch ex As Exception
          ' Errors, including a HostApplication that was never set, are logged under "RunCode" and
          ' swallowed, so the form sees no exception from the click.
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
    ''' Picked through ACTTableTypeConverterWithEntity. Setting the name does not load
    ''' EntityDescriptor.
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
    ''' This manager and the other hidden entity members below only keep what the host assigns. This
    ''' class never reads them.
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
    ''' Dereferences EntityDescriptor directly, so the descriptor must be assigned before any read.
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
