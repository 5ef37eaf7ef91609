' Shows an image in a zoomed picture box with a row of small buttons along its bottom edge to
' clear, copy, paste, load from a file, or enlarge the picture. The constructor builds the
' buttons, MyBase_Resize keeps them in the bottom-left corner, and each click handler calls a
' helper that asks for confirmation before it reads or replaces Image. The control also holds
' binding settings for an Act custom sub-entity field. Setting EntityManager, or a current-item
' change on EntityBindingSource, runs RefreshUI, which resolves ACTField to a field descriptor
' once and then either applies its attributes or hides the control. ACTImage is the value exposed
' for binding.
Imports System.Resources
Imports Act.Framework
Imports Act.Framework.CustomEntities
Imports Act.Shared

Namespace CustomControls
    ''' <summary>
    ''' A enhanced picture box control with badly needed features
    ''' </summary>
    <System.Drawing.ToolboxBitmap(GetType(System.Windows.Forms.PictureBox))> _
    Public Class PictureBoxGallanex : Inherits System.Windows.Forms.PictureBox

        ''' <summary>
        ''' Flipped on every mouse down, followed by a repaint.
        ''' </summary>
        Private mousein As Boolean = False

        ''' <summary>
        ''' The five buttons are added to this control's Controls collection in the constructor, so
        ''' they live and are disposed with it.
        ''' </summary>
        Private btnCut As New Gallanex.Common.UI.ImpactControls.iButton
        Private btnCopy As New Gallanex.Common.UI.ImpactControls.iButton
        Private btnPaste As New Gallanex.Common.UI.ImpactControls.iButton
        Private btnAquire As New Gallanex.Common.UI.ImpactControls.iButton
        Private btnFullSize As New Gallanex.Common.UI.ImpactControls.iButton

        <System.ComponentModel.Browsable(False)> _
        Public ReadOnly Property ACTPropertyName() As String
            Get
                ' Returns the literal name of the ACTImage property below.
                Return "ACTImage"
            End Get
        End Property

        <System.ComponentModel.Browsable(False)> _
        Public Property ACTImage() As Object
            Get
                ' Gives back the current Image unless it is the DBNull value; in that case it
                ' returns a new blank bitmap the size of the control.
                If Not Image Is System.DBNull.Value Then
                    Return Image
                Else
                    Return New Bitmap(Me.Width, Me.Height)
                End If
            End Get
            Set(ByVal value As Object)
                ' Only a visible control accepts the incoming value. A hidden control, or a DBNull
                ' value, clears the picture. If the assignment throws (for example, because the
                ' value is not an image), the box gets a 1x1 bitmap. btnFullSize_click treats that
                ' as empty and opens nothing.
                Try
                    If Me.Visible = True Then
                        If Not value Is System.DBNull.Value Then
                            Image = value
                            ' This clears only the local parameter; the picture box keeps its own
                            ' reference to the image.
                            value = Nothing
                        Else
                            Image = Nothing
                        End If
                    Else
                        Image = Nothing
                    End If
                Catch ex As Exception
                    Image = New Bitmap(1, 1)
                End Try

            End Set
        End Property
