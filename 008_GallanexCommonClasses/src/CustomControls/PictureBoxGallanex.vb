' A picture box that shows an image bound to an ACT field, with five small buttons along its
' bottom edge: clear, copy, paste, load from a file, and open a larger preview. The constructor
' creates the buttons and MyBase_Resize keeps them pinned to the bottom-left corner. The
' EntityManager setter and each CurrentItemChanged on the bound source call RefreshUI. RefreshUI
' turns the ACTField alias into a field descriptor and passes it to SetAttributes.bp. The bound
' value is read and written through ACTImage, whose name ACTPropertyName reports.
Imports Act.UI
Imports Act.Framework
Imports Act.Framework.General
Imports Act.Framework.CustomEntities
Imports Act.Framework.Database

Namespace CustomControls
<System.Drawing.ToolboxBitmap(GetType(System.Windows.Forms.PictureBox))> _
Partial Public Class PictureBoxGallanex
    Inherits System.Windows.Forms.PictureBox

#Region "Properties of this subclass"
    Private mousein As Boolean = False
    ''' <summary>
    ''' Each instance owns these buttons as child controls. Their positions set in the constructor
    ''' are overwritten by MyBase_Resize whenever the control is resized.
    ''' </summary>
    Private btnCut As New System.Windows.Forms.Button
    Private btnCopy As New System.Windows.Forms.Button
    Private btnPaste As New System.Windows.Forms.Button
    Private btnAquire As New System.Windows.Forms.Button
    Private btnFullSize As New System.Windows.Forms.Button

