' Provides a dialog for editing the activity settings of one activity button. The constructor
' stores the button and the host framework, then calls PopulateDropDowns. PopulateDropDowns fills
' the activity type, user, anchor field, regarding and time lists from the framework and from the
' fields of the button's custom entity. It ends by calling UpdateUI, which copies the button's
' current values into those controls. ButtonOK_Click copies the controls back onto the same button
' object, so that object is the state shared between loading and saving. GetValue reads a subset
' of the button's properties by name.
Imports Act.Framework.CustomEntities
Imports Act.Framework.MutableEntities
Imports Gallanex.Common.Classes.Objects
Imports Gallanex.Common.Utilities
Imports Janus.Windows.EditControls

''' <summary>
''' Edits one ButtonActivityGallanex. The button's properties are written back only in
''' ButtonOK_Click, so closing with Cancel leaves the button as it was.
''' </summary>
Public Class wzdActivityButtons

#Region "Declarations"

    Private EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)

    Public IsCanceled As Boolean = False
    Private Control As Object = Nothing

    ''' <summary>
    ''' The button being edited, assigned once in the constructor; PopulateDropDowns, UpdateUI,
    ''' GetValue and ButtonOK_Click all read or write through it.
    ''' </summary>
    Private ButtonActivityGallanex As CustomControls.ButtonActivityGallanex

    Friend HostApplication As Act.UI.ActApplication
    Friend HostFramework As Act.Framework.ActFramework

    ''' <summary>
    ''' Users preferences.
    ''' </summary>
    ''' <remarks></remarks>
    Private Preferences As Preferences_Impact