#Region "Init"

        ''' <summary>
        ''' InitializeComponent must run before the buttons are built, because each button's icon is
        ''' looked up by key in ImageList1. Zoom scales the image to fit the box and keeps its
        ''' aspect ratio.
        ''' </summary>
        Public Sub New()
           
            InitializeComponent()
            Me.BorderStyle = Windows.Forms.BorderStyle.FixedSingle
            Me.SizeMode = Windows.Forms.PictureBoxSizeMode.Zoom

            ' The locations set in the constructor are starting values only; MyBase_Resize moves
            ' every button onto a row along the bottom edge whenever the control is resized.
            btnCut.Image = ImageList1.Images("Cut.bmp")
            btnCut.Name = "Cut"
            btnCut.Size = New Size(22, 22)
            btnCut.Location = New Point(20, 0)
            Me.Controls.Add(btnCut)
            btnCut.Visible = True
            btnCut.Enabled = True
            btnCut.BringToFront()
            btnCut.UseVisualStyleBackColor = True
            ' The handler takes no parameters. VB's relaxed delegate conversion lets it be
            ' attached to the Click event.
            AddHandler btnCut.Click, AddressOf Me.btnCut_click

            btnCopy.Image = ImageList1.Images("Copy.bmp")
            btnCopy.Name = "Copy"
            btnCopy.Size = New Size(22, 22)
            btnCopy.Location = New Point(20, 0)
            Me.Controls.Add(btnCopy)
            btnCopy.Visible = True
            btnCopy.Enabled = True
            btnCopy.BringToFront()
            btnCopy.UseVisualStyleBackColor = True
            AddHandler btnCopy.Click, AddressOf Me.btnCopy_click

            btnPaste.Image = ImageList1.Images("Paste.bmp")
            btnPaste.Name = "Paste"
            btnPaste.Size = New Size(22, 22)
            btnPaste.Location = New Point(40, 0)
            Me.Controls.Add(btnPaste)
            btnPaste.Visible = True
            btnPaste.Enabled = True
            btnPaste.BringToFront()
            btnPaste.UseVisualStyleBackColor = True
            AddHandler btnPaste.Click, AddressOf Me.btnPaste_click

            ' This button is wider (62 px) than the 22 px icon-only buttons so that it can show
            ' its icon on the left and its caption on the right.
            btnAquire.Image = ImageList1.Images("Aquire.bmp")
            btnAquire.Name = "Load"
            btnAquire.Text = "Aquire"
            btnAquire.ImageAlign = ContentAlignment.MiddleLeft
            btnAquire.TextAlign = ContentAlignment.MiddleRight
            btnAquire.Size = New Size(62, 22)
            btnAquire.Location = New Point(60, 0)
            Me.Controls.Add(btnAquire)
            btnAquire.Visible = True
            btnAquire.BringToFront()
            btnAquire.UseVisualStyleBackColor = True
            AddHandler btnAquire.Click, AddressOf Me.btnAquire_click

            ' At 72 px wide, this button also fits both an icon and a caption.
            btnFullSize.Image = ImageList1.Images("OpenParent.bmp")
            btnFullSize.Name = "Enlarge"
            btnFullSize.Text = "Enlarge"
            btnFullSize.ImageAlign = ContentAlignment.MiddleLeft
            btnFullSize.TextAlign = ContentAlignment.MiddleRight
            btnFullSize.Size = New Size(72, 22)
            btnFullSize.Location = New Point(80, 0)
            Me.Controls.Add(btnFullSize)
            btnFullSize.Visible = True
            btnFullSize.Enabled = True
            btnFullSize.BringToFront()
            btnFullSize.UseVisualStyleBackColor = True
            AddHandler btnFullSize.Click, AddressOf Me.btnFullSize_click

        End Sub

        ''' <summary>
        ''' Double-clicking the picture does the same as pressing Enlarge.
        ''' </summary>
        Public Sub Me_DoubleClick() Handles MyBase.DoubleClick
            btnFullSize_click()
        End Sub
#End Region