#End Region
#Region "ACT Properties"
    Private _EntityName As String = String.Empty
    Private _EntityDescriptor As CustomEntityDescriptor
    Private _EntityBindingSource As System.Windows.Forms.BindingSource
    ''' <summary>
    ''' Setting a non-null manager triggers RefreshUI, which needs the manager to resolve ACTField
    ''' into a descriptor.
    ''' </summary>
    Private _EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
    Private _EntityList As CustomEntityList(Of CustomSubEntityGallanex)
    Private _EntityIcon As System.Drawing.Icon
    Private _EntityBitMap As System.Drawing.Bitmap

    Private _HostFramework As ActFramework
    Private _ACTField As String = String.Empty
    ''' <summary>
    ''' Once this holds a descriptor, RefreshUI returns at its first check. The alias lookup and
    ''' SetAttributes.bp therefore run only until a lookup succeeds.
    ''' </summary>
    Private _ACTFieldDescriptor As CustomEntityFieldDescriptor
    Private _ACTFieldType As FieldDataType = FieldDataType.Empty
    Private _ACTBindable As Boolean = True
    ''' <summary>
    ''' Stored as a Boolean but exposed as text through ACTisRemovable.
    ''' </summary>
    Private _ACTisRemovable As Boolean = True
    Private _ACTSecurity As String = String.Empty
#End Region
#Region "Properties not used for data access"
    Dim imgNotEnabled As Bitmap = Nothing
    Dim imgNotVisible As Bitmap = Nothing
    Private _isEnabled As Boolean = True
    Private _isVisible As Boolean = True
    Private _tooltip As String = String.Empty
#End Region

    ''' <summary>
    ''' Reports the name of the property that carries the bound value, so callers can reach ACTImage
    ''' by name.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property ACTPropertyName() As String
        Get
            Return "ACTImage"
        End Get
    End Property
    <System.ComponentModel.Browsable(False)> _
    Public Property ACTImage() As Object
        Get
            ' When no image is set, Me.Image is Nothing, which is not the DBNull.Value object, so
            ' the getter returns Nothing.
            If Not Me.Image Is DBNull.Value Then
                Return Me.Image
            Else
                Return New System.Drawing.Bitmap(Me.Width, Me.Height)
            End If
        End Get
        Set(ByVal value As Object)
            ' The Object value is converted to an Image on assignment. A value that is not an
            ' image, such as DBNull from a data row, throws, and the box gets a 1x1 bitmap
            ' instead. btnFullSize_click treats that size as empty.
            Try
                Me.Image = value
            Catch ex As Exception
                Me.Image = New System.Drawing.Bitmap(1, 1)
            End Try
        End Set
    End Property

    ''' <summary>
    ''' InitializeComponent must run first because it creates ImageList1, which the button images
    ''' are read from by key. A missing key gives Nothing, so that button shows no picture.
    ''' </summary>
    Public Sub New()
        InitializeComponent()

        Me.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        ' load the image from ImageList
        btnCut.Image = ImageList1.Images("Cut.bmp")
        btnCut.Name = "Cut"
        btnCut.Size = New Drawing.Size(22, 22)
        btnCut.Location = New Drawing.Point(20, 0)
        Me.Controls.Add(btnCut)
        btnCut.Visible = True
        btnCut.Enabled = True
        btnCut.BringToFront()
        btnCut.UseVisualStyleBackColor = True
        ' The click handlers take no parameters. Visual Basic's relaxed delegate conversion still
        ' lets AddressOf bind them to the Click event.
        AddHandler btnCut.Click, AddressOf btnCut_click

        btnCopy.Image = ImageList1.Images("Copy.bmp")
        btnCopy.Name = "Copy"
        btnCopy.Size = New Drawing.Size(22, 22)
        btnCopy.Location = New Drawing.Point(20, 0)
        Me.Controls.Add(btnCopy)
        btnCopy.Visible = True
        btnCopy.Enabled = True
        btnCopy.BringToFront()
        btnCopy.UseVisualStyleBackColor = True
        AddHandler btnCopy.Click, AddressOf btnCopy_click

        btnPaste.Image = ImageList1.Images("Paste.bmp")
        btnPaste.Name = "Paste"
        btnPaste.Size = New Drawing.Size(22, 22)
        btnPaste.Location = New Drawing.Point(40, 0)
        Me.Controls.Add(btnPaste)
        btnPaste.Visible = True
        btnPaste.Enabled = True
        btnPaste.BringToFront()
        btnPaste.UseVisualStyleBackColor = True
        AddHandler btnPaste.Click, AddressOf btnPaste_click


        ' This button shows text beside its image, so it is wider (62) than the 22-pixel icon
        ' buttons. Its Name, "Load", differs from its caption.
        btnAquire.Image = ImageList1.Images("Aquire.bmp")
        btnAquire.Name = "Load"
        btnAquire.Text = "Aquire"
        btnAquire.ImageAlign = ContentAlignment.MiddleLeft
        btnAquire.TextAlign = ContentAlignment.MiddleRight
        btnAquire.Size = New Drawing.Size(62, 22)
        btnAquire.Location = New Drawing.Point(60, 0)
        Me.Controls.Add(btnAquire)
        btnAquire.Visible = True
        btnAquire.BringToFront()
        btnAquire.UseVisualStyleBackColor = True
        AddHandler btnAquire.Click, AddressOf btnAquire_click

        btnFullSize.Image = ImageList1.Images("OpenParent.bmp")
        btnFullSize.Name = "Enlarge"
        btnFullSize.Text = "Enlarge"
        btnFullSize.ImageAlign = ContentAlignment.MiddleLeft
        btnFullSize.TextAlign = ContentAlignment.MiddleRight
        btnFullSize.Size = New Drawing.Size(72, 22)
        btnFullSize.Location = New Drawing.Point(80, 0)
        Me.Controls.Add(btnFullSize)
        btnFullSize.Visible = True
        btnFullSize.Enabled = True
        btnFullSize.BringToFront()
        btnFullSize.UseVisualStyleBackColor = True
        AddHandler btnFullSize.Click, AddressOf btnFullSize_click
    End Sub
