' Edits how a custom entity appears in the host application. The constructor loads the entity's
' data row and descriptor into checkboxes, text boxes and three field combos, shows a
' navigation-bar image, and fills a checked list of parent entities from the descriptor's flags.
' The row is the shared state: the constructor reads its Tab, Menu, View, CalendarSwitch and
' calendar columns, and the save handler writes them back together with icon and bitmap bytes
' taken from the navigation bar item. Display name and description go to the framework only on
' save, and only when they have changed. A JPG the user picks is copied into the shared preference
' folder under the entity's name, and UpdateImage reloads it from there.
Imports System.IO
Imports Janus.Windows.GridEX
Imports Act.Framework.CustomEntities
Imports Gallanex.Common.Utilities

Public Class frmEntityDefineInterfaceOptions
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds the entity's interface settings. The constructor and PopulateCustomFields read it, and
    ''' the save handler writes to it. The property stores the caller's row reference, so those
    ''' writes land in the caller's row.
    ''' </summary>
    Private _drEntity As DataRow

    Public Property drEntity() As DataRow
        Get
            Return _drEntity
        End Get
        Set(ByVal value As DataRow)
            _drEntity = value
        End Set
    End Property


    ''' <summary>
    ''' May be Nothing. The constructor and PopulateCustomFields test for that. UpdateImage, the
    ''' image picker and the save handler dereference it directly, so with Nothing those paths end
    ''' in their catch blocks.
    ''' </summary>
    Private _EntityDescriptor As CustomEntityDescriptor
    Public Property EntityDescriptor() As CustomEntityDescriptor
        Get
            Return _EntityDescriptor
        End Get
        Set(ByVal value As CustomEntityDescriptor)
            _EntityDescriptor = value
        End Set
    End Property
    Private HostFramework As Act.Framework.ActFramework
    Private Preferences As Preferences_Impact
    ''' <summary>
    ''' The order matters here: the row and descriptor are assigned before UpdateImage,
    ''' PopulateCustomFields and setParentEntities run, because all three read them. Any exception
    ''' is logged and the rest of the setup is skipped, so the form can open partly filled.
    ''' </summary>
    Public Sub New(ByVal HostFramework As Act.Framework.ActFramework, ByVal cEntityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor, ByVal cdrEntity As DataRow, ByVal Preferences As Preferences_Impact)


        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.HostFramework = HostFramework
        Me.Preferences = Preferences
        Try


            drEntity = cdrEntity
            EntityDescriptor = cEntityDescriptor

            If True Then
                UpdateImage()
            Else

                Dim NavBarIcon As Icon = Gallanex.Common.Utilities.Images.ConvertBytesToIcon(drEntity("icon"))
                Dim NavBarImage As Bitmap = Gallanex.Common.Utilities.Images.ConvertBytesToImage(drEntity("bitmap"))
                NavBarButton.Groups("Group1").Items(0).Text = EntityDescriptor.DisplayName
                NavBarButton.Groups("Group1").Items(0).Image = NavBarImage
                NavBarButton.Groups("Group1").Items(0).Icon = NavBarIcon

            End If


            If EntityDescriptor IsNot Nothing Then
                txtDisplayName.Text = EntityDescriptor.DisplayName
                txtDescription.Text = EntityDescriptor.Description
            End If
            ' Tab, Menu and View are converted without a DBNull check, unlike CalendarSwitch
            ' below. A null in any of them throws and jumps to the catch, skipping everything
            ' after it.
            uichkTab.Checked = drEntity("Tab")
            uichkMenu.Checked = drEntity("Menu")
            uichkView.Checked = drEntity("View")

            PopulateCustomFields()
            ' A DBNull CalendarSwitch leaves the checkbox at its designer default.
            If drEntity("CalendarSwitch") IsNot DBNull.Value Then

                uichkCalendarSwitch.Checked = drEntity("CalendarSwitch")

            End If

            ' Set here as well as in the CheckedChanged handler, because that handler runs only
            ' when the value actually changes. A row value equal to the default would otherwise
            ' leave the combos in their designer state.
            cboStartDate.Enabled = uichkCalendarSwitch.Checked
            cboEndDate.Enabled = uichkCalendarSwitch.Checked
            cboLabel.Enabled = uichkCalendarSwitch.Checked

            ' The captions are built once from the display name as loaded.
            NavBarButton.Groups("Group1").Items(0).Text = txtDisplayName.Text

            uichkView.Text = "Add '" & txtDisplayName.Text & " List' icon to the navigation bar"
            uichkTab.Text = "Add '" & txtDisplayName.Text & "' tab to the details views"
            uichkMenu.Text = "Add '" & txtDisplayName.Text & " menu"
            uichkCalendarSwitch.Text = "Display '" & txtDisplayName.Text & " on the calendar views."

            ' With no descriptor, Nothing is passed, and setParentEntities treats it as a new
            ' entity with every parent checked.
            If _EntityDescriptor IsNot Nothing Then
                setParentEntities(_EntityDescriptor.ParentEntity)
            Else
                setParentEntities(Nothing)
            End If

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "frmEntityDescriptorInterfaceOptions:EntityDescriptor")
        End Try

    End Sub

    ''' <summary>
    ''' Shows an embedded default bitmap first, then replaces it with PreferenceFolderShared plus
    ''' the descriptor Name plus ".jpg" when that file exists. The path is plain concatenation, so
    ''' the folder value must end with a separator.
    ''' </summary>
    Private Sub UpdateImage()
        Try
            Dim CustomTableBmp As Bitmap = Nothing
            CustomTableBmp = Gallanex.Common.Utilities.Images.GetEmbeddedBitmapTransparent("NavBarCustomTable.bmp")

            btnImage.Image = CustomTableBmp

            ' Failures while loading the saved JPG are swallowed, which leaves the default bitmap
            ' showing.
            Try
                Dim NewTempIconPath As String = Preferences.PreferenceFolderShared & EntityDescriptor.Name & ".jpg"
                If System.IO.File.Exists(NewTempIconPath) Then
                    ' The image is copied into a new Bitmap before the stream and the source image
                    ' are disposed. Image.FromStream needs its stream for the image's lifetime,
                    ' and closing the file lets the picker delete or replace it later.
                    Using fs1 As New FileStream(NewTempIconPath, FileMode.Open)
                        Using StreamImage As System.Drawing.Image = System.Drawing.Image.FromStream(fs1)
                            Me.btnImage.Image = New Bitmap(StreamImage)
                        End Using
                    End Using
                End If

            Catch ex As Exception

            End Try
        Catch ex As Exception
            LogError.Write(ex, "frmEntityDescriptorInterfaceOptions:updateImage")
        End Try

    End Sub

    ''' <summary>
    ''' Fills the start, end and label combos with the entity's field descriptors, filtered by
    ''' ACTFieldType. It then selects in each combo the item whose DisplayName equals the text
    ''' stored in the row. The items are the descriptor objects themselves, shown through
    ''' DisplayMember.
    ''' </summary>
    Private Sub PopulateCustomFields()
        Try
            If EntityDescriptor IsNot Nothing Then
                Dim csm As CustomSubEntityManager(Of CustomSubEntityGallanex) = HostFramework.CustomEntities.GetSubEntityManager(Of CustomSubEntityGallanex)(EntityDescriptor)
                cboStartDate.DisplayMember = "DisplayName"
                cboEndDate.DisplayMember = "DisplayName"
                cboLabel.DisplayMember = "DisplayName"
                If csm IsNot Nothing Then
                    For Each ced In csm.GetCustomEntityFieldDescriptors
                        ' The date combos and the label combo draw on separate sets of field type
                        ' codes. A field whose type is in neither set appears in none of the three
                        ' combos.
                        If ced.ACTFieldType = CType(10, Act.Framework.Database.FieldDataType) Or ced.ACTFieldType = CType(12, Act.Framework.Database.FieldDataType) Then
                            cboStartDate.Items.Add(ced)
                            cboEndDate.Items.Add(ced)
                        End If
                        If ced.ACTFieldType = CType(16, Act.Framework.Database.FieldDataType) Or ced.ACTFieldType = CType(1, Act.Framework.Database.FieldDataType) Or ced.ACTFieldType = CType(2, Act.Framework.Database.FieldDataType) Or ced.ACTFieldType = CType(3, Act.Framework.Database.FieldDataType) Or ced.ACTFieldType = CType(5, Act.Framework.Database.FieldDataType) Or ced.ACTFieldType = CType(17, Act.Framework.Database.FieldDataType) Or ced.ACTFieldType = CType(4, Act.Framework.Database.FieldDataType) Or ced.ACTFieldType = CType(6, Act.Framework.Database.FieldDataType) Then
                            cboLabel.Items.Add(ced)
                        End If
                    Next
                End If
            End If

            ' Setting Sorted to True after the items are added sorts the items already in the
            ' list.
            cboStartDate.Sorted = True
            cboEndDate.Sorted = True
            cboLabel.Sorted = True

            ' Matching is by display name text. If several fields share that name, the last match
            ' stays selected, and no match leaves nothing selected. With no descriptor the combos
            ' are empty and these loops do nothing.
            For Each dateItem In cboStartDate.Items
                If CType(dateItem, CustomEntityFieldDescriptor).DisplayName = drEntity("CalendarStartDate").ToString Then cboStartDate.SelectedItem = dateItem
            Next
            For Each dateItem In cboEndDate.Items
                If CType(dateItem, CustomEntityFieldDescriptor).DisplayName = drEntity("CalendarEndDate").ToString Then cboEndDate.SelectedItem = dateItem
            Next
            For Each dateItem In cboLabel.Items
                If CType(dateItem, CustomEntityFieldDescriptor).DisplayName = drEntity("CalendarDescription").ToString Then cboLabel.SelectedItem = dateItem
            Next

        Catch ex As Exception
            LogError.Write(ex, "PopulateCustomFields")
        End Try

    End Sub

    ''' <summary>
    ''' uibtnSave has DialogResult Yes, so the form closes after this runs. An exception stops the
    ''' remaining assignments, shows a message and keeps the form open.
    ''' </summary>
    Private Sub uibtnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uibtnSave.Click

        Try
            ' Icon and bitmap come from the navigation bar item, not from btnImage, so a JPG
            ' chosen through the picker does not change these two columns.
            drEntity("icon") = Gallanex.Common.Utilities.Images.ConvertIconToBytes(NavBarButton.Groups("Group1").Items(0).Icon)
            drEntity("bitmap") = Gallanex.Common.Utilities.Images.ConvertImageToBytes(NavBarButton.Groups("Group1").Items(0).Image, Imaging.ImageFormat.Bmp)

            drEntity("Tab") = uichkTab.Checked
            drEntity("Menu") = uichkMenu.Checked
            drEntity("View") = uichkView.Checked

            drEntity("CalendarSwitch") = uichkCalendarSwitch.Checked

            ' Each combo's Text is the selected field's display name, which is what
            ' PopulateCustomFields matches on the next load. The values are saved even while the
            ' combos are disabled.
            drEntity("CalendarStartDate") = cboStartDate.Text
            drEntity("CalendarEndDate") = cboEndDate.Text
            drEntity("CalendarDescription") = cboLabel.Text

            ' The framework is called only when the text differs, and the row column is updated
            ' with it. If an update call throws, the later update is skipped.
            If EntityDescriptor.Description <> txtDescription.Text Then
                CustomSubEntity.UpdateDescription(HostFramework, EntityDescriptor, txtDescription.Text)
                drEntity("Description") = txtDescription.Text
            End If
            If EntityDescriptor.DisplayName.ToString <> txtDisplayName.Text.ToString Then
                CustomSubEntity.UpdateDisplayName(HostFramework, EntityDescriptor, txtDisplayName.Text)
                drEntity("DisplayName") = txtDisplayName.Text
            End If

        Catch ex As Exception
            LogError.Write(ex, "uibtnSave_Click")
            MessageBox.Show("The table settings could not be saved." & vbCr & vbCr & ex.Message, "Gallanex.UI.Impact", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Me.DialogResult = DialogResult.None
        End Try

    End Sub

    ''' <summary>
    ''' When the drop-down closes with a value chosen, it turns the checked parents into a flag
    ''' value and passes it on. updateParentEntities only informs the user.
    ''' </summary>
    Private Sub chkcboParentEntity_DropDownHide(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ComboDropDownHideEventArgs)
        If e.ValueSelected Then
            updateParentEntities(getParentEntities(chklstParentEntity))
        End If
    End Sub

    ''' <summary>
    ''' Starts from Nothing (zero) and adds the late-bound Value of each checked ObjectNamed item.
    ''' For example, with Contacts and Groups checked the result is Contacts + Groups, which equals
    ''' Contacts Or Groups when those are distinct single-bit flags. No checked items gives zero. On
    ''' error it logs and returns Nothing.
    ''' </summary>
    Private Function getParentEntities(ByVal chkListbox As System.Windows.Forms.CheckedListBox) As Act.Framework.CustomEntities.ParentEntity
        Try
            Dim pe As Act.Framework.CustomEntities.ParentEntity = Nothing
            For Each x In chkListbox.CheckedItems
                pe += x.value
            Next
            Return pe

        Catch ex As Exception
            LogError.Write(ex, "getParentEntities")
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Rebuilds the list with one entry per parent type. Non-zero flags check each entry whose bit
    ''' is set and disable the list, matching the notice in updateParentEntities. A zero value
    ''' equals Nothing, so it takes the other branch: every entry checked and the list left
    ''' editable.
    ''' </summary>
    Private Sub setParentEntities(ByVal cParentEntity As Act.Framework.CustomEntities.ParentEntity)
        Try
            chklstParentEntity.Items.Clear()
            If cParentEntity <> Nothing Then
                chklstParentEntity.Items.Add(New Objects.ObjectNamed(Act.Framework.CustomEntities.ParentEntity.Contacts, "Contacts"), CBool((cParentEntity And ParentEntity.Contacts) = ParentEntity.Contacts))
                chklstParentEntity.Items.Add(New Objects.ObjectNamed(Act.Framework.CustomEntities.ParentEntity.Companies, "Companies"), CBool((cParentEntity And ParentEntity.Companies) = ParentEntity.Companies))
                chklstParentEntity.Items.Add(New Objects.ObjectNamed(Act.Framework.CustomEntities.ParentEntity.Groups, "Groups"), CBool((cParentEntity And ParentEntity.Groups) = ParentEntity.Groups))
                ' The same entry-assembly version test appears in both branches, so Opportunities
                ' is either present in both or in neither. If GetEntryAssembly returns Nothing,
                ' this throws and the catch logs it, leaving the list partly filled.
                If System.Reflection.Assembly.GetEntryAssembly().GetName().Version > New Version(12, 0, 0, 0) Then
                    chklstParentEntity.Items.Add(New Objects.ObjectNamed(Act.Framework.CustomEntities.ParentEntity.Opportunities, "Opportunities"), CBool((cParentEntity And ParentEntity.Opportunities) = ParentEntity.Opportunities))
                End If
                chklstParentEntity.Enabled = False
            Else
                chklstParentEntity.Items.Add(New Objects.ObjectNamed(Act.Framework.CustomEntities.ParentEntity.Contacts, "Contacts"), True)
                chklstParentEntity.Items.Add(New Objects.ObjectNamed(Act.Framework.CustomEntities.ParentEntity.Companies, "Companies"), True)
                chklstParentEntity.Items.Add(New Objects.ObjectNamed(Act.Framework.CustomEntities.ParentEntity.Groups, "Groups"), True)
                If System.Reflection.Assembly.GetEntryAssembly().GetName().Version > New Version(12, 0, 0, 0) Then
                    chklstParentEntity.Items.Add(New Objects.ObjectNamed(Act.Framework.CustomEntities.ParentEntity.Opportunities, "Opportunities"), True)
                End If
            End If
            chklstParentEntity.ThreeDCheckBoxes = True
            ' Name and Value are the ObjectNamed members used for display and value.
            chklstParentEntity.DisplayMember = "Name"
            chklstParentEntity.ValueMember = "Value"
        Catch ex As Exception
            LogError.Write(ex, "setParentEntities")
        End Try
    End Sub

    ''' <summary>
    ''' Shows a notice and returns False without changing the descriptor, the row or the checked
    ''' list.
    ''' </summary>
    Private Function updateParentEntities(ByVal cParetnEntity As Act.Framework.CustomEntities.ParentEntity) As Boolean
        Try
            MessageBox.Show("ACT! does not support changing the parent entities after it has been saved." & vbCr & vbCr & "No changes will be made to the database.", "Gallanex.UI.Impact.v4", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Enables the three calendar combos only while the switch is checked.
    ''' </summary>
    Private Sub uichkCalendarSwitch_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uichkCalendarSwitch.CheckedChanged
        cboStartDate.Enabled = uichkCalendarSwitch.Checked
        cboEndDate.Enabled = uichkCalendarSwitch.Checked
        cboLabel.Enabled = uichkCalendarSwitch.Checked
    End Sub

    ''' <summary>
    ''' Handles clicks on both uiBtnGetImage and btnImage. Cancelling the dialog changes nothing.
    ''' Errors while copying are shown in a message box rather than logged.
    ''' </summary>
    Private Sub uiBtnGetImage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnGetImage.Click, btnImage.Click

        Try

            If True Then
                Dim ofdIcon As New OpenFileDialog()
                ofdIcon.Filter = "Image Files(*.JPG)|*.JPG"
                ofdIcon.Title = "Gallanex.UI.Impact.v4"
                If ofdIcon.ShowDialog() = Windows.Forms.DialogResult.OK Then

                    Try
                        ' Any existing copy is deleted first, because File.Copy without overwrite
                        ' throws when the target exists. UpdateImage then shows the new file on
                        ' btnImage.
                        If File.Exists(Preferences.PreferenceFolderShared & EntityDescriptor.Name & ".jpg") Then File.Delete(Preferences.PreferenceFolderShared & EntityDescriptor.Name & ".jpg")
                        File.Copy(ofdIcon.FileName, Preferences.PreferenceFolderShared & EntityDescriptor.Name & ".jpg")

                        UpdateImage()

                    Catch ex As Exception
                        MessageBox.Show(ex.Message, "Gallanex.UI.Impact", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End Try
                End If
            Else


                Dim strIconPath As String = Application.StartupPath & "\Plugins\Gallanex Computing\\CustomViewIcons\"

                Dim ofd As New OpenFileDialog()
                ofd.Filter = "ICO Files (*.ICO)|*.ICO|Image Files(*.BMP;*.JPG;*.GIF;*.PNG)|*.BMP;*.JPG;*.GIF;*.PNG"
                ofd.InitialDirectory = strIconPath
                ofd.Title = "Gallanex.UI.Impact.v4"
                If ofd.ShowDialog() = Windows.Forms.DialogResult.OK Then

                    Dim strFileName As String = ofd.FileName
                    Dim ext As String = strFileName.Substring(strFileName.LastIndexOf(".") + 1)
                    Select Case ext.ToUpper
                        Case "ICO"
                            Dim NewTempIcon As New Icon(strFileName)
                            NavBarButton.Groups("Group1").Items(0).Image = Gallanex.Common.Utilities.Images.ConvertIcontoBitmap32(NewTempIcon)
                            NavBarButton.Groups("Group1").Items(0).Icon = NewTempIcon
                        Case Else
                            Dim NewTempBitmap As New Bitmap(strFileName)
                            NavBarButton.Groups("Group1").Items(0).Image = Gallanex.Common.Utilities.Images.CreateThumbNail(NewTempBitmap, 32)
                            NavBarButton.Groups("Group1").Items(0).Icon = Gallanex.Common.Utilities.Images.ConvertBitmaptoIcon(NavBarButton.Groups("Group1").Items(0).Image)


                    End Select

                End If


            End If


        Catch ex As System.Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "uiBtnGetImage_Click")
        End Try

    End Sub

    Private Sub btnImage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImage.Click

    End Sub

End Class