#Region "Controls"
        ''' <summary>
        ''' The old picture is cleared before loading. If the file cannot be read, the box is left
        ''' empty and the error is shown. The image is read from the file's bytes, so the file is
        ''' not kept locked.
        ''' </summary>
        Public Sub btnAquire_click()
            ' Errors while reading or decoding the file are caught inside, so the Dispose at the
            ' end is still reached in those cases. Cancelling the dialog leaves the current image
            ' untouched.
            Dim openFileDialog = New System.Windows.Forms.OpenFileDialog()
            openFileDialog.Filter = "Image Files(*.jpg; *.jpeg; *.png; *.gif; *.bmp)|*.jpg; *.jpeg; *.png; *.gif; *.bmp"
            If openFileDialog.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                Try
                    Me.Image = Nothing
                    ' The file's whole contents are read into memory and passed to the shared
                    ' conversion routine; no stream to the file stays open.
                    Me.Image = Gallanex.Common.Utilities.Images.ConvertBytesToImage(System.IO.File.ReadAllBytes(openFileDialog.FileName))
                Catch ex As Exception
                    MessageBox.Show(ex.Message, "Image", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            End If
            openFileDialog.Dispose()
        End Sub

        ''' <summary>
        ''' Cut only clears the picture, after a confirmation; nothing is put on the clipboard.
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
        ''' <summary>
        ''' Opens a modal window showing the current image, sized to the image plus a margin for the
        ''' frame. For example, a 400x300 image gives a form 410 wide and 330 tall. Because And
        ''' evaluates both sides, only images with both sides at 1 px or less are skipped. Any
        ''' exception is swallowed, including the one from a missing Image, so in that case no
        ''' window appears.
        ''' </summary>
        Public Sub btnFullSize_click()
            Try
                If Image.Height <= 1 And Image.Width <= 1 Then
                    Exit Sub
                End If
                Dim RadForm As New Form()
                RadForm.Height = Image.Height + 30
                RadForm.Width = Image.Width + 10

                Dim pic As New PictureBox()
                pic.SizeMode = Windows.Forms.PictureBoxSizeMode.Zoom
                pic.Dock = DockStyle.Fill
                RadForm.Controls.Add(pic)
                ' The new picture box shows the same Image object as this control; no copy is
                ' made.
                pic.Image = Image

                ' ShowDialog blocks until the window closes. A form shown modally is not disposed
                ' on close, hence the explicit Dispose.
                RadForm.ShowDialog()
                RadForm.Dispose()

            Catch ex As Exception


            End Try
        End Sub

        ''' <summary>
        ''' Puts all buttons on one row, 4 px above the bottom edge. For a control 150 px tall with
        ''' 22 px buttons, Y = 150 - 22 - 4 = 124. X steps by 21 for 22-wide buttons, so neighbours
        ''' overlap by one pixel. Enlarge starts at 125, just before the 62-wide Acquire button ends
        ''' at 126. Flat style is reapplied on every resize.
        ''' </summary>
        Public Sub MyBase_Resize() Handles MyBase.Resize


            btnCut.FlatStyle = Windows.Forms.FlatStyle.Flat
            btnCopy.FlatStyle = Windows.Forms.FlatStyle.Flat
            btnPaste.FlatStyle = Windows.Forms.FlatStyle.Flat
            btnAquire.FlatStyle = Windows.Forms.FlatStyle.Flat
            btnFullSize.FlatStyle = Windows.Forms.FlatStyle.Flat

            btnCut.Location = New Point(1, Me.Size.Height - btnCut.Size.Height - 4)
            btnCopy.Location = New Point(1 + 21, Me.Size.Height - btnCopy.Size.Height - 4)
            btnPaste.Location = New Point(1 + 42, Me.Size.Height - btnPaste.Size.Height - 4)
            btnAquire.Location = New Point(1 + 63, Me.Size.Height - btnAquire.Size.Height - 4)
            btnFullSize.Location = New Point(1 + 124, Me.Size.Height - btnFullSize.Size.Height - 4)


        End Sub

        Private Sub SetVisibleControls()

        End Sub

#End Region

