' Lets the user choose and order up to fifteen custom views shown as navigation buttons, and set a
' link field and thumbnail image for each. The constructor reads the saved positions into
' lbVisible, then fills lbAvail with custom-table views and the Notes and Histories entries that
' are not already visible. The Add, Remove and Move buttons and double-clicks shift the same
' ObjectNamed items between the two list boxes. Each selection change in lbVisible refreshes the
' link-field combo and the image. OK first writes "(none)" into all fifteen positions and then
' writes the visible items in order, so slots left over are cleared.
Imports Gallanex.Common
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes.Objects
Imports System.Runtime.InteropServices
Imports System.ComponentModel
Imports System.IO
Imports Janus.Windows.UI

Public Class frmNavButtonsArrange
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

#Region " Windows Custom APIs "

    Private Declare Auto Function SendMessage Lib "user32.dll" ( _
   ByVal hWnd As IntPtr, _
   ByVal Msg As UInt32, _
   ByVal wParam As IntPtr, _
   ByVal lParam As IntPtr) _
   As IntPtr

    Private Declare Auto Function FindWindowEx Lib "user32.dll" ( _
       ByVal parentHandle As IntPtr, _
       ByVal childAfter As IntPtr, _
       ByVal lclassName As String, _
       ByVal windowTitle As String) _
       As IntPtr


    Private Declare Auto Function FindWindowByCaption Lib "user32.dll" Alias "FindWindow" ( _
       ByVal zero As IntPtr, _
       ByVal lpWindowName As String) _
       As IntPtr

#End Region

    Private HostApplication As Act.UI.ActApplication
    Private HostFramework As Act.Framework.ActFramework
    ''' <summary>
    ''' Every preference key this form reads or writes begins with HostFramework.CurrentDatabase, so
    ''' each database keeps its own arrangement.
    ''' </summary>
    Private Preferences As Gallanex.Common.Classes.Preferences_Impact
    Private ImpactforACT As ImpactforACT
   
    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal Preferences As Gallanex.Common.Classes.Preferences_Impact, ByVal ImpactforACT As ImpactforACT)

        ' This call is required by the Windows Form Designer.
        Me.InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.Preferences = Preferences
        Me.ImpactforACT = ImpactforACT
        ' The member names are set before PopulateLists adds items, so the lists show each item's
        ' Name while its Value carries the view key.
        Me.lbAvail.DisplayMember = "Name"
        Me.lbAvail.ValueMember = "Value"
        Me.lbVisible.DisplayMember = "Name"
        Me.lbVisible.ValueMember = "Value"
        ' This must follow the field assignments, because populating reads Preferences,
        ' HostFramework and ImpactforACT.
        Me.PopulateLists()
    End Sub

