' A PictureBox that shows and edits an image for a field of an ACT! custom sub-entity, with its
' own row of small buttons to clear, copy, paste, load from a file and view the image enlarged.
' The constructor builds the buttons, MyBase_Resize lines them up along the bottom edge, and each
' click routes to a public method that asks for confirmation or opens a dialog before it changes
' Image. Binding state lives in the property fields. Setting EntityManager, or a change of the
' current item on EntityBindingSource, runs RefreshUI, which resolves ACTField to a field
' descriptor and passes the control to SetAttributes.bi, or hides the control when no descriptor
' is found.
Imports Act.Framework
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes.SetAttributes
Imports Act.Framework.CustomEntities

Namespace CustomControls
''' <summary>
''' Gives the control the standard PictureBox icon in the designer toolbox.
''' </summary>
<System.Drawing.ToolboxBitmap(GetType(System.Windows.Forms.PictureBox))> _
Public Class PictureBoxGallanex
    Inherits PictureBox


    ''' <summary>
    ''' Returns the name of the ACTImage property as a constant string, and is kept out of the
    ''' property grid.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property ACTPropertyName() As String
        Get
            Return "ACTImage"
        End Get
    End Property
    ''' <summary>
    ''' The getter returns a blank bitmap the size of the control when Image is DBNull, and
    ''' otherwise returns the current image, which may be Nothing.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    Public Property ACTImage() As Object
        Get
            If Not Me.Image Is System.DBNull.Value Then
                Return Me.Image
            Else
                Return New Bitmap(Me.Width, Me.Height)
            End If
        End Get
        Set(ByVal value As Object)
            ' A value that cannot be cast to an Image throws in CType, and the catch puts a 1x1
            ' bitmap in its place. btnFullSize_click treats that 1x1 image as empty and opens no
            ' window. Nothing casts cleanly and clears the image.
            Try
                Me.Image = CType(value, Drawing.Image)
            Catch ex As Exception
                Me.Image = New Bitmap(1, 1)
            End Try
        End Set
    End Property

    ''' <summary>
    ''' The button fields and ImageList1 are used right after InitializeComponent, so they must
    ''' exist by the time it returns.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        InitializeComponent()
        ' Zoom fits the whole image inside the control and keeps its aspect ratio.
        Me.SizeMode = Windows.Forms.PictureBoxSizeMode.Zoom

        '
        'CUT BUTTON
        '
        Me.btnCut.Image = ImageList1.Images("Cut.bmp")
        Me.btnCut.Name = "Cut"
        Me.btnCut.Size = New System.Drawing.Size(22, 22)
        ' MyBase_Resize replaces the positions set here whenever the control changes size.
        Me.btnCut.Location = New System.Drawing.Point(20, 0)
        ' The buttons are child controls of the PictureBox, so they move with it. BringToFront
        ' keeps them drawn over the image.
        Me.Controls.Add(Me.btnCut)
        Me.btnCut.Visible = True
        Me.btnCut.Enabled = True
        Me.btnCut.BringToFront()
        Me.btnCut.UseVisualStyleBackColor = True
        AddHandler Me.btnCut.Click, AddressOf btnCut_click

        '
        'COPY BUTTON
        '
        Me.btnCopy.Image = ImageList1.Images("Copy.bmp")
        Me.btnCopy.Name = "Copy"
        Me.btnCopy.Size = New System.Drawing.Size(22, 22)
        Me.btnCopy.Location = New System.Drawing.Point(20, 0)
        Me.Controls.Add(Me.btnCopy)
        Me.btnCopy.Visible = True
        Me.btnCopy.Enabled = True
        Me.btnCopy.BringToFront()
        Me.btnCopy.UseVisualStyleBackColor = True
        AddHandler Me.btnCopy.Click, AddressOf btnCopy_click

        '
        'PASTE BUTTON
        '
        Me.btnPaste.Image = ImageList1.Images("Paste.bmp")
        Me.btnPaste.Name = "Paste"
        Me.btnPaste.Size = New System.Drawing.Size(22, 22)
        Me.btnPaste.Location = New System.Drawing.Point(40, 0)
        Me.Controls.Add(Me.btnPaste)
        Me.btnPaste.Visible = True
        Me.btnPaste.Enabled = True
        Me.btnPaste.BringToFront()
        Me.btnPaste.UseVisualStyleBackColor = True
        AddHandler Me.btnPaste.Click, AddressOf btnPaste_click

        '
        'AQUIRE BUTTON
        '
        Me.btnAquire.Image = ImageList1.Images("Aquire.bmp")
        ' This is the only button that shows text beside its icon, so it is wider (62) and aligns
        ' the image left and the text right.
        Me.btnAquire.Name = "Load"
        Me.btnAquire.Text = "Aquire"
        Me.btnAquire.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAquire.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnAquire.Size = New System.Drawing.Size(62, 22)
        Me.btnAquire.Location = New System.Drawing.Point(60, 0)
        Me.Controls.Add(Me.btnAquire)
        Me.btnAquire.Visible = True
        Me.btnAquire.BringToFront()
        Me.btnAquire.UseVisualStyleBackColor = True
        AddHandler Me.btnAquire.Click, AddressOf btnAquire_click

        '
        'FULL SIZE BUTTON
        '
        Me.btnFullSize.Image = ImageList1.Images("OpenParent.bmp")
        Me.btnFullSize.Name = "Enlarge"
        Me.btnFullSize.Text = "Enlarge"
        Me.btnFullSize.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnFullSize.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnFullSize.Size = New System.Drawing.Size(72, 22)
        Me.btnFullSize.Location = New System.Drawing.Point(80, 0)
        Me.Controls.Add(Me.btnFullSize)
        Me.btnFullSize.Visible = True
        Me.btnFullSize.Enabled = True
        Me.btnFullSize.BringToFront()
        Me.btnFullSize.UseVisualStyleBackColor = True
        AddHandler Me.btnFullSize.Click, AddressOf btnFullSize_click

    End Sub
    ''' <summary>
    ''' Double-clicking the picture opens the same enlarged view as the Enlarge button.
    ''' </summary>
    Public Sub Me_DoubleClick() Handles Me.DoubleClick
        btnFullSize_click()
    End Sub

    Public Sub btnAquire_click()
        ' A new dialog is created on each click and disposed at the end. Cancel leaves the current
        ' image untouched.
        Dim loadImage As New System.Windows.Forms.OpenFileDialog()
        loadImage.Filter = "Image Files(*.jpg; *.jpeg; *.gif; *.bmp)|*.jpg; *.jpeg; *.gif; *.bmp"
        If loadImage.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Try
                ' The old image is dropped before loading. If the load throws, the control is left
                ' with no image. Loading from the file's bytes leaves the file unlocked.
                Me.Image = Nothing
                Me.Image = Gallanex.Common.Utilities.Images.ConvertBytesToImage(System.IO.File.ReadAllBytes(loadImage.FileName))
            Catch ex As Exception
                ' Load errors are shown to the user and not rethrown.
                MessageBox.Show(ex.Message, "Image", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If
        loadImage.Dispose()
    End Sub

    ''' <summary>
    ''' Despite the name, nothing is placed on the clipboard; ClearImage only removes the image
    ''' after confirmation.
    ''' </summary>
    Public Sub btnCut_click()
        Me.ClearImage()
    End Sub
    Public Sub btnCopy_click()
        Me.CopyImage()
    End Sub
    Public Sub btnPaste_click()
        Me.PasteImage()
    End Sub
    ''' <summary>
    ''' An image of at most 1x1, such as the placeholder from the ACTImage setter, counts as empty.
    ''' When Image is Nothing, reading its Height throws and the empty catch ends the method with no
    ''' window.
    ''' </summary>
    Public Sub btnFullSize_click()
        Try
            If Me.Image.Height <= 1 And Me.Image.Width <= 1 Then
            Else
                Dim wit As New System.Windows.Forms.Form
                ' The window is sized from the image plus a margin for the frame: an 800x600 image
                ' gives a form 810 wide and 630 high.
                wit.Height = Me.Image.Height + 30
                wit.Width = Me.Image.Width + 10
                Dim pb As System.Windows.Forms.PictureBox = New System.Windows.Forms.PictureBox()
                pb.SizeMode = PictureBoxSizeMode.Zoom
                pb.Dock = Windows.Forms.DockStyle.Fill
                wit.Controls.Add(pb)
                ' The popup shows the same Image object as this control, and Zoom scales it if the
                ' user resizes the window.
                pb.Image = Image
                ' ShowDialog is modal, so Dispose runs only after the user closes the window.
                wit.ShowDialog()
                wit.Dispose()
            End If
        Catch ex As Exception
        End Try

    End Sub
    ''' <summary>
    ''' The buttons are pinned 5 pixels above the bottom edge and laid out left to right at x = 0,
    ''' 22, 44, 66 and 128. For a control 200 high, each 22-high button's top sits at 200 - 22 - 5 =
    ''' 173. Aquire (62 wide from 66) ends exactly where Enlarge starts, and Enlarge (72 wide) ends
    ''' at 200, so a narrower control clips it.
    ''' </summary>
    Public Sub MyBase_Resize() Handles MyBase.Resize
        Me.btnCut.Location = New System.Drawing.Point(0, Me.Size.Height - Me.btnCut.Size.Height - 5)
        Me.btnCopy.Location = New System.Drawing.Point(22, Me.Size.Height - Me.btnCopy.Size.Height - 5)
        Me.btnPaste.Location = New System.Drawing.Point(44, Me.Size.Height - Me.btnPaste.Size.Height - 5)
        Me.btnAquire.Location = New System.Drawing.Point(66, Me.Size.Height - Me.btnAquire.Size.Height - 5)
        Me.btnFullSize.Location = New System.Drawing.Point(128, Me.Size.Height - Me.btnFullSize.Size.Height - 5)
    End Sub

    Private Sub SetVisibleControls()

    End Sub