#Region "ACT Properties"
        ''' <summary>
        ''' Setting the framework to Nothing also detaches EntityChanged from the binding source.
        ''' After that, current-item changes no longer reach RefreshUI.
        ''' </summary>
        Private _HostFramework As ActFramework
        <System.ComponentModel.Browsable(False)> _
        Public Property HostFramework As ActFramework
            Set(value As ActFramework)
                _HostFramework = value
                If value Is Nothing And _EntityBindingSource IsNot Nothing Then
                    RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                End If
            End Set
            Get
                Return _HostFramework
            End Get
        End Property

        Private _EntityName As String = String.Empty
        ''' <summary>
        ''' The type converter supplies the design-time choices for this name; the property itself
        ''' only stores the string.
        ''' </summary>
        <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.Category("ACT!")> _
    <System.ComponentModel.TypeConverter(GetType(ACTTableTypeConverterWithEntity))> _
         Public Property EntityName As String
            Get
                Return _EntityName
            End Get
            Set(value As String)
                _EntityName = value
            End Set
        End Property

        Private _EntityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor
        <ComponentModel.Browsable(True)> _
        Public Property EntityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor
            Get
                Return _EntityDescriptor
            End Get
            Set(value As Act.Framework.CustomEntities.CustomEntityDescriptor)
                _EntityDescriptor = value
            End Set
        End Property

        ''' <summary>
        ''' Assigning a non-null manager runs RefreshUI at once. Since RefreshUI stops early once
        ''' ACTFieldDescriptor is set, only the first successful resolve does any work.
        ''' </summary>
        Private _EntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
        <System.ComponentModel.Browsable(False)> _
        Public Property EntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
            Get
                Return _EntityManager
            End Get
            Set(value As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex))
                _EntityManager = value
                If value IsNot Nothing Then
                    RefreshUI(Nothing)
                End If
            End Set
        End Property

        Private _EntityBindingSource As BindingSource
        <System.ComponentModel.Browsable(False)> _
        Public Property EntityBindingSource As BindingSource
            Get
                Return _EntityBindingSource
            End Get
            Set(value As BindingSource)
                ' The handler is detached from the old source before the field is replaced. On the
                ' new source it is removed and then added again, so it is registered only once
                ' even if the same source is assigned twice. Removing a handler that was never
                ' added does nothing.
                If _EntityBindingSource IsNot Nothing Then RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                _EntityBindingSource = value
                If value IsNot Nothing Then
                    RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                    AddHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                Else
                    If _EntityBindingSource IsNot Nothing Then
                        RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                    End If
                End If
            End Set
        End Property


        Private _EntityList As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex)
        <System.ComponentModel.Browsable(False)> _
        Public Property EntityList As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex)
            Get
                Return _EntityList
            End Get
            Set(value As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex))
                _EntityList = value
            End Set
        End Property

        ''' <summary>
        ''' Requires EntityDescriptor to be set; otherwise reading this throws a
        ''' NullReferenceException.
        ''' </summary>
        <System.ComponentModel.Browsable(False)> _
               Public ReadOnly Property EntityDisplayName As String
            Get
                Return EntityDescriptor.DisplayName
            End Get
        End Property

        Private _EntityIcon As Icon
        <System.ComponentModel.Browsable(False)> _
        Public Property EntityIcon As Icon
            Get
                Return _EntityIcon
            End Get
            Set(value As Icon)
                _EntityIcon = value
            End Set
        End Property

        Private _EntityBitMap As Bitmap
        <System.ComponentModel.Browsable(False)> _
        Public Property EntityBitMap As Bitmap
            Get
                Return _EntityBitMap
            End Get
            Set(value As Bitmap)
                _EntityBitMap = value
            End Set
        End Property

        ''' <summary>
        ''' The Act table.field to bind to
        ''' </summary>
        Private _ACTField As String = String.Empty
        ''' <summary>
        ''' The field is given by its alias. RefreshUI looks it up with the entity manager to find
        ''' its descriptor.
        ''' </summary>
        <System.ComponentModel.Category("ACT!")> _
        <System.ComponentModel.Browsable(True)> _
        <System.ComponentModel.Description("Set the ACT! field to bind to")> _
        <System.ComponentModel.TypeConverter(GetType(ACTCustomTableFieldList))> _
        Public Property ACTField() As String
            Get
                Return _ACTField
            End Get
            Set(ByVal value As String)
                _ACTField = value
            End Set
        End Property

        ''' <summary>
        ''' Security flags
        ''' </summary>
        Private _ACTSecurity As String = String.Empty
        <System.ComponentModel.Category("ACT!")> _
        <System.ComponentModel.Browsable(True)> _
        <System.ComponentModel.Description("The users and/or teams which have privileges to this feild")> _
         <System.ComponentModel.Editor(GetType(Gallanex.Common.Classes._ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor))> _
        Public Property ACTSecurity() As String
            Get
                Return _ACTSecurity
            End Get
            Set(ByVal value As String)
                _ACTSecurity = value
            End Set
        End Property

        Private _ACTFieldDescriptor As CustomEntityFieldDescriptor
        <System.ComponentModel.Browsable(False)> _
        Public Property ACTFieldDescriptor() As CustomEntityFieldDescriptor
            Get
                Return _ACTFieldDescriptor
            End Get
            Set(ByVal value As CustomEntityFieldDescriptor)
                _ACTFieldDescriptor = value
            End Set
        End Property

        ''' <summary>
        ''' Stays Unknown until something assigns a real type.
        ''' </summary>
        Private _ACTFieldType As Act.Framework.Database.FieldDataType = Act.Framework.Database.FieldDataType.Unknown
        <System.ComponentModel.Browsable(False)> _
    Public Property ACTFieldType() As Act.Framework.Database.FieldDataType
            Get
                Return _ACTFieldType
            End Get
            Set(ByVal value As Act.Framework.Database.FieldDataType)
                _ACTFieldType = value
            End Set
        End Property

        ''' <summary>
        ''' Stop this control binding to any Act! form field
        ''' </summary>
        Private _ACTBindable As Boolean = True
        <System.ComponentModel.Browsable(False)> _
        <System.ComponentModel.Description("Is this control bindable to an ACT! field ")> _
        Public Property ACTBindable() As Boolean
            Get
                Return _ACTBindable
            End Get
            Set(ByVal value As Boolean)
                _ACTBindable = value
            End Set
        End Property

        ''' <summary>
        ''' The getter reads the same backing field as ACTFieldDescriptor.
        ''' </summary>
        <System.ComponentModel.Browsable(False)> _
                Public Property FieldDescriptor As CustomEntityFieldDescriptor
            Set(value As CustomEntityFieldDescriptor)
            End Set
            Get
                Return _ACTFieldDescriptor
            End Get
        End Property

        'FEATURES
        Private _ACTisRemovable As Boolean = True
        Private imgNotEnabled As Bitmap = Nothing
        Private imgNotVisible As Bitmap = Nothing

        ''' <summary>
        ''' Change color if not enabled properties takes precident over setting disabled
        ''' </summary>
        Private _isEnabled As Boolean = True
        ''' <summary>
        ''' Setting this to False only changes the colour to the parent's background, and so needs
        ''' Parent to be set first. Setting it to True restores white. The control's own Enabled
        ''' flag is left alone in both cases.
        ''' </summary>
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
                    Me.BackColor = System.Drawing.Color.White
                End If
                Me.Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' Only stores the flag and repaints; the real Visible property is not changed.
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


        Private _tooltip As String = String.Empty
        <System.ComponentModel.Browsable(True)> _
        <System.ComponentModel.Category("Custom")> _
        Public Property Tooltip As String
            Get
                Return _tooltip
            End Get
            Set(value As String)
                _tooltip = value
                Me.Invalidate()
            End Set
        End Property

#End Region


        ''' <summary>
        ''' The default button is No (Button2), so pressing Enter declines. The image is cleared
        ''' only after an explicit Yes.
        ''' </summary>
        Sub ClearImage()

            If MessageBox.Show("Remove this image?", "Image", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                Me.Image = Nothing
            End If

        End Sub
        Sub PasteImage()

            If MessageBox.Show("Paste image from clipboard?", "Image", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                ' If the clipboard has no bitmap, the picture stays unchanged and no message is
                ' shown.
                If Clipboard.GetDataObject.GetDataPresent(DataFormats.Bitmap) Then
                    Me.Image = Clipboard.GetDataObject.GetData(DataFormats.Bitmap)
                End If
            End If

        End Sub
        Sub CopyImage()

            If MessageBox.Show("Copy image to clipboard?", "Image", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                ' With no image loaded, answering Yes copies nothing.
                If Me.Image IsNot Nothing Then Clipboard.SetDataObject(Me.Image)
            End If

        End Sub


        Private Sub Me_Changed() Handles MyBase.TextChanged
            Try

            Catch ex As System.Exception
                Throw ex
            End Try

        End Sub

        ''' <summary>
        ''' Resolves the bound field the first time there is enough information, then does nothing
        ''' further. With no manager, a blank ACTField means "unbound" and is allowed, while a
        ''' non-blank one counts as an error. When the descriptor is found, it is passed on with the
        ''' framework, manager and entity descriptor. When it is not found, the control is disabled
        ''' and hidden, except for fields whose name starts with "ACTIVITY " or "TBL_ACTIVITY ".
        ''' Every exception is logged with the field name and never reaches the caller.
        ''' </summary>
        Private Sub RefreshUI(ByVal sender As Object)

            Try

                If ACTFieldDescriptor IsNot Nothing Then
                    Exit Sub
                End If
                If EntityManager Is Nothing Then
                    If ACTField = String.Empty Then

                    Else
                        ' This is thrown inside the Try, so it only ends up in the log below.
                        Throw New Exception("Entity Manager name can not be blank: RefreshUI")
                    End If
                    Exit Sub
                End If


                ACTFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(ACTField, EntityManager)

                If ACTFieldDescriptor IsNot Nothing Then
                    _ComponentEditors.SetAttributes.ei(HostFramework, Me, ACTFieldDescriptor, EntityManager, EntityDescriptor)
                    SetVisibleControls()
                Else
                    If Not ACTField.StartsWith("ACTIVITY ") And Not ACTField.StartsWith("TBL_ACTIVITY ") Then
                        Me.Enabled = False
                        Me.Visible = False
                    End If

                End If
            Catch ex As Exception
                Gallanex.Common.Utilities.LogError.Write(ex, "RefreshUI: ACTFIELD:" & Me.ACTField)
            End Try

        End Sub

        ''' <summary>
        ''' Passes the binding source's current-item change straight to RefreshUI.
        ''' </summary>
        Private Sub EntityChanged(ByVal sender As Object, e As EventArgs)
            RefreshUI(sender)
        End Sub

        ''' <summary>
        ''' Toggles the flag on every press, so two presses bring it back to its starting value.
        ''' </summary>
        Private Sub Me_MouseDown() Handles Me.MouseDown

            mousein = Not (mousein)
            Me.Invalidate()

        End Sub

    End Class
End Namespace
