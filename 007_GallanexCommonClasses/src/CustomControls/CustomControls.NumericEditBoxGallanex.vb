' Wraps a Janus numeric edit box so it can sit on an ACT! form and be tied to one field of a
' custom sub-entity. The designer-facing properties (EntityName, ACTField, ACTSecurity,
' ACTisRemovable) are plain stored values. The runtime link forms when EntityManager is assigned:
' that calls RefreshUI, which looks up the field descriptor by the ACTField alias and either hands
' the control to SetAttributes.bi or hides it when no such field exists. A BindingSource's
' CurrentItemChanged also routes to RefreshUI, but once a descriptor is cached, every later call
' returns at once. In design mode, a Paint handler overlays marker bitmaps on a disabled control.
Imports System
Imports System.Windows.Forms
Imports System.ComponentModel
Imports Act.Framework
Imports Act.Framework.CustomEntities
Imports Act.Framework.Database
Imports Act.Framework.Extensions
Imports Gallanex.Common.Utilities

Namespace CustomControls
   <ToolboxBitmap(GetType(Janus.Windows.GridEX.EditControls.NumericEditBox))> _
   Public Class NumericEditBoxGallanex
      Inherits Janus.Windows.GridEX.EditControls.NumericEditBox
#Region "ACT!"
      Dim _EntityName As String
      Dim _EntityDescriptor As CustomEntityDescriptor
      Dim _EntityBindingSource As System.Windows.Forms.BindingSource
      Dim _EntityManager As CustomSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex)
      Dim _EntityList As CustomEntityList(Of Gallanex.Common.Classes.CustomSubEntityGallanex)
      Dim _EntityIcon As System.Drawing.Icon
      Dim _EntityBitMap As System.Drawing.Bitmap
      Dim _HostFramework As ActFramework
      Dim _ACTField As String
      ''' <summary>
      ''' Doubles as the run-once flag for RefreshUI: while it is Nothing the alias lookup runs, and
      ''' after it is set the lookup is skipped.
      ''' </summary>
      Dim _ACTFieldDescriptor As CustomEntityFieldDescriptor
      Dim _ACTFieldType As FieldDataType
      Dim _ACTBindable As Boolean
      ''' <summary>
      ''' Kept as a Boolean, but shown to the designer as a string through ACTisRemovable.
      ''' </summary>
      Dim _ACTisRemovable As Boolean
      Dim _ACTSecurity As String

      ''' <summary>
      ''' Returns the fixed name of the inherited Value property; the up-down sibling returns
      ''' ValueInteger instead.
      ''' </summary>
      <Browsable(False)> _
      Public ReadOnly Property ACTPropertyName As String
         Get
            Return "Value"
         End Get
      End Property

      ''' <summary>
      ''' Defaults are a String field type, bindable and removable set to True, and empty name,
      ''' field and security strings.
      ''' </summary>
      Sub New()
         MyBase.New()
         _EntityName = String.Empty
         _ACTField = String.Empty
         _ACTFieldType = FieldDataType.String
         _ACTBindable = True
         _ACTisRemovable = True
         _ACTSecurity = String.Empty

         'Special code to support design time only
         If Me.DesignMode Then
            ' Runs only in design mode, which is also the only time MyPaint is attached, so the
            ' bitmaps exist whenever MyPaint draws them. Fuchsia pixels are made transparent.
            imgNotEnabled = New Bitmap(Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream("Gallanex.Common.Classes.ButtonMarker_RedON.bmp"))
            imgNotVisible = New Bitmap(Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream("Gallanex.Common.Classes.ButtonMarker_BlueON.bmp"))
            imgNotEnabled.MakeTransparent(Color.Fuchsia)
            imgNotVisible.MakeTransparent(Color.Fuchsia)
            ' UserPaint makes the control raise Paint, so MyPaint gets a Graphics to draw on.
            Me.SetStyle(ControlStyles.UserPaint, True)
            AddHandler Me.Paint, AddressOf MyPaint
         End If
      End Sub
      Private Sub SetVisibleControls()
      End Sub
      <Browsable(False)> _
      Public Property HostFramework As ActFramework
         Get
            Return _HostFramework
         End Get
         Set(ByVal value As ActFramework)
            _HostFramework = value
         End Set
      End Property
      <Category("ACT!"), TypeConverter(GetType(ACTTableTypeConverterWithEntity)), Browsable(True)> _
      Public Property EntityName As String
         Get
            Return _EntityName
         End Get
         Set(ByVal value As String)
            _EntityName = value
         End Set
      End Property
      <Browsable(True)> _
      Public Property EntityDescriptor As CustomEntityDescriptor
         Get
            Return _EntityDescriptor
         End Get
         Set(ByVal value As CustomEntityDescriptor)
            _EntityDescriptor = value
         End Set
      End Property
      <Browsable(False)> _
      Public Property EntityManager As CustomSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex)
         Get
            Return _EntityManager
         End Get
         Set(ByVal Value As CustomSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex))
            ' The manager is stored before RefreshUI runs because RefreshUI reads it back through
            ' EntityManager. Assigning Nothing only forgets the manager and leaves the cached
            ' descriptor and the current visibility as they are.
            _EntityManager = Value
            If Value Is Nothing Then Exit Property
            RefreshUI(Nothing)
         End Set
      End Property
      <Browsable(False)> _
      Public Property EntityBindingSource As BindingSource
         Get
            Return _EntityBindingSource
         End Get
         Set(ByVal value As BindingSource)
            ' Detaches from the old source first, so a replaced BindingSource no longer drives
            ' RefreshUI. On the new source, the remove-then-add pair leaves exactly one
            ' subscription even when the same source is assigned twice.
            If _EntityBindingSource IsNot Nothing Then RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
            _EntityBindingSource = value
            If value IsNot Nothing Then
               RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
               AddHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
            ElseIf _EntityBindingSource IsNot Nothing Then
               RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
            End If
         End Set
      End Property
      <Browsable(False)> _
      Public Property EntityList As CustomEntityList(Of Gallanex.Common.Classes.CustomSubEntityGallanex)
         Get
            Return _EntityList
         End Get
         Set(ByVal value As CustomEntityList(Of Gallanex.Common.Classes.CustomSubEntityGallanex))
            _EntityList = value
         End Set
      End Property
      ''' <summary>
      ''' Reads through EntityDescriptor without a check, so it throws NullReferenceException until
      ''' a descriptor is assigned.
      ''' </summary>
      <Browsable(False)> _
      ReadOnly Property EntityDisplayName As String
         Get
            Return EntityDescriptor.DisplayName
         End Get
      End Property
      <Browsable(False)> _
      Public Property EntityIcon As System.Drawing.Icon
         Get
            Return _EntityIcon
         End Get
         Set(ByVal value As System.Drawing.Icon)
            _EntityIcon = value
         End Set
      End Property
      <Browsable(False)> _
      Public Property EntityBitMap As System.Drawing.Bitmap
         Get
            Return _EntityBitMap
         End Get
         Set(ByVal value As System.Drawing.Bitmap)
            _EntityBitMap = value
         End Set
      End Property
      <Category("ACT!"), TypeConverter(GetType(ACTCustomTableFieldList)), Browsable(True), Description("Set the ACT! field to bind to")> _
      Public Property ACTField As String
         Get
            Return _ACTField
         End Get
         Set(ByVal value As String)
            _ACTField = value
         End Set
      End Property
      <Category("ACT!"), Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor)), Browsable(True), Description("The users and/or teams which have privileges to this feild")> _
      Public Property ACTSecurity As String
         Get
            Return _ACTSecurity
         End Get
         Set(ByVal value As String)
            _ACTSecurity = value
         End Set
      End Property

      <Browsable(False)> _
      Public Property ACTFieldDescriptor As CustomEntityFieldDescriptor
         Get
            Return _ACTFieldDescriptor
         End Get
         Set(ByVal value As CustomEntityFieldDescriptor)
            _ACTFieldDescriptor = value
         End Set
      End Property
      <Browsable(False)> _
      Public Property ACTFieldType As FieldDataType
         Get
            Return _ACTFieldType
         End Get
         Set(ByVal value As FieldDataType)
            _ACTFieldType = value
         End Set
      End Property
      <Browsable(False), Description("Is this control bindable to an ACT! field ")> _
      Public Property ACTBindable As Boolean
         Get
            Return _ACTBindable
         End Get
         Set(ByVal value As Boolean)
            _ACTBindable = value
         End Set
      End Property
      <Browsable(False), DefaultValue(True), Category("ACT!"), TypeConverter(GetType(DesignerTypeConverter)), Description("Can the end-user remove this control from the form.")> _
      Public Property ACTisRemovable As String
         Get
            ' Reading gives "True" or "False". Writing uses VB's string-to-Boolean conversion, so
            ' "false" or "0" gives False, "1" gives True, and text such as "yes" throws
            ' InvalidCastException.
            Return CType(_ACTisRemovable, String)
         End Get
         Set(ByVal value As String)
            Me._ACTisRemovable = CType(value, Boolean)
         End Set
      End Property
#End Region
#Region "Designer PseudoCode"
      ''' <summary>
      ''' Reads the same cached descriptor as ACTFieldDescriptor, but assignments are discarded, so
      ''' only ACTFieldDescriptor or RefreshUI can change it.
      ''' </summary>
      <Browsable(False)> _
      Property FieldDescriptor As CustomEntityFieldDescriptor
         Get
            Return _ACTFieldDescriptor
         End Get
         Set(ByVal value As CustomEntityFieldDescriptor)
         End Set
      End Property
#End Region

#Region "Security"
      Dim _isEnabled As Boolean = True
      ''' <summary>
      ''' Changes only the look, not Enabled. False copies the parent's back colour, or the inherited
      ''' default when there is no Parent yet. True forces white.
      ''' </summary>
      <Browsable(False)>
      Property isEnabled() As Boolean
         Get
            Return _isEnabled
         End Get
         Set(ByVal value As Boolean)
            _isEnabled = value
            If value = False Then
               If Me.Parent Is Nothing Then Me.ResetBackColor() Else Me.BackColor = Me.Parent.BackColor
            Else
               Me.BackColor = Color.White
            End If
            Me.Invalidate()
         End Set
      End Property

      Dim _isVisible As Boolean = True
      ''' <summary>
      ''' Only stores the flag and repaints; the control's own Visible property is not touched.
      ''' </summary>
      <Browsable(False)>
      Property isVisible() As Boolean
         Get
            Return _isVisible
         End Get
         Set(ByVal value As Boolean)
            _isVisible = value
            Me.Invalidate()
         End Set
      End Property