#Region " Populate the lists "

    Private Sub PopulateLists()
        Try
            ' The visible list is filled first because the loops below check lbVisible to keep an
            ' entry out of both lists.
            PopulateVisible()

            Dim Row As Gallanex.Common.Classes.ModuleOptions.AvailViewsRow
            For Each Row In Me.ImpactforACT.AvailViewsDataTable.Rows
                If Row.ViewIsCustomTable = True Then
                    Dim Exists As Boolean = False
                    Dim Entry As Objects.ObjectNamed
                    For Each Entry In lbVisible.Items
                        ' The match is on display name, not on view key. A custom table shown as
                        ' "Projects" is left out of lbAvail when a visible entry has the Name
                        ' "Projects".
                        If Entry.Name = Row.ViewCustomTableDisplayName Then
                            Exists = True
                            Exit For
                        End If
                    Next
                    If Exists = False Then
                        lbAvail.Items.Add(New Objects.ObjectNamed(Row.ViewCustomTableName, Row.ViewCustomTableDisplayName))

                    End If
                End If
            Next

            Dim NotesExists, HistoriesExists As Boolean
            Dim ob As Objects.ObjectNamed
            Dim EntityKey As String

            For Each ob In lbVisible.Items
                ' The value is upper-cased so that "Notes", "notes" and "NOTES" all count as the
                ' Notes entry.
                EntityKey = ob.Value.ToString.ToUpper

                If EntityKey = "NOTES" Then
                    NotesExists = True
                End If

                If EntityKey = "HISTORIES" Then
                    HistoriesExists = True
                End If
            Next

            If NotesExists = False Then
                lbAvail.Items.Add(New Objects.ObjectNamed("Notes", "Notes"))
            End If

            If HistoriesExists = False Then
                lbAvail.Items.Add(New Objects.ObjectNamed("Histories", "Histories"))
            End If

            If lbAvail.Items.Count > 0 Then
                lbAvail.SelectedIndex = 0
            End If

            ' An empty preference or "TRUE" ticks the box, so it is on by default. Any other
            ' stored value leaves the checkbox as the designer set it.
            If Preferences.GetValue(HostFramework.CurrentDatabase & ".Custom.HideUnused") = String.Empty Or _
                Preferences.GetValue(HostFramework.CurrentDatabase & ".Custom.HideUnused") = "TRUE" Then
                chkHideUnused.Checked = True
            End If

            ' Sorting is switched on after loading, so the available list shows alphabetically and
            ' later additions to it are placed in sorted order.
            lbAvail.Sorted = True

        Catch ex As Exception
            LogError.Write(ex, "PopulateLists")
        End Try
    End Sub

    Private Sub PopulateVisible()

        Try
            Dim DisplayName, ViewKey As String
            Dim Position As Integer


            For Position = 1 To 15

                ' Keys look like "<database>.Custom3.ViewKey". The position number follows
                ' "Custom" directly, with no dot.
                ViewKey = Preferences.GetValue(HostFramework.CurrentDatabase & ".Custom" & Position.ToString & ".ViewKey")
                DisplayName = Preferences.GetValue(HostFramework.CurrentDatabase & ".Custom" & Position.ToString & ".ViewDisplayName")

                ' Empty and "(none)" slots are skipped, so gaps close up. If positions 1 and 3 are
                ' set and 2 is "(none)", two items load and OK later saves them back as positions
                ' 1 and 2.
                If ViewKey <> String.Empty And ViewKey <> "(none)" Then
                    lbVisible.Items.Add(New Objects.ObjectNamed(ViewKey, DisplayName))
                End If

            Next

            If lbVisible.Items.Count > 0 Then
                lbVisible.SelectedIndex = 0
            End If


        Catch ex As Exception
            LogError.Write(ex, "PopulateVisible")
        End Try
    End Sub
#End Region