#Region "Handle messages"
    ''' <summary>
    ''' A double-click opens the same preview as the Enlarge button.
    ''' </summary>
    Sub Me_DoubleClick() Handles Me.DoubleClick
        btnFullSize_click()
    End Sub
    Sub btnAquire_click()
        Dim imgBrowserDialog As New System.Windows.Forms.OpenFileDialog
        ' The filter only limits the file extensions offered. A file whose content is not a valid
        ' image still fails in FromStream and is reported by the Catch.
        imgBrowserDialog.Filter = "Image Files(*.jpg; *.jpeg; *.png; *.gif; *.bmp)|*.jpg; *.jpeg; *.png; *.gif; *.bmp"
        If imgBrowserDialog.ShowDialog = DialogResult.OK Then
            Try
                ' The old image is cleared first, so if the load throws, the box is left empty
                ' rather than showing the old picture. Loading from the file's bytes leaves the
                ' file unlocked.
                Me.Image = Nothing
                Me.Image = Gallanex.Common.Utilities.Images.ConvertBytesToImage(System.IO.File.ReadAllBytes(imgBrowserDialog.FileName))
            Catch ex As Exception
                MessageBox.Show(ex.Message, "Image", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If
        ' Reached after both OK and Cancel, because any load error is caught above.
        imgBrowserDialog.Dispose()
    End Sub
    ''' <summary>
    ''' Cut only removes the image after confirmation. It does not put the image on the clipboard
    ''' first.
    ''' </summary>
    Sub btnCut_click()
        ClearImage()
    End Sub
    Sub btnCopy_click()
        CopyImage()
    End Sub
    Sub btnPaste_click()
        PasteImage()
    End Sub
    ''' <summary>
    ''' If there is no image, Me.Image.Height throws, and the empty Catch swallows it, so nothing
    ''' happens. The size check uses And, so only an image at most 1 pixel in both directions (the
    ''' 1x1 placeholder) is skipped. A 1x500 image is still previewed.
    ''' </summary>
    Sub btnFullSize_click()
        Try
            If Me.Image.Height <= 1 And Me.Image.Width <= 1 Then
                Exit Sub
            End If

            Dim frmPreview As New System.Windows.Forms.Form
            ' The preview form is sized from the image plus a fixed margin. For example, a 400x300
            ' image gives a form 410 wide and 330 high. Zoom keeps the aspect ratio if the form
            ' ends up smaller.
            frmPreview.Height = Me.Image.Height + 30
            frmPreview.Width = Me.Image.Width + 10
            Dim picPreview As System.Windows.Forms.PictureBox
            picPreview = New System.Windows.Forms.PictureBox
            picPreview.SizeMode = PictureBoxSizeMode.Zoom
            picPreview.Dock = DockStyle.Fill
            frmPreview.Controls.Add(picPreview)
            picPreview.Image = Me.Image
            ' ShowDialog blocks until the preview is closed, so the form is disposed only after
            ' the user is done with it.
            frmPreview.ShowDialog()
            frmPreview.Dispose()
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Pins the buttons to the bottom edge: Y is Height minus 22 minus 4, so a 150-pixel-high box
    ''' puts them at y = 124. X steps of 21 for 22-wide buttons overlap by one pixel. Acquire spans
    ''' 64 to 126, so Enlarge at 125 also overlaps it by one pixel.
    ''' </summary>
    Sub MyBase_Resize() Handles MyBase.Resize

        btnCut.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        btnCopy.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        btnPaste.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        btnAquire.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        btnFullSize.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        btnCut.Location = New Point(1, Me.Size.Height - btnCut.Size.Height - 4)
        btnCopy.Location = New Point(22, Me.Size.Height - btnCopy.Size.Height - 4)
        btnPaste.Location = New Point(43, Me.Size.Height - btnPaste.Size.Height - 4)
        btnAquire.Location = New Point(64, Me.Size.Height - btnAquire.Size.Height - 4)
        btnFullSize.Location = New Point(125, Me.Size.Height - btnFullSize.Size.Height - 4)
    End Sub
#End Region

    Private Sub SetVisibleControls()

    End Sub
#Region "ACT Framework"


    ''' <summary>
    ''' Clearing the framework while a binding source is set unhooks CurrentItemChanged, so later
    ''' record changes no longer reach RefreshUI.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    Public Property HostFramework() As ActFramework
        Get
            Return Me._HostFramework
        End Get
        Set(ByVal Value As ActFramework)
            Me._HostFramework = Value
            If Value Is Nothing And Not _EntityBindingSource Is Nothing Then
                RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
            End If
        End Set
    End Property
    <System.ComponentModel.Category("ACT!")> _
    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.TypeConverter(GetType(Gallanex.Common.Classes.CustomControls.ACTTableTypeConverterWithEntity))> _
    Public Property EntityName() As String
        Get
            Return _EntityName
        End Get
        Set(ByVal Value As String)

            _EntityName = Value
        End Set
    End Property
    ''' <summary>
    ''' Passed to SetAttributes.bp by RefreshUI. EntityDisplayName dereferences it, so that property
    ''' throws while this is Nothing.
    ''' </summary>
    <System.ComponentModel.Browsable(True)> _
    Public Property EntityDescriptor() As CustomEntityDescriptor
        Get
            Return Me._EntityDescriptor
        End Get
        Set(ByVal Value As CustomEntityDescriptor)
            Me._EntityDescriptor = Value
        End Set
    End Property
    <System.ComponentModel.Browsable(False)> _
    Public Property EntityManager() As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Get
            Return Me._EntityManager
        End Get
        Set(ByVal Value As CustomSubEntityManager(Of CustomSubEntityGallanex))
            Me._EntityManager = Value
            If Not Value Is Nothing Then
                RefreshUI(Nothing)
            End If

        End Set
    End Property
    ''' <summary>
    ''' Moves the CurrentItemChanged subscription from the old source to the new one.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    Public Property EntityBindingSource() As Windows.Forms.BindingSource
        Get
            Return Me._EntityBindingSource
        End Get
        Set(ByVal Value As Windows.Forms.BindingSource)
            ' The old source is unhooked first, so replacing the source leaves no handler on the
            ' previous one.
            If _EntityBindingSource IsNot Nothing Then RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
            Me._EntityBindingSource = Value
            If Not Value Is Nothing Then
                ' Removing before adding keeps exactly one subscription even when the same source
                ' is assigned twice. RemoveHandler on a handler that is not attached does nothing.
                RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                AddHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
            Else
                If Not _EntityBindingSource Is Nothing Then
                    RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                End If
            End If
        End Set
    End Property
    <System.ComponentModel.Browsable(False)> _
    Public Property EntityList() As CustomEntityList(Of CustomSubEntityGallanex)
        Get
            Return Me._EntityList
        End Get
        Set(ByVal Value As CustomEntityList(Of CustomSubEntityGallanex))
            Me._EntityList = Value
        End Set
    End Property
    <System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property EntityDisplayName() As String
        Get
            Return Me.EntityDescriptor.DisplayName
        End Get
    End Property
    <System.ComponentModel.Browsable(False)> _
    Public Property EntityIcon() As System.Drawing.Icon
        Get
            Return Me._EntityIcon
        End Get
        Set(ByVal Value As System.Drawing.Icon)
            Me._EntityIcon = Value
        End Set
    End Property
    <System.ComponentModel.Browsable(False)> _
    Public Property EntityBitMap() As System.Drawing.Bitmap
        Get
            Return Me._EntityBitMap
        End Get
        Set(ByVal Value As System.Drawing.Bitmap)
            Me._EntityBitMap = Value
        End Set
    End Property
#End Region
#Region "ACT BIND Properties"
    ''' <summary>
    ''' Holds an alias, not a descriptor. RefreshUI resolves it through the entity manager and hides
    ''' the control when the alias is unknown.
    ''' </summary>
    <System.ComponentModel.Description("Set the ACT! field to bind to")> _
    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.Category("ACT!")> _
    <System.ComponentModel.TypeConverter(GetType(ACTCustomTableFieldList))> _
    Public Property ACTField() As String
        Get
            Return Me._ACTField
        End Get
        Set(ByVal Value As String)
            Me._ACTField = Value
        End Set
    End Property
    <System.ComponentModel.Category("ACT!")> _
    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor)), System.ComponentModel.Description("The users and/or teams which have privileges to this feild")> _
    Public Property ACTSecurity() As String
        Get
            Return Me._ACTSecurity
        End Get
        Set(ByVal value As String)
            _ACTSecurity = value
        End Set
    End Property
    <System.ComponentModel.Browsable(False)> _
    Public Property ACTFieldDescriptor() As CustomEntityFieldDescriptor
        Get
            Return Me._ACTFieldDescriptor
        End Get
        Set(ByVal Value As CustomEntityFieldDescriptor)
            Me._ACTFieldDescriptor = Value
        End Set
    End Property
    <System.ComponentModel.Browsable(False)> _
    Public Property ACTFieldType() As FieldDataType
        Get
            Return Me._ACTFieldType
        End Get
        Set(ByVal value As FieldDataType)
            _ACTFieldType = value
        End Set
    End Property
    <System.ComponentModel.Description("Is this control bindable to an ACT! field ")> _
    <System.ComponentModel.Browsable(False)> _
    Public Property ACTBindable() As Boolean
        Get
            Return Me._ACTBindable
        End Get
        Set(ByVal Value As Boolean)
            Me._ACTBindable = Value
        End Set
    End Property
    ''' <summary>
    ''' Conversion goes through CBool, so "True", "False" or numeric text is accepted. Any other
    ''' text throws InvalidCastException from the setter.
    ''' </summary>
    <System.ComponentModel.Category("ACT!")> _
    <System.ComponentModel.TypeConverter(GetType(DesignerTypeConverter))> _
    <System.ComponentModel.DefaultValue(True), System.ComponentModel.Description("Can the end-user remove this control from the form.")> _
    <System.ComponentModel.Browsable(False)> _
    Public Property ACTisRemovable() As String
        Get
            Return CStr(_ACTisRemovable)
        End Get
        Set(ByVal value As String)
            _ACTisRemovable = CBool(value)
        End Set
    End Property
    ''' <summary>
    ''' Mirrors ACTFieldDescriptor for reading. Values assigned here are discarded.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    Public Property FieldDescriptor() As CustomEntityFieldDescriptor
        Get
            Return ACTFieldDescriptor
        End Get
        Set(ByVal Value As CustomEntityFieldDescriptor)
        End Set
    End Property

