' A web Panel that shows an image bound to one field of a host-framework entity, and turns
' Windows-style size, location and font strings into inline CSS on the panel. Binding goes one
' way: setting EntityManager, or a CurrentItemChanged event from EntityBindingSource, runs
' RefreshUI. RefreshUI resolves ACTField to a field descriptor, caches it, and then hands it to
' SetAttributes.bi, or hides and disables the control when nothing resolves. The Cut, Copy and
' Paste handlers call ClearImage, CopyImage and PasteImage, each of which first asks for a Windows
' Forms Yes/No confirmation. The constructor builds ImageList1 from embedded resources.
Imports System.ComponentModel
Imports System.Web.UI.WebControls
Imports System.Web.UI
Imports Gallanex.Common.Classes.CustomControls
Imports Gallanex.Common.Utilities

Namespace CustomControlsWeb
<Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Naming", "CA1726")> _
<ToolboxBitmap(GetType(PictureBox))> _
Public Class PictureBoxGallanex
    Inherits System.Web.UI.WebControls.Panel

    Private btnCut As New System.Web.UI.WebControls.Button()
    Private btnCopy As New System.Web.UI.WebControls.Button()
    Private btnPaste As New System.Web.UI.WebControls.Button()
    Private btnAquire As New System.Web.UI.WebControls.Button()
    Private components As System.ComponentModel.IContainer
    Private btnFullSize As New System.Web.UI.WebControls.Button()

    ''' <summary>
    ''' Size as used in web classes
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <System.ComponentModel.Browsable(False)> _
    Public Overloads Property Size() As String
        Get

            ' Strips "px" from both CSS entries, so Width "300px" and Height "150px" read back as
            ' "300, 150".
            Return Replace(Style.Item("Width"), "px", "") & ", " & Replace(Style.Item("Height"), "px", "")
        End Get

        Set(ByVal value As String)


            ' Expects "width, height" as bare numbers, like the getter's output: "300, 150" stores
            ' Height "150px" and Width "300px". Only the height part is trimmed. With no comma,
            ' IndexOf gives -1, so Height receives the whole trimmed string and then Substring(0,
            ' -1) throws ArgumentOutOfRangeException, leaving Height already changed.
            Style.Item("Height") = value.Substring(value.IndexOf(",") + 1).Trim & "px"
            Style.Item("Width") = value.Substring(0, value.IndexOf(",")) & "px"

        End Set
    End Property
    ''' <summary>
    ''' Set location as used in web classes
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <System.ComponentModel.Browsable(False)> _
    Public Overloads Property Location() As String
        Get
            ' Unlike Size, units are not stripped here, so the result reads like "8px, 64px".
            Return Style.Item("Left") & ", " & Style.Item("Top")
        End Get
        Set(ByVal value As String)

            ' Parses "left, top" the same way Size parses its value, with the same need for a
            ' comma and the same partial write when it is missing.
            Style.Item("Top") = value.Substring(value.IndexOf(",") + 1).Trim & "px"
            Style.Item("Left") = value.Substring(0, value.IndexOf(",")) & "px"

        End Set
    End Property
    ''' <summary>
    ''' Set font as used in web classes, math should be done to the numbers
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <System.ComponentModel.Browsable(False)> _
    Public Overloads Property Font() As String
        Get
            ' Returns the exact string last given to the setter, kept in ViewState so it survives
            ' postbacks; until then it is Nothing.
            Return CStr(ViewState("Font"))
        End Get
        Set(ByVal value As String)

            Dim f As System.Drawing.Font
            Dim converter As System.ComponentModel.TypeConverter
            converter = System.ComponentModel.TypeDescriptor.GetConverter(GetType(System.Drawing.Font))
            ' The font string is parsed with the current UI culture, for example "Arial, 9pt,
            ' style=Bold". A value the converter cannot parse throws here, before any style entry
            ' or ViewState changes.
            f = CType(converter.ConvertFromString(Nothing, System.Globalization.CultureInfo.CurrentUICulture, value), System.Drawing.Font)

            Style.Item("font-family") = f.Name
            ' Points are written with InvariantCulture, so a size of 8.25 always becomes "8.25pt"
            ' and never "8,25pt", whatever the server culture.
            Style.Item("font-size") = f.Size.ToString(System.Globalization.CultureInfo.InvariantCulture) & "pt"

            ' A later font without bold, italic or a line style removes the earlier CSS value.
            If f.Bold Then Style.Item("font-weight") = "700" Else Style.Remove("font-weight")

            If f.Italic Then Style.Item("font-style") = "italic" Else Style.Remove("font-style")
            ' Underline sets text-decoration outright, so the strikeout step below can only add to
            ' it, never to a leftover value.
            If f.Underline Then Style.Item("text-decoration") = "underline" Else Style.Remove("text-decoration")
            ' When a font is both underlined and struck out, both line styles are kept.
            If f.Strikeout Then Style.Item("text-decoration") = (Style.Item("text-decoration") & " line-through").Trim
            ' The string is saved only after all style entries are written, so the getter always
            ' reflects a font that parsed successfully.
            ViewState("Font") = value


        End Set
    End Property