#Region " Move Buttons (to horizontal) "
    Private Sub lbAvail_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbAvail.SelectedIndexChanged
        Try
            ' The limit of 15 matches the fifteen position slots that btnOK_Click writes.
            Me.uiBtnAdd.Enabled = (Me.lbAvail.SelectedIndex > -1) AndAlso Me.lbVisible.Items.Count < 15
        Catch ex As Exception
            LogError.Write(ex, "lbAvail_SelectedIndexChanged")
        End Try
    End Sub

    Private Sub lbVisible_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbVisible.SelectedIndexChanged
        Try
            ' When nothing is selected the index is -1, so Move Up is off. With an empty list, -1
            ' < -1 is false, so Move Down is off too.
            Me.uiBtnMoveUp.Enabled = (Me.lbVisible.SelectedIndex > 0)
            Me.uiBtnMoveDown.Enabled = (Me.lbVisible.SelectedIndex < (Me.lbVisible.Items.Count - 1))
            ' Remove is enabled whenever the list has items, even with no selection.
            ' uiBtnRemove_Click guards against an index of -1 itself.
            Me.uiBtnRemove.Enabled = Not (Me.lbVisible.Items.Count = 0)
            ' The combo and the image always follow the current visible selection.
            UpdateFields()
            UpdateImage()
        Catch ex As Exception
            LogError.Write(ex, "lbVisible_SelectedIndexChanged")
        End Try
    End Sub

    Private Sub uiBtnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnAdd.Click
        Try
            ' The checks are repeated here because lbAvail_DoubleClick calls this handler
            ' directly, whatever the button's enabled state.
            If Me.lbAvail.SelectedIndex <> -1 AndAlso Me.lbVisible.Items.Count < 15 Then
                ' The index is kept so the next item slides into the same slot. With 5 items and
                ' index 2 selected, 4 remain and index 2 is selected again. If index 4 was
                ' selected, 4 < 4 is false and index 3 is chosen. If the list empties, Count - 1
                ' is -1, which clears the selection.
                Dim currentIndex As Integer = Me.lbAvail.SelectedIndex
                Dim SelectedControl As Objects.ObjectNamed = CType(Me.lbAvail.Items.Item(Me.lbAvail.SelectedIndex), Objects.ObjectNamed)
                Me.lbAvail.Items.RemoveAt(Me.lbAvail.SelectedIndex)
                Me.lbVisible.Items.Add(SelectedControl)
                ' Selecting the new last item raises lbVisible_SelectedIndexChanged, which
                ' refreshes the buttons, the link-field combo and the image.
                Me.lbVisible.SelectedIndex = Me.lbVisible.Items.Count - 1
                If (currentIndex < Me.lbAvail.Items.Count) Then
                    Me.lbAvail.SelectedIndex = currentIndex
                Else
                    Me.lbAvail.SelectedIndex = Me.lbAvail.Items.Count - 1
                End If
            End If
            ' This is recomputed because the add may have emptied lbAvail or filled lbVisible to
            ' 15.
            Me.uiBtnAdd.Enabled = Not (Me.lbAvail.Items.Count = 0) AndAlso Me.lbVisible.Items.Count < 15
        Catch ex As Exception
            LogError.Write(ex, "uiBtnAdd_Click")
        End Try
    End Sub

    Private Sub uiBtnRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnRemove.Click
        Try

            If (Me.lbVisible.SelectedIndex <> -1) Then
                Dim currentIndex As Integer = Me.lbVisible.SelectedIndex
                Dim SelectedControl As Objects.ObjectNamed = CType(Me.lbVisible.SelectedItem, Objects.ObjectNamed)
                ' Removal is by object reference, so the same ObjectNamed instance moves back to
                ' lbAvail.
                Me.lbVisible.Items.Remove(SelectedControl)
                ' Because lbAvail is sorted, the added item takes its alphabetical place rather
                ' than the end of the list.
                Me.lbAvail.Items.Add(SelectedControl)
                Me.lbAvail.SelectedIndex = Me.lbAvail.Items.Count - 1
                ' The index of the removed entry is reselected the same way as in uiBtnAdd_Click,
                ' falling back to the new last item.
                If (currentIndex < Me.lbVisible.Items.Count) Then
                    Me.lbVisible.SelectedIndex = currentIndex
                Else
                    Me.lbVisible.SelectedIndex = Me.lbVisible.Items.Count - 1
                End If
            End If


        Catch ex As Exception
            LogError.Write(ex, "uiBtnRemove_Click")
        End Try
    End Sub

    Private Sub uiBtnMoveUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnMoveUp.Click
        Try
            ' The button is only enabled for index > 0. Removing the item and inserting it one
            ' slot earlier swaps it with its neighbour: the item at 3 goes to 2 and the old item
            ' at 2 shifts to 3.
            Dim currentIndex As Integer = Me.lbVisible.SelectedIndex
            Dim SelectedControl As Objects.ObjectNamed = CType(Me.lbVisible.SelectedItem, Objects.ObjectNamed)
            Me.lbVisible.Items.Remove(SelectedControl)
            Me.lbVisible.Items.Insert((currentIndex - 1), SelectedControl)
            Me.lbVisible.SelectedIndex = (currentIndex - 1)
        Catch ex As Exception
            LogError.Write(ex, "uiBtnMoveUp_Click")
        End Try
    End Sub

    Private Sub uiBtnMoveDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnMoveDown.Click
        Try
            ' After Remove the list is one shorter, so inserting at index + 1 places the item
            ' after its former successor. For [A,B,C] with B selected, removing gives [A,C] and
            ' inserting at 2 gives [A,C,B].
            Dim currentIndex As Integer = Me.lbVisible.SelectedIndex
            Dim SelectedControl As Objects.ObjectNamed = CType(Me.lbVisible.SelectedItem, Objects.ObjectNamed)
            Me.lbVisible.Items.Remove(SelectedControl)
            Me.lbVisible.Items.Insert((currentIndex + 1), SelectedControl)
            ' Reselecting raises SelectedIndexChanged, which recomputes whether Move Up and Move
            ' Down stay enabled.
            Me.lbVisible.SelectedIndex = (currentIndex + 1)
        Catch ex As Exception
            LogError.Write(ex, "uiBtnMoveDown_Click")
        End Try
    End Sub

#End Region

#Region " DoubleClick "
    Private Sub lbAvail_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles lbAvail.DoubleClick
        ' The sender and args are passed as Nothing; the click handlers do not use them.
        uiBtnAdd_Click(Nothing, Nothing)
    End Sub

    Private Sub lbVisible_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles lbVisible.DoubleClick
        uiBtnRemove_Click(Nothing, Nothing)

    End Sub
#End Region

