' Turns PictureBox into an image field for ACT! forms. A toolbar of buttons on the picture clears,
' copies, pastes, loads from file or enlarges the image, and ACT! properties link the control to a
' custom sub-entity field. The constructor builds the five buttons, and the Resize handler keeps
' them along the bottom edge. Assigning EntityManager, or a CurrentItemChanged event from the
' assigned EntityBindingSource, runs RefreshUI. RefreshUI resolves ACTField to a field descriptor
' and either applies it or hides the control. Image data moves in and out as an Object through
' ACTImage, the property named by ACTPropertyName.
Option Explicit On
Imports System.Data
Imports System
Imports System.IO
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Windows.Forms
Imports Act.Framework.Extensions
Imports Act.Framework
Imports Act.Framework.Database
Imports Act.Framework.CustomEntities
Imports Gallanex.Common.Utilities

Namespace CustomControls
<ToolboxBitmapAttribute(GetType(PictureBox))> _
Public Class PictureBoxGallanex
    Inherits PictureBox

    ''' <summary>
    ''' Flipped on each mouse press by Me_MouseDown.
    ''' </summary>
    Private mousein As Boolean = False
    ''' <summary>
    ''' Toolbar buttons are created with the control and added to its Controls collection in the
    ''' constructor, and their positions are recalculated on every Resize.
    ''' </summary>
    Private btnCut As New UI.ImpactControls.iButton
    Private btnCopy As New UI.ImpactControls.iButton
    Private btnPaste As New UI.ImpactControls.iButton
    Private btnAquire As New UI.ImpactControls.iButton
    Private btnFullSize As New UI.ImpactControls.iButton
    ''' <summary>
    ''' The fixed border and Zoom mode show the whole image at its own aspect ratio. Each button
    ''' takes its icon by key from ImageList1, so InitializeComponent must run first, and each Click
    ''' is wired to one of the handlers below.
    ''' </summary>
    Sub New()
        MyBase.New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        Me.BorderStyle = BorderStyle.FixedSingle
        Me.SizeMode = PictureBoxSizeMode.Zoom

        btnCut.Image = ImageList1.Images.Item("Cut.bmp")
        btnCut.Name = "Cut"
        btnCut.Size = New System.Drawing.Size(22, 22)
        ' These starting locations do not last, because MyBase_Resize moves all five buttons to
        ' the bottom edge.
        btnCut.Location = New Point(20, 0)
        Me.Controls.Add(btnCut)
        btnCut.Visible = True
        btnCut.Enabled = True
        btnCut.BringToFront()
        btnCut.UseVisualStyleBackColor = True
        AddHandler btnCut.Click, AddressOf btnCut_click

        btnCopy.Image = ImageList1.Images.Item("Copy.bmp")
        btnCopy.Name = "Copy"
        btnCopy.Size = New System.Drawing.Size(22, 22)
        btnCopy.Location = New Point(20, 0)
        Me.Controls.Add(btnCopy)
        btnCopy.Visible = True
        btnCopy.Enabled = True
        btnCopy.BringToFront()
        btnCopy.UseVisualStyleBackColor = True
        AddHandler btnCopy.Click, AddressOf btnCopy_click

        btnPaste.Image = ImageList1.Images.Item("Paste.bmp")
        btnPaste.Name = "Paste"
        btnPaste.Size = New System.Drawing.Size(22, 22)
        btnPaste.Location = New Point(40, 0)
        Me.Controls.Add(btnPaste)
        btnPaste.Visible = True
        btnPaste.Enabled = True
        btnPaste.BringToFront()
        btnPaste.UseVisualStyleBackColor = True
        AddHandler btnPaste.Click, AddressOf btnPaste_click

        btnAquire.Image = ImageList1.Images.Item("Aquire.bmp")
        btnAquire.Name = "Load"
        btnAquire.Text = "Aquire"
        btnAquire.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        btnAquire.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        btnAquire.Size = New System.Drawing.Size(62, 22)
        btnAquire.Location = New Point(60, 0)
        Me.Controls.Add(btnAquire)
        btnAquire.Visible = True
        btnAquire.BringToFront()
        btnAquire.UseVisualStyleBackColor = True
        AddHandler btnAquire.Click, AddressOf btnAquire_click

        btnFullSize.Image = ImageList1.Images.Item("OpenParent.bmp")
        btnFullSize.Name = "Enlarge"
        btnFullSize.Text = "Enlarge"
        btnFullSize.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        btnFullSize.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        btnFullSize.Size = New System.Drawing.Size(72, 22)
        btnFullSize.Location = New Point(80, 0)
        Me.Controls.Add(btnFullSize)
        btnFullSize.Visible = True
        btnFullSize.Enabled = True
        btnFullSize.BringToFront()
        btnFullSize.UseVisualStyleBackColor = True
        AddHandler btnFullSize.Click, AddressOf btnFullSize_click


    End Sub


    ''' <summary>
    ''' Double-clicking the picture opens the same enlarged view as the Enlarge button.
    ''' </summary>
    Sub Me_DoubleClick() Handles Me.DoubleClick
        Call btnFullSize_click()
    End Sub
    ''' <summary>
    ''' Lets the user pick an image file and shows it. A failed read or decode is reported in a
    ''' message box and leaves the box empty.
    ''' </summary>
    Sub btnAquire_click()
        Dim open As New OpenFileDialog()
        ' Image filters
        open.Filter = "Image Files(*.jpg; *.jpeg; *.png; *.gif; *.bmp)|*.jpg; *.jpeg; *.png; *.gif; *.bmp"
        ' Process image if the selection has been made
        If open.ShowDialog() = DialogResult.OK Then
            ' Open and load the image into the picturebox
            Try
                ' The image is cleared before loading, so if the load throws, the box stays empty
                ' rather than keeping the old picture. Reading the file's bytes leaves it unlocked.
                Me.Image = Nothing
                Me.Image = Gallanex.Common.Utilities.Images.ConvertBytesToImage(System.IO.File.ReadAllBytes(open.FileName))
            Catch ex As Exception
                ' Could not load the image - probably related to Windows file system permissions.
                MessageBox.Show(ex.Message, "Image", MessageBoxButtons.OK, MessageBoxIcon.Hand)
            End Try
        End If
        ' Reached whether or not a file was chosen, so the dialog is released on both paths.
        open.Dispose()
    End Sub
    ''' <summary>
    ''' Each toolbar handler hands off to a method that asks the user to confirm first.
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
    ''' Shows the image in a modal window sized to it, with a docked Zoom PictureBox filling the
    ''' form. For a 400x300 image the form is 410 wide and 330 high, and the extra pixels cover the
    ''' window frame and title bar.
    ''' </summary>
    Sub btnFullSize_click()
        Try
            ' A 1x1 image is treated as nothing to show; the ACTImage setter leaves one after a
            ' failed assignment. With no image at all, reading Height throws and the empty Catch
            ' ends the call, so no window opens.
            If Me.Image.Height <= 1 And Me.Image.Width <= 1 Then

            Else

                Dim sForm As New System.Windows.Forms.Form
                sForm.Height = Me.Image.Height + 30
                sForm.Width = Me.Image.Width + 10
                Dim pb As New System.Windows.Forms.PictureBox
                pb.SizeMode = PictureBoxSizeMode.Zoom
                pb.Dock = DockStyle.Fill
                sForm.Controls.Add(pb)
                ' The new box shows the same Image object, not a copy of it.
                pb.Image = Me.Image
                sForm.ShowDialog()
                ' Runs only after the user closes the dialog, and releases the window and its
                ' child box.
                sForm.Dispose()
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Keeps the toolbar along the bottom edge. For a control 120 high with 22-high buttons, each
    ''' top is 120 - 22 - 4 = 94. The left edges follow the button widths, with Enlarge placed after
    ''' the 62-wide Aquire button.
    ''' </summary>
    Sub MyBase_Resize() Handles Me.Resize
        btnCut.FlatStyle = Windows.Forms.FlatStyle.Flat
        btnCopy.FlatStyle = Windows.Forms.FlatStyle.Flat
        btnPaste.FlatStyle = Windows.Forms.FlatStyle.Flat
        btnAquire.FlatStyle = Windows.Forms.FlatStyle.Flat
        btnFullSize.FlatStyle = Windows.Forms.FlatStyle.Flat

        btnCut.Location = New Point(1, Me.Size.Height - btnCut.Size.Height - 4)
        btnCopy.Location = New Point(22, Me.Size.Height - btnCopy.Size.Height - 4)
        btnPaste.Location = New Point(43, Me.Size.Height - btnPaste.Size.Height - 4)
        btnAquire.Location = New Point(64, Me.Size.Height - btnAquire.Size.Height - 4)
        btnFullSize.Location = New Point(125, Me.Size.Height - btnFullSize.Size.Height - 4)
    End Sub
    Private Sub SetVisibleControls()

    End Sub

    ''' <summary>
    ''' Setting this to Nothing also detaches EntityChanged from the binding source, so item changes
    ''' stop calling RefreshUI; the binding source itself stays assigned.
    ''' </summary>
    <Browsable(False)> _
    Property HostFramework() As ActFramework
        Get
            Return _HostFramework
        End Get
        Set(ByVal value As ActFramework)
            _HostFramework = value
            If value Is Nothing And Not _EntityBindingSource Is Nothing Then RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
        End Set
    End Property
    ''' <summary>
    ''' Names ACTImage as the property that carries this control's value.
    ''' </summary>
    <Browsable(False)> _
    Public ReadOnly Property ACTPropertyName() As String
        Get
            Return "ACTImage"
        End Get
    End Property
    ''' <summary>
    ''' Passes the image as an Object. The getter returns a blank bitmap of the control's size when
    ''' Image is DBNull, and the image itself otherwise.
    ''' </summary>
    <Browsable(False)> _
    Public Property ACTImage() As Object
        Get
            Return If(Me.Image Is System.DBNull.Value, New Bitmap(Me.Width, Me.Height), Me.Image)
        End Get
        Set(ByVal Value As Object)
            ' Only a visible control takes a value; DBNull, or any value sent while the control is
            ' hidden, clears the picture. If the assignment throws, for example because Value is
            ' not an Image, a 1x1 bitmap is shown, which btnFullSize_click declines to enlarge.
            Try
                If Me.Visible Then
                    If Not Value Is System.DBNull.Value Then
                        Me.Image = Value
                        Value = Nothing
                    Else
                        Me.Image = Nothing
                    End If
                Else
                    Me.Image = Nothing
                End If
            Catch ex As Exception
                Me.Image = New Bitmap(1, 1)
            End Try

        End Set
    End Property
    ''' <summary>
    ''' The designer offers the entity choices through ACTTableTypeConverterWithEntity.
    ''' </summary>
    <Browsable(True), _
    Category("ACT!"), _
  TypeConverter(GetType(ACTTableTypeConverterWithEntity))> _
    Public Property EntityName() As String = String.Empty
    <Browsable(True)> _
    Public Property EntityDescriptor() As CustomEntityDescriptor
    ''' <summary>
    ''' Assigning a manager that is not Nothing runs RefreshUI at once, and RefreshUI resolves
    ''' ACTField against it. ACTField therefore has to be set before the manager for that lookup to
    ''' use it.
    ''' </summary>
    <Browsable(False)> _
    Public Property EntityManager() As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Get
            Return _EntityManager
        End Get
        Set(ByVal value As CustomSubEntityManager(Of CustomSubEntityGallanex))
            _EntityManager = value
            If Not _EntityManager Is Nothing Then Call RefreshUI(Nothing)
        End Set
    End Property

    ''' <summary>
    ''' Moves the CurrentItemChanged subscription from the old source to the new one. Removing
    ''' before adding keeps a single subscription when the same source is assigned again, so each
    ''' item change calls RefreshUI once.
    ''' </summary>
    <Browsable(False)> _
    Public Property EntityBindingSource() As BindingSource
        Get
            Return _EntityBindingSource
        End Get
        Set(ByVal bSource As BindingSource)
            If Not _EntityBindingSource Is Nothing Then RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
            _EntityBindingSource = bSource
            If Not bSource Is Nothing Then
                RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                AddHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
            Else
                If Not _EntityBindingSource Is Nothing Then RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
            End If

        End Set
    End Property
    <Browsable(False)> _
    Public Property EntityList() As CustomEntityList(Of CustomSubEntityGallanex)

    ''' <summary>
    ''' Throws if EntityDescriptor has not been set.
    ''' </summary>
    <Browsable(False)> _
    Public ReadOnly Property EntityDisplayName() As String
        Get
            Return EntityDescriptor.DisplayName
        End Get
    End Property

    <Browsable(False)> _
   Public Property EntityIcon() As System.Drawing.Icon

    <Browsable(False)> _
    Public Property EntityBitMap() As Bitmap


    ''' <summary>
    ''' Asks before clearing, and Button2 makes No the default, so pressing Enter keeps the image.
    ''' PasteImage and CopyImage use the same confirmation.
    ''' </summary>
    Sub ClearImage()
        If MessageBox.Show("Remove this image?", "Image", _
                   MessageBoxButtons.YesNo, _
                   MessageBoxIcon.Question, _
                   MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
            Me.Image = Nothing
        End If
    End Sub
    Sub PasteImage()
        If MessageBox.Show("Paste image from clipboard?", "Image", _
                    MessageBoxButtons.YesNo, _
                    MessageBoxIcon.Question, _
                    MessageBoxDefaultButton.Button2) = DialogResult.Yes Then

            ' If the clipboard holds no bitmap, a confirmed paste does nothing and shows no
            ' message.
            If Clipboard.GetDataObject().GetDataPresent(DataFormats.Bitmap) Then
                Me.Image = CType(Clipboard.GetDataObject().GetData(DataFormats.Bitmap), Image)
            End If
        End If
    End Sub
    Sub CopyImage()
        If MessageBox.Show("Copy image to clipboard?", "Image", _
                   MessageBoxButtons.YesNo, _
                   MessageBoxIcon.Question, _
                   MessageBoxDefaultButton.Button2) = DialogResult.Yes Then

            ' Copy to clipboard
            If Not Me.Image Is Nothing Then Clipboard.SetDataObject(Me.Image)
        End If
    End Sub

    ''' <summary>
    ''' The alias that RefreshUI looks up in EntityManager. When the lookup fails, names beginning
    ''' with "ACTIVITY " or "TBL_ACTIVITY " leave the control visible.
    ''' </summary>
    <Browsable(True), _
     Category("ACT!"), _
     Description("Set the ACT! field to bind to"), _
     TypeConverter(GetType(ACTCustomTableFieldList))> _
    Public Property ACTField() As String = String.Empty
    <Browsable(True), _
     Category("ACT!"), _
     Description("The users and/or teams which have privileges to this feild"), _
     Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor))> _
     Public Property ACTSecurity As String = String.Empty
    <Browsable(False)> _
    Property ACTFieldDescriptor() As CustomEntityFieldDescriptor

    ''' <summary>
    ''' Defaults to MultilineText, and nothing in this class changes it.
    ''' </summary>
    <Browsable(False)> _
    Property ACTFieldType() As FieldDataType = FieldDataType.MultilineText

    <Browsable(False), _
    Description("Is this control bindable to an ACT! field ")> _
       Property ACTBindable() As Boolean = True

    ''' <summary>
    ''' Stored as a Boolean but exposed as a String, so VB converts between them. Setting "True" or
    ''' "False" works and the getter returns that text, while any other text throws
    ''' InvalidCastException.
    ''' </summary>
    Private _ACTisRemovable As Boolean = True
    <Browsable(False), _
        Category("ACT!"), _
        DefaultValue(True), _
        Description("Can the end-user remove this control from the form."), _
        TypeConverter(GetType(DesignerTypeConverter))> _
    Property ACTisRemovable() As String
        Get
            Return _ACTisRemovable
        End Get
        Set(ByVal value As String)
            _ACTisRemovable = value
        End Set
    End Property

    ''' <summary>
    ''' Reads the backing field of ACTFieldDescriptor. The setter discards its value, so assign
    ''' ACTFieldDescriptor instead.
    ''' </summary>
    <Browsable(False)> _
    Public Property FieldDescriptor() As CustomEntityFieldDescriptor
        Get
            Return _ACTFieldDescriptor
        End Get
        Set(ByVal value As CustomEntityFieldDescriptor)
        End Set
    End Property

    Private imgNotEnabled As Bitmap = Nothing
    Private imgNotVisible As Bitmap = Nothing

    Private _isEnabled As Boolean = True
    ''' <summary>
    ''' Changes only colours, not Enabled. False copies the parent's background colour, which needs
    ''' Parent to be set, and true restores white; Invalidate then repaints with the new colour.
    ''' </summary>
    <Browsable(False)> _
    Property isEnabled() As Boolean
        Get
            Return _isEnabled
        End Get
        Set(ByVal value As Boolean)
            _isEnabled = value
            If Not value Then
                ' use the background color of the parent
                Me.BackColor = Me.Parent.BackColor
            Else
                ' restore the white background
                Me.BackColor = System.Drawing.Color.White
            End If
            Me.Invalidate()
        End Set
    End Property

    Private _isVisible As Boolean = True
    ''' <summary>
    ''' Records the flag and requests a repaint; Visible itself is left unchanged.
    ''' </summary>
    <Browsable(False)> _
    Property isVisible() As Boolean
        Get
            Return _isVisible
        End Get
        Set(ByVal value As Boolean)
            _isVisible = value
            Me.Invalidate()
        End Set
    End Property
    Private _tooltip As String = String.Empty
    ''' <summary>
    ''' Setting this stores the text and requests a repaint.
    ''' </summary>
    <Browsable(True), _
    Category("Custom")> _
    Property Tooltip() As String
        Get
            Return _tooltip
        End Get
        Set(ByVal value As String)
            _tooltip = value
            Me.Invalidate()
        End Set
    End Property

    Private Sub Me_Changed() Handles Me.TextChanged
        Try


        Catch ex As Exception
            Throw ex
        End Try

    End Sub
    ''' <summary>
    ''' Resolves ACTField to a field descriptor and applies it. If a descriptor is already set the
    ''' call ends at once, so the lookup repeats only until it first succeeds. With no
    ''' EntityManager, an empty ACTField returns quietly, while a named field raises an error that
    ''' the Catch logs together with the field name.
    ''' </summary>
    Private Sub RefreshUI(ByVal sender As Object)
        Try
            If Not Me.ACTFieldDescriptor Is Nothing Then Exit Sub
            If Me.EntityManager Is Nothing Then
                If Me.ACTField = String.Empty Then Exit Sub
                Throw New Exception("Entity Manager name can not be blank: RefreshUI")
            End If
            ' The result is kept in ACTFieldDescriptor, and that is what lets later calls skip the
            ' lookup.
            ACTFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(Me.ACTField, Me.EntityManager)
            If Not ACTFieldDescriptor Is Nothing Then
                SetAttributes.ck(HostFramework, Me, Me.ACTFieldDescriptor, EntityManager, EntityDescriptor)
                SetVisibleControls()
            Else
                ' A field that cannot be resolved disables and hides the control, except activity
                ' fields, which keep their current state.
                If Not Me.ACTField.StartsWith("ACTIVITY ") And Not Me.ACTField.StartsWith("TBL_ACTIVITY ") Then
                    Me.Enabled = False
                    Me.Visible = False
                End If
            End If
        Catch ex As Exception
            ' Errors go to the log rather than being raised, so they never reach the property
            ' setter or event that called RefreshUI.
            LogError.Write(ex, "RefreshUI: ACTFIELD:" & Me.ACTField)
        End Try
    End Sub
    Private _EntityBindingSource As BindingSource = Nothing
    Private _EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
    Private _HostFramework As ActFramework
    ''' <summary>
    ''' Handles CurrentItemChanged from the bound source and passes the sender on to RefreshUI.
    ''' </summary>
    Private Sub EntityChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        RefreshUI(sender)
    End Sub

    ''' <summary>
    ''' Each press flips mousein and requests a repaint.
    ''' </summary>
    Private Sub Me_MouseDown() Handles Me.MouseDown
        mousein = Not mousein
        Invalidate()
    End Sub
End Class
End Namespace