#End Region
#Region "Properties used for enable and visable"
    ''' <summary>
    ''' Determine if control is enabled. A field can be enabled and not bound to ACT! database
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    Public Property isEnabled() As Boolean
        Get
            Return Me._isEnabled
        End Get
        Set(ByVal Value As Boolean)
            ' Only the flag and the background colour change here. The control's own Enabled
            ' property is left as it was, so the buttons still respond.
            Me._isEnabled = Value
            If Not Value Then
                ' The disabled box takes the parent's colour (the inherited default before it has
                ' a parent) so it blends in, and the enabled box turns white.
                If Me.Parent Is Nothing Then Me.ResetBackColor() Else Me.BackColor = Me.Parent.BackColor
            Else
                Me.BackColor = Drawing.Color.White
            End If
            Me.Invalidate()
            Exit Property
        End Set
    End Property
    ''' <summary>
    ''' Records the flag and repaints. The control's own Visible property is not changed by this
    ''' setter.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    Public Property isVisible() As Boolean
        Get
            Return Me._isVisible
        End Get
        Set(ByVal Value As Boolean)
            Me._isVisible = Value
            Me.Invalidate()
        End Set
    End Property
    ''' <summary>
    ''' The help text to be displayed
    ''' </summary>
<System.ComponentModel.Browsable(True)> _
<System.ComponentModel.Category("Custom")> _
Public Property Tooltip() As String
        Get
            Return Me._tooltip
        End Get
        Set(ByVal Value As String)
            Me._tooltip = Value
            Me.Invalidate()
        End Set
    End Property
#End Region
    ''' <summary>
    ''' The default button is No (Button2), so pressing Enter at the prompt keeps the image.
    ''' </summary>
    Public Sub ClearImage()
        If MessageBox.Show("Remove this image?", "Image", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
            Me.Image = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Only data offered in Bitmap format is taken. If the clipboard holds another format, the
    ''' prompt is answered and nothing changes.
    ''' </summary>
    Public Sub PasteImage()
        If MessageBox.Show("Paste image from clipboard?", "Image", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
            If Clipboard.GetDataObject.GetDataPresent(DataFormats.Bitmap) Then
                Me.Image = CType(Clipboard.GetDataObject.GetData(DataFormats.Bitmap), Drawing.Bitmap)
            End If
        End If
    End Sub
    ''' <summary>
    ''' SetDataObject without the copy flag places the image object itself on the clipboard, and the
    ''' data does not stay there after the application exits.
    ''' </summary>
    Public Sub CopyImage()
        If MessageBox.Show("Copy image to clipboard?", "Image", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
            Dim clip As System.Drawing.Image = Me.Image
            If clip IsNot Nothing Then Clipboard.SetDataObject(clip)
        End If
    End Sub
#Region "Gallanex"
    Private Sub Me_Changed() Handles Me.TextChanged
        Try

        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Does nothing once a descriptor is known, so repeated CurrentItemChanged events are cheap.
    ''' With no manager, a blank ACTField is accepted quietly, while a non-blank one raises an error
    ''' that the Catch below logs. With a manager, the alias is looked up: a hit applies the field's
    ''' attributes, and a miss disables and hides the control. Names starting with "ACTIVITY " or
    ''' "TBL_ACTIVITY " (space included) stay visible on a miss.
    ''' </summary>
    Private Sub RefreshUI(ByVal sender As Object)
        Try
            If Not Me.ACTFieldDescriptor Is Nothing Then
                Return
            End If
            If Me.EntityManager Is Nothing Then
                If Me.ACTField = String.Empty Then
                Else
                    Throw New Exception("Entity Manager name can not be blank: RefreshUI")
                End If
            Else
                Me.ACTFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(Me.ACTField, _
                    Me.EntityManager)
                If Not Me.ACTFieldDescriptor Is Nothing Then
                    SetAttributes.bp(Me.HostFramework, Me, Me.ACTFieldDescriptor, Me.EntityManager, _
                      Me.EntityDescriptor)
                    Me.SetVisibleControls()
                Else
                    ' The test is on prefixes including the trailing space, so a field named
                    ' "TBL_ACTIVITY X" stays visible but "ACTIVITYX" is hidden.
                    If Not Me.ACTField.StartsWith("ACTIVITY ") And Not Me.ACTField.StartsWith("TBL_ACTIVITY ") Then
                        Me.Enabled = False
                        Me.Visible = False
                    End If
                End If
            End If
        Catch ex As Exception
            ' Errors are logged with the field alias and not rethrown, so a failed lookup never
            ' escapes the EntityManager setter or the binding event.
            Utilities.LogError.Write(ex, "RefreshUI: ACTFIELD:" & Me.ACTField)
        End Try
    End Sub
    ''' <summary>
    ''' The sender is passed on, but RefreshUI does not use it.
    ''' </summary>
    Private Sub EntityChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.RefreshUI(sender)
    End Sub
#End Region

    ''' <summary>
    ''' Each mouse press flips mousein and forces a repaint.
    ''' </summary>
    Private Sub Me_MouseDown() Handles Me.MouseDown
        mousein = Not mousein
        Me.Invalidate()
    End Sub
End Class
End Namespace