#End Region

    ''' <summary>
    ''' Returns the button property whose name exactly matches one of the eight listed names. Any
    ''' other name, including Activity_Edit or Activity_User, falls through to String.Empty rather
    ''' than Nothing.
    ''' </summary>
    Public Function GetValue(ByVal propertyName As String) As Object
        Try
            Select Case propertyName
                Case "Activity_Type"
                    Return ButtonActivityGallanex.Activity_Type
                Case "Activity_AnchorField"
                    Return ButtonActivityGallanex.Activity_AnchorField
                Case "Activity_Extended"
                    Return ButtonActivityGallanex.Activity_Extended
                Case "Activity_Regarding"
                    Return ButtonActivityGallanex.Activity_Regarding
                Case "Activity_AnchorTime"
                    Return ButtonActivityGallanex.Activity_AnchorTime
                Case "Activity_AnchorOffset"
                    Return ButtonActivityGallanex.Activity_AnchorOffset
                Case "Activity_AnchorOffsetType"
                    Return ButtonActivityGallanex.Activity_AnchorOffsetType
                Case "Activity_AnchorMinutes"
                    Return ButtonActivityGallanex.Activity_AnchorMinutes
            End Select
        Catch ex As Exception
            ' A failure while reading a property is logged, and the caller still receives
            ' String.Empty.
            LogError.Write(ex, "")
        End Try

        Return String.Empty
    End Function

    ''' <summary>
    ''' cControl is assigned to a ButtonActivityGallanex field, so it must be one. The lists are
    ''' filled and the current values shown before the form is displayed.
    ''' </summary>
    Public Sub New(ByVal cControl As Object, ByVal HostFramework As Act.Framework.ActFramework)

        'Call the designer.
        InitializeComponent()

        'Put any code BELOW this line.
        ButtonActivityGallanex = cControl

        ' The parameter has the same name as the field, so Me. is needed to assign the field
        ' rather than the parameter.
        Me.HostFramework = HostFramework

        ' The lists must be filled before any values are shown. UpdateUI selects items by matching
        ' stored values against list entries, so PopulateDropDowns calls it only after filling
        ' them.
        PopulateDropDowns()

    End Sub

    Public Sub PopulateDropDowns()
        Try
            cboActivityType.Items.Clear()
            Dim actTypes() As Act.Framework.Activities.ActivityType = HostFramework.Activities.GetActivityTypes(False)
            For Each actType As Act.Framework.Activities.ActivityType In actTypes
                cboActivityType.Items.Add(actType.Name)
            Next

            ' Populate the list of users
            For Each user As Act.Framework.Users.User In HostFramework.Users.Users
                cboUsers.Items.Add(user.DisplayName)
            Next
            ' Selects the first user as a default. UpdateUI replaces this selection only if the
            ' button's stored user matches a list item.
            cboUsers.SelectedIndex = 0

            cboAnchorField.Items.Clear()
            ' The six fixed relative anchors come first, with the same text in both arguments.
            ' Date fields of the button's entity are appended after them further down.
            cboAnchorField.Items.Add(New ObjectNamed("Today", "Today"))
            cboAnchorField.Items.Add(New ObjectNamed("Tomorrow", "Tomorrow"))
            cboAnchorField.Items.Add(New ObjectNamed("Next Week", "Next Week"))
            cboAnchorField.Items.Add(New ObjectNamed("Next Month", "Next Month"))
            cboAnchorField.Items.Add(New ObjectNamed("Next Quarter", "Next Quarter"))
            cboAnchorField.Items.Add(New ObjectNamed("Next Year", "Next Year"))

            cboRegarding.Items.Clear()

            ' If the button's EntityName has no custom entity descriptor, the anchor list keeps
            ' only the fixed anchors and the regarding list stays empty.
            Dim dynamicdesc As Object = CustomSubEntity.GetCustomEntityDescriptor(HostFramework, ButtonActivityGallanex.EntityName)
            If Not dynamicdesc Is Nothing Then
                Dim subEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex) = HostFramework.CustomEntities.GetSubEntityManager(Of CustomSubEntityGallanex)(dynamicdesc)

                If subEntityManager IsNot Nothing Then
                    'populate anchorfields combo
                    For Each field As CustomEntityFieldDescriptor In subEntityManager.GetCustomEntityFieldDescriptors()
                        ' Date and DateTime fields become anchor choices. For example, a field
                        ' aliased "Due" on entity "Project" is added as ObjectNamed("Due", "[Due]
                        ' date on the Project").
                        If field.ACTFieldType = Act.Framework.Database.FieldDataType.DateTime Or field.ACTFieldType = Act.Framework.Database.FieldDataType.Date Then
                            ' A VB string compared with Nothing is also equal when it is "", so an
                            ' empty alias falls back to the display name as well.
                            Dim field_alias As String = IIf(field.Alias = Nothing, field.DisplayName, field.Alias)
                            cboAnchorField.Items.Add(New ObjectNamed(field_alias, "[" & field_alias & "] date on the " & ButtonActivityGallanex.EntityName))
                            ' Preselects the entity date field that matches the stored anchor.
                            ' This is why UpdateUI searches the anchor list only when nothing is
                            ' selected yet.
                            If ButtonActivityGallanex.Activity_AnchorField = IIf(field.Alias = Nothing, field.DisplayName, field.Alias) Then
                                cboAnchorField.SelectedItem = _
                                    cboAnchorField.Items(cboAnchorField.Items.Count - 1)
                            End If
                        ElseIf field.ACTFieldType = Act.Framework.Database.FieldDataType.CharacterString Or _
                                field.ACTFieldType = Act.Framework.Database.FieldDataType.Numeric _
                                Or field.ACTFieldType = Act.Framework.Database.FieldDataType.List _
                                Or field.ACTFieldType = Act.Framework.Database.FieldDataType.LargeCharacterString _
                                Or field.ACTFieldType = Act.Framework.Database.FieldDataType.Currency Then
                            Dim field_alias As String = IIf(field.Alias = Nothing, field.DisplayName, field.Alias)
                            ' Both sides are upper-cased, so the bookkeeping field names are
                            ' skipped regardless of case; an alias of "positionInList" is excluded
                            ' just like "PositionInList".
                            Select Case field_alias.ToUpper()
                                Case "ColorInList".ToUpper, "PositionInList".ToUpper, _
                                    "ChildEntityID".ToUpper, "ChildEntityName".ToUpper, _
                                    "ParentEntityID".ToUpper, "ParentEntityName".ToUpper
                                    'do nothing we already have this.
                                Case Else
                                    ' Read-only fields are left out. Each remaining text, numeric,
                                    ' list, large text or currency field is added as
                                    ' ObjectNamed("[Status]", "[Status] ") for an alias of
                                    ' "Status".
                                    If Not field.IsReadOnly Then
                                        cboRegarding.Items.Add(New ObjectNamed("[" & field_alias & "]", "[" & field_alias & "] "))
                                    End If
                            End Select
                        Else
                            'not supported Date,DateTime,Image
                        End If
                    Next
                End If
            End If

            ' The anchor list shows each ObjectNamed item's DisplayName and yields its Value. It
            ' is not sorted, so the fixed relative anchors stay ahead of the entity date fields.
            cboAnchorField.DisplayMember = "DisplayName"
            cboAnchorField.ValueMember = "Value"
            cboRegarding.Sorted = True
            cboAnchorField.DisplayMember = "DisplayName"
            cboRegarding.ValueMember = "Value"
            cboRegarding.Sorted = True

            ' The time list format follows the current culture's short time pattern. A pattern
            ' ending in "tt", such as "h:mm tt", gets 12-hour labels; any other pattern gets
            ' 24-hour labels such as "13:30". Both variants hold 48 half-hour slots.
            If System.Threading.Thread.CurrentThread.CurrentCulture.DateTimeFormat.ShortTimePattern.EndsWith("tt") Then
                ' "Timeless" is offered only in the 12-hour variant; chkEdit_CheckedChanged
                ' compares cboTime.Text against this exact text.
                cboTime.Items.Add("Timeless")
                cboTime.Items.Add("12:00 AM")
                cboTime.Items.Add("12:30 AM")
                cboTime.Items.Add("1:00 AM")
                cboTime.Items.Add("1:30 AM")
                cboTime.Items.Add("2:00 AM")
                cboTime.Items.Add("2:30 AM")
                cboTime.Items.Add("3:00 AM")
                cboTime.Items.Add("3:30 AM")
                cboTime.Items.Add("4:00 AM")
                cboTime.Items.Add("4:30 AM")
                cboTime.Items.Add("5:00 AM")
                cboTime.Items.Add("5:30 AM")
                cboTime.Items.Add("6:00 AM")
                cboTime.Items.Add("6:30 AM")
                cboTime.Items.Add("7:00 AM")
                cboTime.Items.Add("7:30 AM")
                cboTime.Items.Add("8:00 AM")
                cboTime.Items.Add("8:30 AM")
                cboTime.Items.Add("9:00 AM")
                cboTime.Items.Add("9:30 AM")
                cboTime.Items.Add("10:00 AM")
                cboTime.Items.Add("10:30 AM")
                cboTime.Items.Add("11:00 AM")
                cboTime.Items.Add("11:30 AM")
                cboTime.Items.Add("12:00 PM")
                cboTime.Items.Add("12:30 PM")
                cboTime.Items.Add("1:00 PM")
                cboTime.Items.Add("1:30 PM")
                cboTime.Items.Add("2:00 PM")
                cboTime.Items.Add("2:30 PM")
                cboTime.Items.Add("3:00 PM")
                cboTime.Items.Add("3:30 PM")
                cboTime.Items.Add("4:00 PM")
                cboTime.Items.Add("4:30 PM")
                cboTime.Items.Add("5:00 PM")
                cboTime.Items.Add("5:30 PM")
                cboTime.Items.Add("6:00 PM")
                cboTime.Items.Add("6:30 PM")
                cboTime.Items.Add("7:00 PM")
                cboTime.Items.Add("7:30 PM")
                cboTime.Items.Add("8:00 PM")
                cboTime.Items.Add("8:30 PM")
                cboTime.Items.Add("9:00 PM")
                cboTime.Items.Add("9:30 PM")
                cboTime.Items.Add("10:00 PM")
                cboTime.Items.Add("10:30 PM")
                cboTime.Items.Add("11:00 PM")
                cboTime.Items.Add("11:30 PM")
            Else
                ' The 24-hour variant holds only the 48 clock times and has no Timeless entry.
                cboTime.Items.Add("00:00")
                cboTime.Items.Add("00:30")
                cboTime.Items.Add("01:00")
                cboTime.Items.Add("01:30")
                cboTime.Items.Add("02:00")
                cboTime.Items.Add("02:30")
                cboTime.Items.Add("03:00")
                cboTime.Items.Add("03:30")
                cboTime.Items.Add("04:00")
                cboTime.Items.Add("04:30")
                cboTime.Items.Add("05:00")
                cboTime.Items.Add("05:30")
                cboTime.Items.Add("06:00")
                cboTime.Items.Add("06:30")
                cboTime.Items.Add("07:00")
                cboTime.Items.Add("07:30")
                cboTime.Items.Add("08:00")
                cboTime.Items.Add("08:30")
                cboTime.Items.Add("09:00")
                cboTime.Items.Add("09:30")
                cboTime.Items.Add("10:00")
                cboTime.Items.Add("10:30")
                cboTime.Items.Add("11:00")
                cboTime.Items.Add("11:30")
                cboTime.Items.Add("12:00")
                cboTime.Items.Add("12:30")
                cboTime.Items.Add("13:00")
                cboTime.Items.Add("13:30")
                cboTime.Items.Add("14:00")
                cboTime.Items.Add("14:30")
                cboTime.Items.Add("15:00")
                cboTime.Items.Add("15:30")
                cboTime.Items.Add("16:00")
                cboTime.Items.Add("16:30")
                cboTime.Items.Add("17:00")
                cboTime.Items.Add("17:30")
                cboTime.Items.Add("18:00")
                cboTime.Items.Add("18:30")
                cboTime.Items.Add("19:00")
                cboTime.Items.Add("19:30")
                cboTime.Items.Add("20:00")
                cboTime.Items.Add("20:30")
                cboTime.Items.Add("21:00")
                cboTime.Items.Add("21:30")
                cboTime.Items.Add("22:00")
                cboTime.Items.Add("22:30")
                cboTime.Items.Add("23:00")
                cboTime.Items.Add("23:30")
            End If

            ' Called last so that all lists already exist when stored values are matched against
            ' them.
            UpdateUI()
        Catch ex As Exception
            ' Rethrown so that a failure while filling the lists surfaces in the constructor
            ' instead of being silently ignored.
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Copies the button's stored values into the controls. The empty Catch swallows any error, so
    ''' a failure partway leaves every later control at its default value.
    ''' </summary>
    Private Sub UpdateUI()
        Try
            '//BUTTON PROPERTIES
            txtButtonText.Text = IIf(ButtonActivityGallanex.ButtonText = "_blank", "", ButtonActivityGallanex.ButtonText)

            ' The preview button mirrors the caption and image. ButtonOK_Click saves the image
            ' from this preview, so picking or removing an image only changes the button on OK.
            uiBtnDesign.Text = txtButtonText.Text
            uiBtnDesign.ImageOptions.Image = ButtonActivityGallanex.Image

            ' If no item value equals the stored type, nothing is selected, and ButtonOK_Click
            ' then leaves Activity_Type unchanged.
            For Each item As UIComboBoxItem In cboActivityType.Items
                If item.Value = ButtonActivityGallanex.Activity_Type Then
                    cboActivityType.SelectedItem = item
                    Exit For
                End If
            Next


            ' Handles anchors that PopulateDropDowns did not preselect, such as the fixed
            ' "Tomorrow" entry.
            If cboAnchorField.SelectedItem Is Nothing Then
                For Each AnchorField As UIComboBoxItem In cboAnchorField.Items
                    If AnchorField.Value = ButtonActivityGallanex.Activity_AnchorField Then
                        cboAnchorField.SelectedItem = AnchorField
                        Exit For
                    End If
                Next
            End If

            ' If the stored offset cannot be converted to an integer, the exception skips every
            ' assignment below.
            numDayOffset.Value = Convert.ToInt32(ButtonActivityGallanex.Activity_AnchorOffset)
            ' Index 0 is chosen only for the exact text "Calendar Days". Any other value,
            ' including an empty one, selects index 1.
            cboOffsetType.SelectedIndex = IIf(ButtonActivityGallanex.Activity_AnchorOffsetType = "Calendar Days", 0, 1)
            cboTime.Text = ButtonActivityGallanex.Activity_AnchorTime
            numMinutes.Value = Convert.ToInt32(ButtonActivityGallanex.Activity_AnchorMinutes)
            cboRegarding.Text = ButtonActivityGallanex.Activity_Regarding
            ' Assigning Checked raises chkExtend_CheckedChanged when the value changes, which sets
            ' pnlExtend's enabled state. chkUseUser likewise enables or disables cboUsers.
            ' cboTime.Text is set above, so loading a button stored with Timeless and Edit on
            ' shows the Timeless message.
            chkExtend.Checked = ButtonActivityGallanex.Activity_Extended
            chkEdit.Checked = ButtonActivityGallanex.Activity_Edit
            chkUseUser.Checked = ButtonActivityGallanex.Activity_UseUser

            ' If no user matches the stored value, the first-user default from PopulateDropDowns
            ' remains selected.
            For Each myItem As Janus.Windows.EditControls.UIComboBoxItem In cboUsers.Items
                If myItem.Value = ButtonActivityGallanex.Activity_User Then
                    cboUsers.SelectedItem = myItem
                    Exit For
                End If
            Next

        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Writes every control back to the button. An offset type must be selected, because
    ''' SelectedItem.Value is read from it without a null check.
    ''' </summary>
    Private Sub ButtonOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOK.Click
        Try

            ' Reverses the mapping in UpdateUI: an empty caption is stored as "_blank".
            ButtonActivityGallanex.ButtonText = IIf(txtButtonText.Text = "", "_blank", txtButtonText.Text)
            ' With no type selected, the button keeps its previous Activity_Type.
            If Not cboActivityType.SelectedItem Is Nothing Then
                ButtonActivityGallanex.Activity_Type = cboActivityType.SelectedItem.Value
            End If
            ' Unlike the type, a missing anchor selection clears the stored anchor to
            ' String.Empty.
            If Not cboAnchorField.SelectedItem Is Nothing Then
                ButtonActivityGallanex.Activity_AnchorField = cboAnchorField.SelectedItem.Value
            Else
                ButtonActivityGallanex.Activity_AnchorField = String.Empty
            End If

            ButtonActivityGallanex.Activity_AnchorOffset = numDayOffset.Value.ToString
            ButtonActivityGallanex.Activity_AnchorMinutes = numMinutes.Value.ToString
            ButtonActivityGallanex.Activity_AnchorOffsetType = cboOffsetType.SelectedItem.Value
            ButtonActivityGallanex.Activity_AnchorTime = cboTime.Text
            ButtonActivityGallanex.Activity_Regarding = cboRegarding.Text
            ButtonActivityGallanex.Activity_Extended = chkExtend.Checked
            ButtonActivityGallanex.Activity_Edit = chkEdit.Checked
            ButtonActivityGallanex.Image = uiBtnDesign.ImageOptions.Image

            ' Stored as upper-case text, so a checked box becomes "TRUE" and an unchecked one
            ' becomes "FALSE".
            ButtonActivityGallanex.Activity_UseUser = chkUseUser.Checked.ToString.ToUpper

            ' With no selected value, an empty string is stored.
            ButtonActivityGallanex.Activity_User = IIf(cboUsers.SelectedValue = Nothing, "", cboUsers.SelectedValue)

        Catch ex As Exception
            ' Rethrown, so a failure partway leaves the properties assigned before it already
            ' changed on the button.
            Throw ex
        End Try
    End Sub

    Private Sub chkExtend_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkExtend.CheckedChanged
        ' The extended-settings panel is editable only while Extend is checked.
        pnlExtend.Enabled = (chkExtend.Checked = True)
    End Sub

    Private Sub uiBtnGetImage_Click(sender As Object, e As EventArgs) Handles btnImage.Click

        Try

            ' The file dialog opens in the plugin's icon folder under the application's startup
            ' directory.
            Dim readPath As String = Application.StartupPath & "\Plugins\Gallanex Computing\CustomViewIcons\"

            Dim ofd As New OpenFileDialog

            ofd.Filter = "Image Files(*.BMP;*.JPG;*.GIF;*.PNG)|*.BMP;*.JPG;*.GIF;*.PNG"

            ofd.InitialDirectory = readPath
            ofd.Title = "Impact Suite"
            If ofd.ShowDialog() = DialogResult.OK Then
                Using read As New System.IO.FileStream(ofd.FileName, System.IO.FileMode.Open, System.IO.FileAccess.Read)

                    ' Image.FromStream needs its stream open for the image's lifetime. Copying the
                    ' image into a new Bitmap before both Using blocks close lets the file be
                    ' released while the preview keeps a usable image.
                    Using img As Image = Image.FromStream(read)
                        uiBtnDesign.ImageOptions.Image = New Bitmap(img)
                    End Using

                End Using
            End If
        Catch ex As Exception
            ' If the file cannot be read or decoded, the error is logged and the preview keeps its
            ' previous image.
            LogError.Write(ex, "uiBtnGetImage_Click")
        End Try

    End Sub

    Private Sub IButton1_Click(sender As Object, e As EventArgs) Handles btnImageRemove.Click
        ' Clears only the preview; ButtonOK_Click then stores Nothing as the button's image.
        uiBtnDesign.ImageOptions.Image = Nothing
    End Sub

    Private Sub uiBtnDesign_Click(sender As Object, e As EventArgs) Handles uiBtnDesign.Click
        MessageBox.Show("Thank you!", "Impact", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    Private Sub cboActivityType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboActivityType.SelectedIndexChanged

    End Sub

    Private Sub cboUsers_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboUsers.SelectedIndexChanged

    End Sub

    Private Sub chkUseUser_CheckedChanged(sender As Object, e As EventArgs) Handles chkUseUser.CheckedChanged
        ' The user list can be used only while UseUser is checked.
        cboUsers.Enabled = chkUseUser.Checked
    End Sub

    Private Sub cboTime_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboTime.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Only warns when Edit is turned on while the time is Timeless; the check box stays checked.
    ''' Changing the time to Timeless afterwards does not trigger this warning.
    ''' </summary>
    Private Sub chkEdit_CheckedChanged(sender As Object, e As EventArgs) Handles chkEdit.CheckedChanged
        If cboTime.Text = "Timeless" Then
            If chkEdit.Checked Then
                MessageBox.Show("Timeless is only supported when 'Open Activity to Edit' is turned off.", "Impact", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        End If
    End Sub

    Private Sub txtButtonText_KeyUp(sender As Object, e As EventArgs)
    End Sub

End Class