#End Region

#Region "IGallanexControl"
      Dim _tooltip As String = String.Empty
      Private imgNotEnabled As Bitmap = Nothing
      Private imgNotVisible As Bitmap = Nothing
      <Browsable(True), Category("Custom")> _
      Public Property Tooltip As String
         Get
            Return _tooltip
         End Get
         Set(ByVal value As String)
            _tooltip = value
            Me.Invalidate()
         End Set
      End Property
#End Region

#Region "disabled cross hatched graphic"
      ''' <summary>
      ''' While Enabled is False, both markers are drawn at (clip width minus image width, clip
      ''' height minus image height). For example, a 100x20 clip and a 10x10 marker put it at (90,
      ''' 10).
      ''' </summary>
      Protected Sub MyPaint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)
         If Not Me.Enabled Then e.Graphics.DrawImage(imgNotEnabled, e.ClipRectangle.Width - imgNotEnabled.Width, e.ClipRectangle.Height - imgNotEnabled.Height)
         If Not Me.Enabled Then e.Graphics.DrawImage(imgNotVisible, e.ClipRectangle.Width - imgNotVisible.Width, e.ClipRectangle.Height - imgNotVisible.Height)
      End Sub
#End Region

#Region "Load"

      Private Sub Me_Changed() Handles MyBase.TextChanged

         Try
         Catch ex As Exception
            Throw ex
         End Try
      End Sub
#End Region 
#Region "PopulateFields"
      ''' <summary>
      ''' Resolves the field once; the cached descriptor makes every later call return immediately.
      ''' The missing-manager exception is caught just below, so it, like any lookup or
      ''' SetAttributes failure, only reaches LogError and never the caller.
      ''' </summary>
      Private Sub RefreshUI(sender As Object)
         Try
            If ACTFieldDescriptor IsNot Nothing Then Exit Sub
            If Me.EntityManager Is Nothing Then Throw New Exception("Entity Manager name can not be blank: RefreshUI")

            ' Looks the field up by its alias within the manager; a hit is passed along with the
            ' host framework and manager to SetAttributes.bi.
            ACTFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(Me.ACTField, Me.EntityManager)
            If ACTFieldDescriptor IsNot Nothing Then
               SetAttributes.bi(HostFramework, Me, Me.ACTFieldDescriptor, Me.EntityManager)
               SetVisibleControls()
            Else
               ' A miss hides and disables the control unless the alias starts with "ACTIVITY " or
               ' "TBL_ACTIVITY " (trailing space included). So "ACTIVITY Type" stays shown while
               ' "Amount" is hidden. The descriptor stays Nothing on a miss, so the next call
               ' repeats the lookup.
               If Me.ACTField.StartsWith("ACTIVITY ") = False And Me.ACTField.StartsWith("TBL_ACTIVITY ") = False Then
                  Me.Enabled = False
                  Me.Visible = False
               End If
            End If
         Catch ex As Exception
            LogError.Write(ex, "RefreshUI: ACTFIELD:" & ACTField)
         End Try
      End Sub
#End Region

      ''' <summary>
      ''' Fires on each current-item change of the bound source, but does real work only until a
      ''' descriptor has been found.
      ''' </summary>
      Private Sub EntityChanged(ByVal sender As Object, ByVal e As EventArgs)
         Call RefreshUI(sender)
      End Sub


   End Class
End Namespace