#Region "declarations"

    ''' <summary>
    ''' Filled in InitializeComponent from the embedded image stream, with keys for cut, copy,
    ''' paste, acquire and open-parent bitmaps, and magenta treated as transparent.
    ''' </summary>
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
#End Region


#Region "ACT bound Properites"
    ''' <summary>
    ''' Returns the fixed text "ACTImage", the name of the property declared just below.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
   Public ReadOnly Property ACTPropertyName() As String


        Get
            Return "ACTImage"
        End Get

    End Property
    Public Property ACTImage() As Object

        Get

        End Get
        Set(ByVal value As Object)

        End Set
    End Property
#End Region

    ''' <summary>
    ''' InitializeComponent must run here, since ImageList1 is created only there.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        InitializeComponent()


    End Sub

    ''' <summary>
    ''' These three handlers forward to the image methods below, each of which asks for confirmation
    ''' first.
    ''' </summary>
    Public Sub btnCut_click()
        ClearImage()
    End Sub

    Public Sub btnCopy_click()
        CopyImage()
    End Sub

    Public Sub btnPaste_click()
        PasteImage()
    End Sub
#Region "VisableControls"
    Private Sub SetVisibleControls()

    End Sub
#End Region

#Region "ACT! Specific Code"
    <System.ComponentModel.Browsable(False)> _
      Public Property HostFramework() As Global.Act.Framework.ActFramework
        Get
            Return _HostFramework
        End Get
        Set(ByVal value As Global.Act.Framework.ActFramework)
            _HostFramework = value
        End Set
    End Property
    Private _HostFramework As Global.Act.Framework.ActFramework
    <System.ComponentModel.Browsable(True), typeconverter(gettype(ACTTableTypeConverterWithEntity)), Category("ACT!")> _
    Public Property EntityName() As String
        Get
            Return _EntityName
        End Get
        Set(ByVal value As String)
            _EntityName = value
        End Set
    End Property
    Private _EntityName As String = String.Empty
    <System.ComponentModel.Browsable(True)> _
  Public Property EntityDescriptor() As Global.Act.Framework.CustomEntities.CustomEntityDescriptor
        Get
            Return _EntityDescriptor
        End Get
        Set(ByVal value As Global.Act.Framework.CustomEntities.CustomEntityDescriptor)
            _EntityDescriptor = value
        End Set
    End Property
    Private _EntityDescriptor As Global.Act.Framework.CustomEntities.CustomEntityDescriptor
    <System.ComponentModel.Browsable(False)> _
  Public Property EntityManager() As Global.Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
        Get
            Return _EntityManager
        End Get
        Set(ByVal value As Global.Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex))
            _EntityManager = value
            ' Assigning a manager resolves the field at once, so ACTField must already be set;
            ' assigning Nothing only clears the reference.
            If value IsNot Nothing Then RefreshUI(Nothing)
        End Set
    End Property
    Private _EntityManager As Global.Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
    <System.ComponentModel.Browsable(False)> _
  Public Property EntityBindingSource() As System.Windows.Forms.BindingSource
        Get
            Return _EntityBindingSource
        End Get
        Set(ByVal value As System.Windows.Forms.BindingSource)
            ' The old source is detached first so it stops calling EntityChanged after being
            ' replaced.
            If _EntityBindingSource IsNot Nothing Then RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
            _EntityBindingSource = value

            If value IsNot Nothing Then
                ' Removing before adding keeps a single subscription when the same source is
                ' assigned twice.
                RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                AddHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
            ElseIf _EntityBindingSource IsNot Nothing Then
                RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
            End If
        End Set
    End Property
    Private _EntityBindingSource As System.Windows.Forms.BindingSource
    <System.ComponentModel.Browsable(False)> _
  Public Property EntityList() As Global.Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex)
        Get
            Return _EntityList
        End Get
        Set(ByVal value As Global.Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex))
            _EntityList = value
        End Set
    End Property
    Private _EntityList As Global.Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex)
    <System.ComponentModel.Browsable(False)> _
  Public ReadOnly Property EntityDisplayName() As String
        Get
            ' Reads through EntityDescriptor, so it throws NullReferenceException while no
            ' descriptor is set.
            Return EntityDescriptor.DisplayName
        End Get
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Property EntityIcon() As System.Drawing.Icon
        Get
            Return _EntityIcon
        End Get
        Set(ByVal value As System.Drawing.Icon)
            _EntityIcon = value
        End Set
    End Property
    Private _EntityIcon As System.Drawing.Icon
    <System.ComponentModel.Browsable(False)> _
    Public Property EntityBitMap() As System.Drawing.Bitmap
        Get
            Return _EntityBitMap
        End Get
        Set(ByVal value As System.Drawing.Bitmap)
            _EntityBitMap = value
        End Set
    End Property
    Private _EntityBitMap As System.Drawing.Bitmap
    Private _ACTField As String = String.Empty
    <System.ComponentModel.Description("Set the ACT! field to bind to"), _
    System.ComponentModel.Browsable(True), _
    Category("ACT!"), _
    typeconverter(gettype(ACTCustomTableFieldList))> _
    Public Property ACTField() As String
        Get
            Return _ACTField
        End Get
        Set(ByVal value As String)
            _ACTField = value
        End Set
    End Property
    Private _ACTFieldDescriptor As Global.Act.Framework.CustomEntities.CustomEntityFieldDescriptor
    Private _ACTFieldType As Global.Act.Framework.Database.FieldDataType = CType(14, Global.Act.Framework.Database.FieldDataType)
    Private _ACTBindable As Boolean = True
    Private _ACTisRemovable As Boolean = True

    <System.ComponentModel.Editor(GetType(_ComponentEditors.myFormPropertyEditor), _
    GetType(System.Drawing.Design.UITypeEditor)), _
    Browsable(True), Category("ACT!"), Description("The users and/or teams which have privileges to this feild")> _
    Public Property ACTSecurity() As String
        Get
            Return _ACTSecurity
        End Get
        Set(ByVal value As String)
            _ACTSecurity = value
        End Set
    End Property
    Private _ACTSecurity As String = String.Empty
    ''' <summary>
    ''' Set the field constraints of the underlying ACT! field.
    ''' </summary>
    ''' <remarks></remarks>
    <System.ComponentModel.Browsable(False)> _
    Public Property ACTFieldDescriptor() As Global.Act.Framework.CustomEntities.CustomEntityFieldDescriptor
        Get
            Return _ACTFieldDescriptor
        End Get
        Set(ByVal value As Global.Act.Framework.CustomEntities.CustomEntityFieldDescriptor)
            _ACTFieldDescriptor = value
        End Set
    End Property
    <System.ComponentModel.Browsable(False)> _
    Public Property ACTFieldType() As Global.Act.Framework.Database.FieldDataType
        Get
            Return _ACTFieldType
        End Get
        Set(ByVal value As Global.Act.Framework.Database.FieldDataType)
            _ACTFieldType = value
        End Set
    End Property
    <System.ComponentModel.Browsable(False), Category("ACT!"), Description("Is this control bindable to an ACT! field ")> _
    Public Property ACTBindable() As Boolean
        Get
            Return _ACTBindable
        End Get
        Set(ByVal value As Boolean)
            _ACTBindable = value
        End Set
    End Property

    ''' <summary>
    ''' Can the end-user delete this code from the form. 
    ''' i.e. False = Mandatory code like the contact name, can not be deleted.
    '''  True = Warning message about this being part of the ACT! default contact screen.
    ''' </summary>
    ''' <remarks></remarks>
    <System.ComponentModel.DefaultValue(True)> _
    <Category("ACT!"), Description("Can the end-user remove this control from the form."), typeconverter(GetType(DesignerTypeConverter))> _
    <System.ComponentModel.Browsable(False)> _
    Public Property ACTisRemovable() As String
        Get
            ' The Boolean field is passed through a String property by implicit conversion: it
            ' reads as "True" or "False", and setting any text other than a Boolean string throws
            ' InvalidCastException.
            Return _ACTisRemovable
        End Get
        Set(ByVal value As String)
            _ACTisRemovable = value
        End Set
    End Property
    ''' <summary>
    ''' The Entity Designer property already uses this to filter the list of field descriptors.
    ''' This property is included for compatability
    ''' </summary>
    ''' <remarks></remarks>
    <System.ComponentModel.Browsable(False)> _
    Public Property FieldDescriptor() As Global.Act.Framework.CustomEntities.CustomEntityFieldDescriptor
        Get
            ' Shares the cached descriptor behind ACTFieldDescriptor; assignments through this
            ' property are ignored.
            Return _ACTFieldDescriptor
        End Get
        Set(ByVal value As Global.Act.Framework.CustomEntities.CustomEntityFieldDescriptor)
            'Proc not needed
        End Set
    End Property
 
    Public Sub ClearImage()
        ' Button2 makes No the default, so pressing Enter declines.
        If MessageBox.Show("Remove this image?", "Image", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
        End If
    End Sub
    Public Sub PasteImage()
        If MessageBox.Show("Paste image from clipboard?", "Image", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
            ' The clipboard is read only after the user confirms, and only bitmap-format data
            ' passes the check.
            Dim dataObject As System.Windows.Forms.IDataObject = Clipboard.GetDataObject
            If dataObject.GetDataPresent(DataFormats.Bitmap) Then
            End If
        End If
    End Sub
    Public Sub CopyImage()
        If MessageBox.Show("Copy image to clipboard?", "Image", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
        End If
    End Sub
    <System.ComponentModel.Browsable(False)> _
    Public Property isEnabled() As Boolean
        Get
            Return _isEnabled
        End Get
        Set(ByVal value As Boolean)
            _isEnabled = value
            ' Only True changes the look, setting a white background; False keeps the current
            ' color, and neither value touches Enabled.
            If value Then
                Me.BackColor = Color.White
            End If
        End Set
    End Property
    Private _isEnabled As Boolean = True

    <System.ComponentModel.Browsable(False)> _
    Public Property isVisible() As Boolean
        Get
            Return _isVisible
        End Get
        Set(ByVal value As Boolean)
            _isVisible = value
        End Set
    End Property
    Private _isVisible As Boolean = True
    <System.ComponentModel.Browsable(True), Category("ACT!")> _
    Public Property Tooltip() As String
        Get
            Return _tooltip
        End Get
        Set(ByVal value As String)
            _tooltip = value
        End Set
    End Property
    Private _tooltip As String = String.Empty
#End Region
    Private imgNotEnabled As System.Drawing.Bitmap = Nothing
    Private imgNotVisible As System.Drawing.Bitmap = Nothing
#Region "MyEventHandlers"
    ''' <summary>
    ''' Overlay images are anchored to the bottom-right of the clip rectangle: a 200x100 clip and a
    ''' 16x16 image draw at (184, 84). The two checks are independent, so both overlays can appear.
    ''' </summary>
    Protected Sub MyPaint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)
        If Not Me.Enabled Then
            e.Graphics.DrawImage(imgNotEnabled, e.ClipRectangle.Width - imgNotEnabled.Width, e.ClipRectangle.Height - imgNotEnabled.Height)
        End If
        If Not Me.isVisible Then
            e.Graphics.DrawImage(imgNotVisible, e.ClipRectangle.Width - imgNotVisible.Width, e.ClipRectangle.Height - imgNotVisible.Height)
        End If
    End Sub
#End Region
#Region "Global Entity Changed"
    Private Sub RefreshUI(ByVal sender As Object)
        Try

            ' The descriptor is cached, so once a field resolves every later call, including each
            ' CurrentItemChanged, returns here. Set ACTFieldDescriptor to Nothing to force a new
            ' lookup.
            If ACTFieldDescriptor IsNot Nothing Then Exit Sub
            ' This exception is caught below and only logged, so callers never see it.
            If EntityManager Is Nothing Then Throw New Exception("Entity Manager name can not be blank: RefreshUI")
            ' The descriptor comes from CustomSubEntity.GetFieldDescriptorByAlias, given ACTField
            ' and the current manager.
            ACTFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(Me.ACTField, Me.EntityManager)
            If Me.ACTFieldDescriptor IsNot Nothing Then
                SetAttributes.bi(HostFramework, Me, ACTFieldDescriptor, EntityManager)

                SetVisibleControls()
            ElseIf Not ACTField.StartsWith("ACTIVITY ") And Not ACTField.StartsWith("TBL_ACTIVITY ") Then
                Me.Enabled = False 'Security or field is unbindable => can not see content
                Me.Visible = False
            End If

        Catch Ex As Exception
            ' Every failure is logged with the field name and swallowed.
            LogError.Write(Ex, "RefreshUI: ACTFIELD:" & ACTField)
        End Try

    End Sub
    Private Sub EntityChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        ' Forwards binding-source changes; because of the cache in RefreshUI, they have an effect
        ' only while no descriptor is held.
        RefreshUI(sender)

    End Sub
#End Region
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PictureBoxGallanex))
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Magenta
        Me.ImageList1.Images.SetKeyName(0, "Cut.bmp")
        Me.ImageList1.Images.SetKeyName(1, "Copy.bmp")
        Me.ImageList1.Images.SetKeyName(2, "Paste.bmp")
        Me.ImageList1.Images.SetKeyName(3, "Aquire.bmp")
        Me.ImageList1.Images.SetKeyName(4, "OpenParent.bmp")

    End Sub

End Class
End Namespace