#Region "Properties"

    Private _EntityName As String = String.Empty
    Private _EntityDescriptor As CustomEntityDescriptor
    Private _EntityBindingSource As BindingSource
    Private _EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
    Private _EntityList As CustomEntityList(Of CustomSubEntityGallanex)
    Private _EntityIcon As Icon
    Private _EntityBitMap As Bitmap
    Private _HostFramework As ActFramework
    Private _ACTField As String = String.Empty
    Private _ACTFieldDescriptor As CustomEntityFieldDescriptor
    ''' <summary>
    ''' An image control defaults to the Image field type. Bindable and removable both start as
    ''' True.
    ''' </summary>
    Private _ACTFieldType As Act.Framework.Database.FieldDataType = Act.Framework.Database.FieldDataType.Image
    Private _ACTBindable As Boolean = True
    Private _ACTisRemovable As Boolean = True
    Private _ACTSecurity As String = String.Empty

    <System.ComponentModel.Browsable(False)> _
    Public Property HostFramework() As Act.Framework.ActFramework
        Get
            Return _HostFramework
        End Get
        Set(ByVal value As Act.Framework.ActFramework)
            _HostFramework = value
        End Set
    End Property

    ''' <summary>
    ''' Listed in the "ACT!" grid category, with its choices supplied by
    ''' ACTTableTypeConverterWithEntity.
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

    <System.ComponentModel.Browsable(True)> _
    Public Property EntityDescriptor() As CustomEntityDescriptor
        Get
            Return _EntityDescriptor
        End Get
        Set(ByVal value As CustomEntityDescriptor)
            _EntityDescriptor = value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Property EntityManager() As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Get
            Return _EntityManager
        End Get
        Set(ByVal value As CustomSubEntityManager(Of CustomSubEntityGallanex))
            ' Assigning a manager runs RefreshUI at once, so set ACTField and HostFramework before
            ' EntityManager. Assigning Nothing only clears the field.
            _EntityManager = value
            If Not value Is Nothing Then
                Me.RefreshUI(Nothing)
            End If
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Property EntityBindingSource() As BindingSource
        Get
            Return _EntityBindingSource
        End Get
        Set(ByVal value As BindingSource)
            ' The handler is detached from the old source so it stops triggering refreshes. The
            ' remove before the add keeps a single subscription when the same source is assigned
            ' again.
            If _EntityBindingSource IsNot Nothing Then RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf Me.EntityChanged
            _EntityBindingSource = value
            If Not value Is Nothing Then
                RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf Me.EntityChanged
                AddHandler _EntityBindingSource.CurrentItemChanged, AddressOf Me.EntityChanged
            ElseIf Not _EntityBindingSource Is Nothing Then
                RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf Me.EntityChanged
            End If
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Property EntityList() As CustomEntityList(Of CustomSubEntityGallanex)
        Get
            Return _EntityList
        End Get
        Set(ByVal value As CustomEntityList(Of CustomSubEntityGallanex))
            _EntityList = value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property EntityDisplayName() As String
        Get
            ' Reads straight through EntityDescriptor, so it throws when no descriptor has been
            ' set.
            Return Me.EntityDescriptor.DisplayName
        End Get
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Property EntityIcon() As Icon
        Get
            Return _EntityIcon
        End Get
        Set(ByVal value As Icon)
            _EntityIcon = value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Property EntityBitMap() As Bitmap
        Get
            Return _EntityBitMap
        End Get
        Set(ByVal value As Bitmap)
            _EntityBitMap = value
        End Set
    End Property


#End Region

#Region "Custom sub Entity Properties"

    ''' <summary>
    ''' This alias is the key RefreshUI uses to look up the field descriptor in the entity manager.
    ''' </summary>
    <System.ComponentModel.Category("ACT!")> _
    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.TypeConverter(GetType(ACTCustomTableFieldList))> _
    <System.ComponentModel.Description("Set the ACT! field to bind to")> _
    Public Property ACTField() As String
        Get
            Return _ACTField
        End Get
        Set(ByVal value As String)
            _ACTField = value
        End Set
    End Property
    ''' <summary>
    ''' Edited in the grid through myFormPropertyEditor; the value is stored here as a plain string.
    ''' </summary>
    <System.ComponentModel.Category("ACT!")> _
    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor))> _
    <System.ComponentModel.Description("The users and/or teams which have privileges to this feild")> _
    Public Property ACTSecurity() As String
        Get
            Return _ACTSecurity
        End Get
        Set(ByVal value As String)
            _ACTSecurity = value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Property ACTFieldDescriptor() As CustomEntityFieldDescriptor
        Get
            Return _ACTFieldDescriptor
        End Get
        Set(ByVal value As CustomEntityFieldDescriptor)
            _ACTFieldDescriptor = value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Property ACTFieldType() As Database.FieldDataType
        Get
            Return _ACTFieldType
        End Get
        Set(ByVal value As Database.FieldDataType)
            _ACTFieldType = value
        End Set
    End Property

    <ComponentModel.Browsable(False)> _
    <ComponentModel.Description("Is this control bindable to an ACT! field ")> _
    Public Property ACTBindable() As Boolean
        Get
            Return _ACTBindable
        End Get
        Set(ByVal value As Boolean)
            _ACTBindable = value
        End Set
    End Property

    ''' <summary>
    ''' Stored as a Boolean but exposed as a String. The getter yields "True" or "False" through
    ''' CStr. The setter's CBool accepts those words or numeric text, and throws
    ''' InvalidCastException for anything else.
    ''' </summary>
    <ComponentModel.Browsable(False)> _
    <ComponentModel.Category("ACT!")> _
    <ComponentModel.DefaultValue(True)> _
    <ComponentModel.TypeConverter(GetType(DesignerTypeConverter))> _
    <ComponentModel.Description("Can the end-user remove this control from the form.")> _
    Public Property ACTisRemovable() As String
        Get
            Return CStr(_ACTisRemovable)
        End Get
        Set(ByVal value As String)
            _ACTisRemovable = CBool(value)
        End Set
    End Property

    ''' <summary>
    ''' Reads the same field as ACTFieldDescriptor; assigning through this property has no effect.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    Public Property FieldDescriptor() As CustomEntityFieldDescriptor
        Get
            Return _ACTFieldDescriptor
        End Get
        Set(ByVal value As CustomEntityFieldDescriptor)
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Overlay bitmaps that MyPaint draws when the control is disabled or flagged as not visible.
    ''' </summary>
    Private imgNotEnabled As Bitmap = Nothing
    Private imgNotVisible As Bitmap = Nothing
    Private _isEnabled As Boolean = True
    Private _isVisible As Boolean = True
    Private _tooltip As String = String.Empty

    <System.ComponentModel.Browsable(False)> _
    Public Property isEnabled() As Boolean
        Get
            Return _isEnabled
        End Get
        Set(ByVal value As Boolean)
            ' Does not touch Enabled; it only switches the background, to the parent's color when
            ' false and to white when true. Setting False therefore needs a parent.
            _isEnabled = value
            If Not value Then
                Me.BackColor = Me.Parent.BackColor
            Else
                Me.BackColor = Drawing.Color.White
            End If
            Me.Invalidate()
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Property isVisible() As Boolean
        Get
            Return _isVisible
        End Get
        Set(ByVal value As Boolean)
            ' Does not hide the control; it only sets the flag MyPaint checks, then forces a
            ' repaint.
            _isVisible = value
            Me.Invalidate()
        End Set
    End Property

    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.Category("Custom")> _
    Public Property Tooltip() As String
        Get
            Return _tooltip
        End Get
        Set(ByVal value As String)
            Me._tooltip = value
            Me.Invalidate()
        End Set
    End Property

    Public Sub ClearImage()
        ' Button2 makes No the default, so pressing Enter does not remove the image.
        If MessageBox.Show("Remove this image?", "Image", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
            Me.Image = Nothing
        End If
    End Sub

    Public Sub PasteImage()
        If MessageBox.Show("Paste image from clipboard?", "Image", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
            ' Nothing happens, with no message, when the clipboard holds no bitmap.
            If System.Windows.Forms.Clipboard.GetDataObject.GetDataPresent(System.Windows.Forms.DataFormats.Bitmap) Then
                Me.Image = CType(System.Windows.Forms.Clipboard.GetDataObject.GetData(System.Windows.Forms.DataFormats.Bitmap), Drawing.Image)
            End If
        End If
    End Sub

    Public Sub CopyImage()
        If MessageBox.Show("Copy image to clipboard?", "Image", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
            ' With no image the user still gets the prompt, but nothing is copied.
            If Me.Image IsNot Nothing Then System.Windows.Forms.Clipboard.SetDataObject(Me.Image)
        End If
    End Sub

    ''' <summary>
    ''' Each overlay is drawn in the bottom-right corner of the clip rectangle: a 16x16 bitmap in a
    ''' 200x150 clip lands at (184, 134).
    ''' </summary>
    Protected Sub MyPaint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)
        If Not Me.Enabled Then
            e.Graphics.DrawImage(imgNotEnabled, e.ClipRectangle.Width - imgNotEnabled.Width, e.ClipRectangle.Height - imgNotEnabled.Height)
        End If
        If Not Me.isVisible Then
            e.Graphics.DrawImage(imgNotVisible, e.ClipRectangle.Width - imgNotVisible.Width, e.ClipRectangle.Height - imgNotVisible.Height)
        End If
    End Sub

    Private Sub Me_Changed() Handles Me.TextChanged
        Try

        Catch ex As Exception
            Throw (ex)
        End Try
    End Sub

    ''' <summary>
    ''' Returns at once when a descriptor is already resolved, so the lookup runs once, and later
    ''' manager or binding changes only repeat this check. A missing manager raises an exception
    ''' that the catch logs together with the ACTField value. The sender argument is not used.
    ''' </summary>
    Private Sub RefreshUI(ByVal sender As Object)
        Try
            If Not Me.ACTFieldDescriptor Is Nothing Then Exit Sub
            If Me.EntityManager Is Nothing Then
                Throw New Exception("Entity Manager name can not be blank: RefreshUI")
            Else
                Me.ACTFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(Me.ACTField, Me.EntityManager)
            End If
            If Not Me.ACTFieldDescriptor Is Nothing Then
                ' Hands the host framework, this control, the resolved descriptor and the manager
                ' to SetAttributes.bi.
                Call SetAttributes.bi(Me.HostFramework, Me, Me.ACTFieldDescriptor, Me.EntityManager)
                Me.SetVisibleControls()
            Else
                ' An unresolved alias disables and hides the control, except for names starting
                ' with "ACTIVITY " or "TBL_ACTIVITY ". For example, "ACTIVITY NOTE" stays visible.
                ' An empty ACTField matches neither prefix and is hidden.
                If Not Me.ACTField.StartsWith("ACTIVITY ") And Not Me.ACTField.StartsWith("TBL_ACTIVITY ") Then
                    Me.Enabled = False
                    Me.Visible = False
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "RefreshUI: ACTFIELD:" & Me.ACTField)
        End Try
    End Sub

    ''' <summary>
    ''' CurrentItemChanged handler attached by EntityBindingSource; it forwards to RefreshUI.
    ''' </summary>
    Private Sub EntityChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.RefreshUI(sender)
    End Sub
End Class
End Namespace
