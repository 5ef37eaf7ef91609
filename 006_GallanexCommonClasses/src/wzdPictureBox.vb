' A dialog for editing how a picture control looks, working on a preview copy hosted in
' PanelPictureGallanex1. The constructor that takes the host framework also lists fields of the
' chosen record type that match a field data type, so a field can be picked, and it can add a new
' field. The single-argument constructor shows only the change panel. Both constructors pass the
' source control to SetProperties, which copies its image, size mode and dock onto the preview and
' highlights the matching dock button and size-mode radio. The dock buttons and radios then change
' only the preview, and GetColumnName/GetFieldName expose the chosen field.
Imports DevExpress.XtraEditors
Public Class wzdPictureBox
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex


    Private CustomTableName As String = String.Empty
    Private FieldName As String = String.Empty
    Public ReadOnly Property GetColumnName() As String
        Get
            ' Both this and GetFieldName return the same Value of the selected list item, because
            ' PopulateFields sets DisplayMember and ValueMember to "Value". The two names
            ' therefore always agree.
            Return Me.lstFields.SelectedItem.Value.ToString

        End Get
    End Property
    Public ReadOnly Property GetFieldName() As String
        Get
            Return Me.lstFields.SelectedItem.Value.ToString

        End Get
    End Property

    Private HostFramework As Act.Framework.ActFramework
    Private TableName As ACTData.ACTTableName


    ''' <summary>
    ''' Sets up field selection. Every argument is stored before SetProperties and PopulateFields
    ''' run, because both of them read that state.
    ''' </summary>
    Public Sub New(ByVal picturebox As Gallanex.Common.Classes.CustomControls.PictureGallanex, ByVal HostFramework As Act.Framework.ActFramework, ByVal tableName As ACTData.ACTTableName, ByVal FieldDataType As Act.Framework.Database.FieldDataType, ByVal CustomTableName As String, ByVal FieldName As String, ByVal isbound As Boolean)
        MyBase.New()

        'This call is required by the Windows Form Designer.

        InitializeComponent()


        ' Created before SetProperties, so SetProperties keeps this plain PictureBox rather than
        ' making a PictureGallanex.
        Me.PictureGallanex1 = New PictureBox
        Me.PanelPictureGallanex1.Controls.Add(PictureGallanex1)

        'Add any initialization after the InitializeComponent() call.
        Me.HostFramework = HostFramework
        Me.TableName = tableName
        Me.CustomTableName = CustomTableName
        Me.FieldName = FieldName
        gFieldDataType = FieldDataType
        ' isBound must be set before SetProperties, where it chooses between showing a placeholder
        ' and copying the real image.
        Me.isBound = isbound
        ' The manager is resolved from CustomTableName here instead of through the lazy getter,
        ' which would look it up by EntityName (empty by default). PopulateFields needs it for
        ' TBL_CUSTOM, and it also decides whether uiBtnNew is shown.
        Me.EntityManager = CustomSubEntity.GetEntityManager(HostFramework, Me.CustomTableName)
        Me.uiBtnNew.Visible = If(Me.EntityManager IsNot Nothing, True, False)

        SetProperties(picturebox)
        Me.pnlSelect.Visible = True
        PopulateFields(False)
    End Sub
    ''' <summary>
    ''' Change-only mode. isBound keeps its default of False, so if the source control has no image,
    ''' SetProperties opens the file dialog straight away.
    ''' </summary>
    Public Sub New(ByVal picturebox As Gallanex.Common.Classes.CustomControls.PictureGallanex)
        MyBase.New()

        'This call is required by the Windows Form Designer.

        InitializeComponent()
        'Add any initialization after the InitializeComponent() call.

        Me.PanelPictureGallanex1.Controls.Add(PictureGallanex1)
        SetProperties(picturebox)
        Me.pnlChange.Visible = True
        Me.pnlSelect.Visible = False
        uiBtnNew.Visible = False
    End Sub
    ''' <summary>
    ''' The data type used to filter the listed fields (through ACTData.aFieldArray) and the type
    ''' given to any field added by uiBtnNew_Click.
    ''' </summary>
    Private gFieldDataType As Act.Framework.Database.FieldDataType
    ''' <summary>
    ''' Rebuilds lstFields from the field descriptors of TableName. Only descriptors matching the
    ''' filter built from gFieldDataType are listed. Any exception is shown in a message box, not
    ''' rethrown.
    ''' </summary>
    Private Sub PopulateFields(ByVal allFields As Boolean)
        Try

            Me.lstFields.Items.Clear()
            Me.lstFields.DisplayMember = "Value"
            Me.lstFields.ValueMember = "Value"


            Select Case TableName
                Case ACTData.ACTTableName.TBL_CONTACT
                    ' The contact, company, group and opportunity branches list each descriptor
                    ' with its display name as both parts of the ObjectNamed.
                    For Each desc As Act.Framework.ComponentModel.DBFieldDescriptor In Me.HostFramework.Contacts.GetFieldDescriptors(ACTData.aFieldArray(gFieldDataType))
                        Me.lstFields.Items.Add(New Gallanex.Common.Utilities.Objects.ObjectNamed(desc.DisplayName, desc.DisplayName))
                    Next


                Case ACTData.ACTTableName.TBL_COMPANY
                    For Each desc As Act.Framework.ComponentModel.DBFieldDescriptor In Me.HostFramework.Companies.GetFieldDescriptors(ACTData.aFieldArray(gFieldDataType))
                        Me.lstFields.Items.Add(New Gallanex.Common.Utilities.Objects.ObjectNamed(desc.DisplayName, desc.DisplayName))
                    Next

                Case ACTData.ACTTableName.TBL_GROUP
                    For Each desc As Act.Framework.ComponentModel.DBFieldDescriptor In Me.HostFramework.Groups.GetFieldDescriptors(ACTData.aFieldArray(gFieldDataType))
                        Me.lstFields.Items.Add(New Gallanex.Common.Utilities.Objects.ObjectNamed(desc.DisplayName, desc.DisplayName))
                    Next


                Case ACTData.ACTTableName.TBL_OPPORTUNITY
                    For Each desc As Act.Framework.ComponentModel.DBFieldDescriptor In Me.HostFramework.Opportunities.GetFieldDescriptors(ACTData.aFieldArray(gFieldDataType))
                        Me.lstFields.Items.Add(New Gallanex.Common.Utilities.Objects.ObjectNamed(desc.DisplayName, desc.DisplayName))
                    Next

                Case ACTData.ACTTableName.TBL_CUSTOM
                    If Me.EntityManager IsNot Nothing Then

                        ' The custom-table branch lists nothing when there is no entity manager.
                        Dim aList As Act.Framework.ComponentModel.DBFieldDescriptor() = Me.EntityManager.GetFieldDescriptors(ACTData.aFieldArray(gFieldDataType))

                        For Each desc As Act.Framework.CustomEntities.CustomEntityFieldDescriptor In aList
                            ' Descriptors without an alias are skipped. Aliases are upper-cased on
                            ' both sides, so the match ignores case.
                            If desc.Alias IsNot Nothing Then
                                Select Case desc.Alias.ToUpper
                                    ' These system aliases are never offered. ParentEntityName
                                    ' falls into its own empty case, so it is also left out. Every
                                    ' other custom field is listed by column name and display
                                    ' name.
                                    Case "ColorInList".ToUpper, "PositionInList".ToUpper, "ChildEntityID".ToUpper, "ChildEntityName".ToUpper, "ParentEntityID".ToUpper
                                        Continue For
                                    Case "ParentEntityName".ToUpper
                                    Case Else
                                        Me.lstFields.Items.Add(New Gallanex.Common.Utilities.Objects.ObjectNamed(desc.ColumnName, desc.DisplayName))
                                End Select
                            End If
                        Next

                    End If
                ' Activities have no branch that adds fields, so the list stays empty for them.
                Case ACTData.ACTTableName.TBL_ACTIVITY
            End Select

            Me.lstFields.SortOrder = SortOrder.Ascending
            ' The list is sorted first, so index 0 selects the alphabetically first field.
            Me.lstFields.SelectedIndex = 0

        Catch ex As Exception
            MessageBox.Show(ex.Message, "PopulateFields", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
    Private isBound As Boolean = False
    ''' <summary>
    ''' Copies the source control's Image, SizeMode and Dock onto the preview. It then reflects them
    ''' in the UI. Errors are logged, not shown.
    ''' </summary>
    Private Sub SetProperties(ByVal picturebox As Gallanex.Common.Classes.CustomControls.PictureGallanex)

        Try
            ' The preview is created only when neither constructor has already supplied one.
            If PictureGallanex1 Is Nothing Then
                PictureGallanex1 = New Gallanex.Common.Classes.CustomControls.PictureGallanex
                Me.PanelPictureGallanex1.Controls.Add(PictureGallanex1)
            End If
            PictureGallanex1.Image = picturebox.Image
            PictureGallanex1.SizeMode = picturebox.SizeMode
            PictureGallanex1.Dock = picturebox.Dock

            ' Only the button for the current dock is highlighted. The others keep whatever colour
            ' they already have until SetButtonDockOff runs.
            Select Case picturebox.Dock
                Case DockStyle.Top
                    btnDockTop.Appearance.BackColor = SystemColors.ControlLight
                Case DockStyle.Left
                    btnDockLeft.Appearance.BackColor = SystemColors.ControlLight
                Case DockStyle.Fill
                    btnDockFill.Appearance.BackColor = SystemColors.ControlLight
                Case DockStyle.Right
                    btnDockRight.Appearance.BackColor = SystemColors.ControlLight
                Case DockStyle.Bottom
                    btnDockBottom.Appearance.BackColor = SystemColors.ControlLight
                Case DockStyle.None
                    btnDockNone.Appearance.BackColor = SystemColors.ControlLight
            End Select

            ' Setting Checked raises that radio's CheckedChanged when the state actually changes,
            ' which runs UpdateSizeMode. For example, a Zoom source checks radZoom, and the
            ' preview becomes Zoom at 400x300 with a single border. Unknown modes fall back to
            ' Normal.
            Select Case picturebox.SizeMode
                Case PictureBoxSizeMode.AutoSize
                    radAutoSize.Checked = True
                Case PictureBoxSizeMode.CenterImage
                    radCenterImage.Checked = True
                Case PictureBoxSizeMode.Normal
                    radNormal.Checked = True
                Case PictureBoxSizeMode.StretchImage
                    radStretched.Checked = True
                Case PictureBoxSizeMode.Zoom
                    radZoom.Checked = True
                Case Else
                    radNormal.Checked = True
            End Select

            ' When unbound, an empty source image triggers the file dialog at once. Otherwise the
            ' label shows the source size, for example a 640x480 image gives "640 w , 480 h".
            If isBound = False Then
                If PictureGallanex1.Image Is Nothing Then
                    btnImageChange_Click(Nothing, Nothing)
                Else
                    lblImageSize.Text = picturebox.Image.Size.Width.ToString + " w , " + picturebox.Image.Size.Height.ToString + " h"

                End If
            Else
                ' When bound, the copied image is replaced by the embedded ImagePreview.png
                ' placeholder.
                PictureGallanex1.Image = Gallanex.Common.Utilities.Images.GetEmbeddedBitmapTransparent("ImagePreview.png")
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "SetProperties")
        End Try
    End Sub

    Private _entityName As String = String.Empty
    Public Property EntityName() As String
        Get
            Return _entityName
        End Get
        Set(ByVal value As String)
            _entityName = value
        End Set
    End Property

    Private _entityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor
    <ComponentModel.Browsable(True)>
    Public Property EntityDescriptor() As Act.Framework.CustomEntities.CustomEntityDescriptor
        Get
            Return _entityDescriptor
        End Get
        Set(ByVal value As Act.Framework.CustomEntities.CustomEntityDescriptor)
            _entityDescriptor = value
        End Set
    End Property

    ''' <summary>
    ''' Filled lazily by the EntityManager getter when it is still Nothing.
    ''' </summary>
    Private _entityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)

    <ComponentModel.Browsable(False)>
    Public Property EntityManager() As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
        Get
            ' While the lookup returns Nothing, each read tries again using the current
            ' EntityName.
            If _entityManager Is Nothing Then
                _entityManager = CustomSubEntity.GetEntityManager(Me.HostFramework, Me.EntityName)
            End If

            Return _entityManager
        End Get
        Set(ByVal value As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex))
            _entityManager = value
        End Set
    End Property

    Private _entityBindingSource As BindingSource
    <ComponentModel.Browsable(False)>
    Public Property EntityBindingSource() As BindingSource
        Get
            Return _entityBindingSource
        End Get
        Set(ByVal value As BindingSource)
            _entityBindingSource = value
        End Set
    End Property

    <ComponentModel.Browsable(False)>
    Public ReadOnly Property EntityDisplayName() As String
        Get
            ' Empty string when no descriptor has been assigned.
            If Me.EntityDescriptor IsNot Nothing Then
                Return Me.EntityDescriptor.DisplayName
            End If

            Return String.Empty
        End Get
    End Property

    ''' <summary>
    ''' Resets all six dock buttons to white, so that each click handler can then highlight just its
    ''' own button.
    ''' </summary>
    Private Sub SetButtonDockOff()

        btnDockTop.Appearance.BackColor = Color.White
        btnDockLeft.Appearance.BackColor = Color.White
        btnDockFill.Appearance.BackColor = Color.White
        btnDockRight.Appearance.BackColor = Color.White
        btnDockBottom.Appearance.BackColor = Color.White
        btnDockNone.Appearance.BackColor = Color.White

    End Sub

    Private Sub btnDockTop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDockTop.Click
        SetButtonDockOff()
        ' With Top or Bottom docking, the width follows the panel, so only the 200 height takes
        ' effect. Here the size is applied before the dock and in Left/Right after it, but the
        ' docked sides override width or height either way.
        PictureGallanex1.Size = New Size(588, 200)
        PictureGallanex1.Dock = System.Windows.Forms.DockStyle.Top
        btnDockTop.Appearance.BackColor = SystemColors.ControlLight
        PictureGallanex1.Select()
    End Sub

    Private Sub btnDockLeft_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDockLeft.Click
        SetButtonDockOff()
        PictureGallanex1.Dock = System.Windows.Forms.DockStyle.Left
        ' Left and Right docking keep the 400 width, while the height stretches with the panel.
        PictureGallanex1.Size = New Size(400, 200)
        btnDockLeft.Appearance.BackColor = SystemColors.ControlLight
        PictureGallanex1.Select()
    End Sub

    Private Sub btnDockFill_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDockFill.Click
        SetButtonDockOff()
        ' Fill ignores Size, so none is set.
        PictureGallanex1.Dock = System.Windows.Forms.DockStyle.Fill
        btnDockFill.Appearance.BackColor = SystemColors.ControlLight
        PictureGallanex1.Select()

    End Sub

    Private Sub btnDockRight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDockRight.Click
        SetButtonDockOff()
        PictureGallanex1.Dock = System.Windows.Forms.DockStyle.Right
        PictureGallanex1.Size = New Size(400, 200)

        btnDockRight.Appearance.BackColor = SystemColors.ControlLight
        PictureGallanex1.Select()

    End Sub


    Private Sub btnDockBottom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDockBottom.Click
        SetButtonDockOff()
        PictureGallanex1.Dock = System.Windows.Forms.DockStyle.Bottom
        PictureGallanex1.Size = New Size(588, 200)
        btnDockBottom.Appearance.BackColor = SystemColors.ControlLight
        PictureGallanex1.Select()

    End Sub

    Private Sub btnDockNone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDockNone.Click
        SetButtonDockOff()
        PictureGallanex1.Dock = System.Windows.Forms.DockStyle.None
        ' Undocked, the preview keeps exactly 588x421.
        PictureGallanex1.Size = New Size(588, 421)

        btnDockNone.Appearance.BackColor = SystemColors.ControlLight
        PictureGallanex1.Select()

    End Sub

    ''' <summary>
    ''' Also called directly by SetProperties with Nothing arguments, since sender and e are unused.
    ''' On OK, it loads the chosen file into the preview and updates the size label. Cancelling
    ''' leaves everything unchanged. Failures are logged under the name "uiBtnGetImage_Click".
    ''' </summary>
    Private Sub btnImageChange_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImageChange.Click

            Try
                ' The dialog starts in the CustomViewIcons folder under the application's startup
                ' path.
                Dim bmp_Path As String = System.Windows.Forms.Application.StartupPath + "\Plugins\Gallanex Computing\CustomViewIcons\"
                Dim ofdGetImage As OpenFileDialog = New OpenFileDialog
                ofdGetImage.Filter = "Image Files(*.BMP;*.JPG;*.GIF;*.PNG)|*.BMP;*.JPG;*.GIF;*.PNG"
                ofdGetImage.InitialDirectory = bmp_Path
                ofdGetImage.Title = "Impact"
                'To open the dialog box.
                If ofdGetImage.ShowDialog() = Windows.Forms.DialogResult.OK Then

                    PictureGallanex1.Image = Drawing.Image.FromFile(ofdGetImage.FileName)

                    lblImageSize.Text = PictureGallanex1.Image.Size.Width.ToString + " w , " + PictureGallanex1.Image.Size.Height.ToString + " h"
                End If

            Catch ex As Exception
                Gallanex.Common.Utilities.LogError.Write(ex, "uiBtnGetImage_Click")
            End Try

    End Sub

    ''' <summary>
    ''' Clears the preview image and the size label together, so the label never shows the size of a
    ''' removed image.
    ''' </summary>
    Private Sub SimpleButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleButton1.Click
        PictureGallanex1.Image = Nothing
        lblImageSize.Text = ""
    End Sub

    Private Sub radNormal_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radNormal.CheckedChanged
        UpdateSizeMode()
    End Sub

    Private Sub radStretched_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radStretched.CheckedChanged
        UpdateSizeMode()
    End Sub

    Private Sub radAutoSize_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radAutoSize.CheckedChanged
        UpdateSizeMode()
    End Sub

    Private Sub radCenterImage_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radCenterImage.CheckedChanged
        UpdateSizeMode()
    End Sub
    Private Sub radZoom_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radZoom.CheckedChanged
        UpdateSizeMode()
    End Sub

    ''' <summary>
    ''' Applies the checked radio's mode to the preview. Every mode except AutoSize also resets the
    ''' preview to 400x300. AutoSize leaves the size alone, because that mode sizes the control to
    ''' the image.
    ''' </summary>
    Private Sub UpdateSizeMode()
        If radNormal.Checked Then

            PictureGallanex1.SizeMode = PictureBoxSizeMode.Normal
            PictureGallanex1.Size = New Size(400, 300)

        ElseIf radStretched.Checked Then
            PictureGallanex1.SizeMode = PictureBoxSizeMode.StretchImage
            PictureGallanex1.Size = New Size(400, 300)
        ElseIf radAutoSize.Checked Then
            PictureGallanex1.SizeMode = PictureBoxSizeMode.AutoSize

        ElseIf radCenterImage.Checked Then
            PictureGallanex1.SizeMode = PictureBoxSizeMode.CenterImage
            PictureGallanex1.Size = New Size(400, 300)
        ElseIf radZoom.Checked Then
            PictureGallanex1.SizeMode = PictureBoxSizeMode.Zoom
            PictureGallanex1.Size = New Size(400, 300)

        Else
            PictureGallanex1.SizeMode = PictureBoxSizeMode.Normal


        End If

        ' The border is set on every call, whatever the mode.
        PictureGallanex1.BorderStyle = BorderStyle.FixedSingle


    End Sub

    ''' <summary>
    ''' Adds a new field of gFieldDataType to the current table, then refreshes the list. Errors are
    ''' logged under "FieldNew".
    ''' </summary>
    Private Sub uiBtnNew_Click(ByVal sender As Object, ByVal e As EventArgs) Handles uiBtnNew.Click

        Try


        ' Reading EntityManager here may trigger its lazy lookup by EntityName.
        If (EntityManager IsNot Nothing) Then

            Dim entityDesc As Act.Framework.CustomEntities.CustomEntityDescriptor = Nothing
            ' The descriptor is found by the name of the managed entity. The new sub-entity field
            ' is then created with an empty name, and the list is refreshed only if a descriptor
            ' comes back.
            entityDesc = CustomSubEntity.GetCustomEntityDescriptor(Me.HostFramework, Me.EntityManager.ManagedEntity.Name)
            Dim subEntityFieldDesc As Act.Framework.Database.FieldDescriptor = CustomSubEntity.SubEntityFieldAdd(Me.HostFramework, entityDesc, Me.gFieldDataType, "", TableName)
            If subEntityFieldDesc IsNot Nothing Then
                    PopulateFields(True)
            End If

        Else
            ' Without a manager, each record type goes to its own add-field helper. Unsupported
            ' types get a message, but the list is refreshed in every case.
            Select Case TableName
                Case ACTData.ACTTableName.TBL_CONTACT
                    Gallanex.Common.Classes.Contacts.ContactFieldAdd(HostFramework, Nothing, gFieldDataType, "")

                Case ACTData.ACTTableName.TBL_OPPORTUNITY
                    Call ACTAPPFunctions.AddField(HostFramework, Act.Framework.RecordType.Opportunity)

                Case ACTData.ACTTableName.TBL_COMPANY
                     Call ACTAPPFunctions.AddField(HostFramework, Act.Framework.RecordType.Company)

                Case ACTData.ACTTableName.TBL_GROUP
                    Call ACTAPPFunctions.AddField(HostFramework, Act.Framework.RecordType.Group)
                Case Else
                    MessageBox.Show("Not supported.", "PopulateFields", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Select
                PopulateFields(True)

            End If


        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "FieldNew")

        End Try

    End Sub
End Class