#Region " Accept Arrangement "
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            Dim Obj As Objects.ObjectNamed
            Dim Counter As Integer
            ' Stored as "TRUE" or "FALSE", which is the form that PopulateLists compares against.
            Preferences.SetValue(HostFramework.CurrentDatabase & ".Custom.HideUnused", chkHideUnused.Checked.ToString.ToUpper)

            ' initialize all custom positions to none
            For Counter = 1 To 15
                ' Clearing all fifteen slots first means positions beyond the visible count hold
                ' "(none)", and PopulateVisible skips those.
                SetPositionPreference(Counter, "(none)", "(none)")
            Next

            ' now enumerate the vis items and start stuffing them into position preferences
            Counter = 1
            ' Numbering starts at 1. The Add guard keeps the list at 15 items or fewer, so every
            ' item gets a slot.
            For Each Obj In lbVisible.Items
                SetPositionPreference(Counter, CStr(Obj.Value), Obj.Name)
                Counter += 1
            Next

        Catch ex As Exception
            LogError.Write(ex, "btnOK_Click")
        End Try
    End Sub

    ''' <summary>
    ''' The view key and the display name are written as a pair under the same numbered position.
    ''' </summary>
    Private Sub SetPositionPreference(ByVal position As Integer, ByVal ViewKey As String, ByVal ViewDisplayName As String)
        Preferences.SetValue(HostFramework.CurrentDatabase & ".Custom" & position.ToString & ".ViewKey", ViewKey)
        Preferences.SetValue(HostFramework.CurrentDatabase & ".Custom" & position.ToString & ".ViewDisplayName", ViewDisplayName)
    End Sub
#End Region

    ''' <summary>
    ''' This has no Handles clause. UpdateFields attaches it with AddHandler, only after it has
    ''' filled and preselected the combo.
    ''' </summary>
    Private Sub cboTableFields_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim ViewKey As String = CType(lbVisible.SelectedItem, Utilities.Objects.ObjectNamed).Value.ToString
            Dim Value As String = CStr(CType(cboTableFields.SelectedItem, Gallanex.Common.Classes.Objects.ObjectNamed).Text)


            ' The field's display Text is saved, not its descriptor, under
            ' "<database>.Custom.<ViewKey>.NavTrackField". Choosing "(none)" stores "(none)".
            Me.Preferences.SetValue(Me.HostFramework.CurrentDatabase & ".Custom." & ViewKey & ".NavTrackField", Value)
        Catch ex As Exception
            LogError.Write(ex, "cboTableFields_SelectedIndexChanged")
        End Try
    End Sub

    Private Sub UpdateFields()
        Try

            ' With no visible selection, the combo is left showing whatever it held before.
            If lbVisible.SelectedItem Is Nothing Then
                Exit Sub
            End If

            ' Detaching first keeps the clear, refill and preselection below from saving a
            ' preference. RemoveHandler followed by the later AddHandler keeps at most one
            ' attachment. If an exception skips the AddHandler, the combo stays detached until the
            ' next run succeeds.
            RemoveHandler cboTableFields.SelectedIndexChanged, AddressOf cboTableFields_SelectedIndexChanged
            cboTableFields.DisplayMember = "Text"
            cboTableFields.ValueMember = "Value"
            cboTableFields.Items.Clear()

            ' "(none)" is always offered, so a view can have no tracked field.
            cboTableFields.Items.Add(New Gallanex.Common.Classes.Objects.ObjectNamed("(none)", "(none)"))

            Dim ViewKey As String = CType(lbVisible.SelectedItem, Utilities.Objects.ObjectNamed).Value.ToString
            Dim CurrentValue As String = Preferences.GetValue(Me.HostFramework.CurrentDatabase & ".Custom." & ViewKey & ".NavTrackField")
            Dim CustomEntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex) = Nothing
            ' If no manager is found for the view key, only "(none)" is offered.
            CustomEntityManager = Gallanex.Common.Classes.CustomSubEntity.GetEntityManager(Me.HostFramework, ViewKey)
            If CustomEntityManager IsNot Nothing Then
                Dim FieldDescriptors() As Act.Framework.ComponentModel.DBFieldDescriptor = CustomEntityManager.GetFieldDescriptors
                Dim FieldDesc As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
                For i As Integer = 0 To FieldDescriptors.Length - 1
                    FieldDesc = CType(FieldDescriptors(i), Act.Framework.CustomEntities.CustomEntityFieldDescriptor)
                    ' Only link-type fields are listed, and the parent and child name and ID
                    ' aliases are left out.
                    If FieldDesc.ACTFieldType = Act.Framework.Database.FieldDataType.Link _
                        AndAlso FieldDesc.Alias <> "ParentEntityName" And FieldDesc.Alias <> "ParentEntityID" And FieldDesc.Alias <> "ChildEntityName" And FieldDesc.Alias <> "ChildEntityID" Then
                        ' The item holds the descriptor as its Value and the display name as its
                        ' Text, the same Text that the preference stores.
                        cboTableFields.Items.Add(New Gallanex.Common.Classes.Objects.ObjectNamed(FieldDesc, FieldDesc.DisplayName))
                    End If
                Next
            End If
            ' Sorting is turned on after adding, so "(none)" takes its sorted place among the
            ' field names.
            cboTableFields.Sorted = True
            Dim SelIndex As Integer = 0
            Dim CurrentListIndex As Integer = 0
            Dim Item As Gallanex.Common.Classes.Objects.ObjectNamed
            ' This finds the entry whose Text equals the saved value. When none matches, for
            ' example an empty preference or a field that no longer exists, SelIndex stays 0 and
            ' the first sorted entry is shown.
            For Each Item In cboTableFields.Items
                If CurrentValue = Item.Text Then
                    SelIndex = CurrentListIndex
                    Exit For
                End If
                CurrentListIndex = CurrentListIndex + 1
            Next
            cboTableFields.SelectedIndex = SelIndex

            AddHandler cboTableFields.SelectedIndexChanged, AddressOf cboTableFields_SelectedIndexChanged

        Catch ex As Exception
            LogError.Write(ex, "UpdateFields")
        End Try

    End Sub

    Private Sub UpdateImage()
        Try
            'Load Current Thumbnail Image
            Dim ThumbNailImage As System.Drawing.Bitmap = Nothing
            ' The embedded default is set first, so the button still has an image if the file is
            ' missing or fails to load.
            ThumbNailImage = Images.GetEmbeddedBitmapTransparent("NavBarCustomTable32.bmp")
            btnImage.Image = ThumbNailImage

            Try
                ' The path is "<workgroup path>\Gallanex\Toolkit\<ViewKey>.jpg". With no
                ' selection, the cast value is Nothing and the exception is swallowed by the inner
                ' Catch, which leaves the default image.
                Dim Filepath As String = Me.HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Gallanex\Toolkit\" & CType(lbVisible.SelectedItem, Utilities.Objects.ObjectNamed).Value.ToString & ".jpg"
                If IO.File.Exists(Filepath) = True Then
                    ' GDI+ needs the source stream open for as long as an image made by FromStream
                    ' is in use. Copying into a new Bitmap lets both Using blocks dispose the
                    ' stream and release the file.
                    Using fs As New FileStream(Filepath, FileMode.Open, FileAccess.Read)
                        Using img As Image = Image.FromStream(fs)
                            btnImage.Image = New System.Drawing.Bitmap(img)
                        End Using
                    End Using
                End If
            Catch ex As Exception
            End Try

        Catch ex As Exception
            Common.Utilities.LogError.Write(ex, "frmEntityDescriptorInterfaceOptions:updateImage")
        End Try
    End Sub

    Private Sub uiBtnGetImage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImage.Click
        Try
            ' The dialog opens in the CustomViewIcons folder under the application's startup path.
            Dim ImageStartPath As String = Application.StartupPath & "\Plugins\Gallanex Computing\CustomViewIcons\"

            Dim FindImageDialog As New OpenFileDialog
            FindImageDialog.Filter = "Image Files(*.BMP;*.JPG;*.GIF;*.PNG)|*.BMP;*.JPG;*.GIF;*.PNG"
            FindImageDialog.InitialDirectory = ImageStartPath
            FindImageDialog.Title = "Gallanex.UI.Impact.v5"
            If FindImageDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
                Try
                    'First delete the existing icon
                    If IO.File.Exists(Preferences.PreferenceFolderShared & CType(lbVisible.SelectedItem, Utilities.Objects.ObjectNamed).Value.ToString & ".jpg") = True Then
                        IO.File.Delete(Preferences.PreferenceFolderShared & CType(lbVisible.SelectedItem, Utilities.Objects.ObjectNamed).Value.ToString & ".jpg")
                    End If

                    'Now copy the new icon
                    IO.File.Copy(FindImageDialog.FileName, Preferences.PreferenceFolderShared & CType(lbVisible.SelectedItem, Utilities.Objects.ObjectNamed).Value.ToString & ".jpg")

                    'Now update
                    UpdateImage()


                Catch ex As Exception
                    ' Failures here, including no visible selection, are shown to the user in a
                    ' message box rather than logged.
                    System.Windows.Forms.MessageBox.Show(ex.Message, "Gallanex.UI.Impact", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            End If
        Catch ex As Exception
            Common.Utilities.LogError.Write(ex, "uiBtnGetImage_Click")
        End Try

    End Sub

End Class
