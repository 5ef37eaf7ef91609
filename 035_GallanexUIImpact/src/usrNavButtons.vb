' Builds and drives a navigation panel for the Act! host with three kinds of button: nine fixed
' buttons open built-in Act! views, fifteen custom slots open custom table views, and two more
' buttons open e-marketing and the app store. Each custom slot's label, target and icon come from
' per-database preference keys of the form database & ".CustomN.ViewKey" and
' ".CustomN.ViewDisplayName". A slot's Tag holds the view command URI that a click passes on to
' ImpactforACT. LoadPreferences refills the slots on construction, logon, logoff, options changes
' and after the Arrange dialog closes with OK, while RedrawIcons lays buttons out in three columns
' on each resize and relabels the custom slots. Every navigation click first greys all buttons,
' then switches the view, then marks the clicked button black and flat.
Imports Gallanex.Common.Classes
Imports Act.Framework
Imports Act.UI
Imports Act.Framework.CustomEntities
Imports Gallanex.Common.DocEngine
Imports Gallanex.Common.Views
Imports Gallanex.Common.Utilities


Public Class usrNavButtons

    ''' <summary>
    ''' Host whose logon and logoff events trigger reloads, and whose UI managers and ExecuteCommand
    ''' open the built-in views.
    ''' </summary>
    Private HostApplication As ActApplication
    ''' <summary>
    ''' Supplies IsLoggedOn, CurrentDatabase (the prefix of every custom-slot preference key) and
    ''' the workgroup path whose Gallanex\Toolkit folder holds the icon files.
    ''' </summary>
    Private HostFramework As ActFramework
    ''' <summary>
    ''' Preference store read for every label and slot; replaced by SetPreferences and written here
    ''' only when slot 1 or 2 receives its first-run default.
    ''' </summary>
    Private Preferences As Preferences_Impact
    ''' <summary>
    ''' Owner that shows and hides the Act! and custom view areas, keeps the nav bar selection in
    ''' step, lists available views for OpenArrange and opens the About form.
    ''' </summary>
    Private ImpactforACT As ImpactforACT

#Region " Initialization"

    Public Sub New(ByVal HostApplication As ActApplication, ByVal HostFramework As ActFramework, ByVal Preferences As Preferences_Impact, _
                    ByVal ImpactforACT As ImpactforACT)
        MyBase.New()

        InitializeComponent()

        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.Preferences = Preferences
        Me.ImpactforACT = ImpactforACT

        AddHandler HostApplication.AfterLogon, AddressOf HostApplication_AfterLogon
        AddHandler HostApplication.AfterLogoff, AddressOf HostApplication_AfterLogoff
        ' Reloads the slots whenever usrViewGeneric raises EventAfterOptions, so edited slot
        ' preferences show without a new logon.
        AddHandler usrViewGeneric.EventAfterOptions, AddressOf EventAfterOptions

        ' Runs last because LoadPreferences reads HostFramework and Preferences, which must
        ' already be stored; when not logged on it only resets the custom slots.
        LoadPreferences()

    End Sub


#End Region
    ''' <summary>
    ''' Logon reloads the slots for the newly opened database; logoff takes the reset branch
    ''' whenever IsLoggedOn then reports False.
    ''' </summary>
    Private Sub HostApplication_AfterLogon()
        LoadPreferences()
    End Sub
    Private Sub HostApplication_AfterLogoff()
        LoadPreferences()
    End Sub

    ''' <summary>
    ''' Swaps the store without refreshing, so labels and Tags keep the old values until
    ''' LoadPreferences runs; the next resize already relabels custom slots from the new store
    ''' through SetButtonTextCustom.
    ''' </summary>
    Friend Sub SetPreferences(ByVal Preferences As Preferences_Impact)
        Me.Preferences = Preferences
    End Sub

    Private Sub EventAfterOptions(ByVal sender As Object, ByVal e As CustomEntityItemEventArgs)
        LoadPreferences()
    End Sub

    ''' <summary>
    ''' Refreshes every button from the current state. When logged on, the nine Act! buttons get
    ''' labels and icons and the fifteen custom slots are set from preferences. When logged off, the
    ''' custom slots fall back to ResetButton's defaults. An exception is logged and leaves the
    ''' buttons partly updated.
    ''' </summary>
    Friend Sub LoadPreferences()
        Try
            If Me.HostFramework.IsLoggedOn Then
                UpdateACTViewButtons()
                ' With HideUnused set to "TRUE" every custom slot starts hidden and only the slots
                ' LoadPreferenceForButton configures become visible again. Otherwise slots 1 to 6
                ' are shown, and slots 7 to 15 keep their current visibility until a configured
                ' view shows them. For example, with HideUnused on, an unconfigured slot 3 stays
                ' hidden, but slots 1 and 2 reappear because empty keys there receive the Notes
                ' and Histories defaults.
                If Preferences.GetValue(HostFramework.CurrentDatabase & ".Custom.HideUnused") = "TRUE" Then
                    Me.btnImageCustom1.Visible = False
                    Me.btnImageCustom2.Visible = False
                    Me.btnImageCustom3.Visible = False
                    Me.btnImageCustom4.Visible = False
                    Me.btnImageCustom5.Visible = False
                    Me.btnImageCustom6.Visible = False
                    Me.btnImageCustom7.Visible = False
                    Me.btnImageCustom8.Visible = False
                    Me.btnImageCustom9.Visible = False
                    Me.btnImageCustom10.Visible = False
                    Me.btnImageCustom11.Visible = False
                    Me.btnImageCustom12.Visible = False
                    Me.btnImageCustom13.Visible = False
                    Me.btnImageCustom14.Visible = False
                    Me.btnImageCustom15.Visible = False
                Else
                    Me.btnImageCustom1.Visible = True
                    Me.btnImageCustom2.Visible = True
                    Me.btnImageCustom3.Visible = True
                    Me.btnImageCustom4.Visible = True
                    Me.btnImageCustom5.Visible = True
                    Me.btnImageCustom6.Visible = True
                End If
                ' Runs after the visibility pass, so a configured slot's Visible = True wins over
                ' the hiding above.
                LoadPreferenceForButton(Me.btnImageCustom1, 1)
                LoadPreferenceForButton(Me.btnImageCustom2, 2)
                LoadPreferenceForButton(Me.btnImageCustom3, 3)
                LoadPreferenceForButton(Me.btnImageCustom4, 4)
                LoadPreferenceForButton(Me.btnImageCustom5, 5)
                LoadPreferenceForButton(Me.btnImageCustom6, 6)
                LoadPreferenceForButton(Me.btnImageCustom7, 7)
                LoadPreferenceForButton(Me.btnImageCustom8, 8)
                LoadPreferenceForButton(Me.btnImageCustom9, 9)
                LoadPreferenceForButton(Me.btnImageCustom10, 10)
                LoadPreferenceForButton(Me.btnImageCustom11, 11)
                LoadPreferenceForButton(Me.btnImageCustom12, 12)
                LoadPreferenceForButton(Me.btnImageCustom13, 13)
                LoadPreferenceForButton(Me.btnImageCustom14, 14)
                LoadPreferenceForButton(Me.btnImageCustom15, 15)
            Else
                ' When logged off there is no database to build keys from, so each slot gets its
                ' placeholder label and an empty Tag.
                ResetButton(Me.btnImageCustom1, 1)
                ResetButton(Me.btnImageCustom2, 2)
                ResetButton(Me.btnImageCustom3, 3)
                ResetButton(Me.btnImageCustom4, 4)
                ResetButton(Me.btnImageCustom5, 5)
                ResetButton(Me.btnImageCustom6, 6)
                ResetButton(Me.btnImageCustom7, 7)
                ResetButton(Me.btnImageCustom8, 8)
                ResetButton(Me.btnImageCustom9, 9)
                ResetButton(Me.btnImageCustom10, 10)
                ResetButton(Me.btnImageCustom11, 11)
                ResetButton(Me.btnImageCustom12, 12)
                ResetButton(Me.btnImageCustom13, 13)
                ResetButton(Me.btnImageCustom14, 14)
                ResetButton(Me.btnImageCustom15, 15)
            End If
        Catch ex As Exception
            LogError.Write(ex, "usrNavButtons:LoadPreferences")
        End Try
    End Sub

    ''' <summary>
    ''' Restores the logged-off look of a slot: label "CustomN", an empty Tag so a click opens the
    ''' Arrange dialog, and visible only for positions 1 to 6. For example, position 7 gives a
    ''' hidden "Custom7". The image is left as it was.
    ''' </summary>
    Private Sub ResetButton(ByVal btn As DevExpress.XtraEditors.DropDownButton, ByVal position As Integer)
        Try
            btn.Text = "Custom" & position.ToString
            btn.Tag = String.Empty
            If position < 7 Then
                btn.Visible = True
            Else
                btn.Visible = False
            End If
        Catch ex As Exception
            LogError.Write(ex, "usrNavButtons:ResetButton")
        End Try
    End Sub

    Private Sub SavePreferences()
        Try

        Catch ex As Exception
            LogError.Write(ex, "usrNavButtons:SavePreferences")
        End Try
    End Sub


    ''' <summary>
    ''' Sets one custom slot's label, Tag and icon from its two preference keys for the current
    ''' database. An empty key at position 1 or 2 is treated as a first run: the Notes or Histories
    ''' view is written back to preferences and its icon file is seeded, so later calls take the
    ''' configured branch. An empty key at any other position, and the "(none)" key at any position,
    ''' leave a placeholder slot.
    ''' </summary>
    Private Sub LoadPreferenceForButton(ByVal btn As DevExpress.XtraEditors.DropDownButton, ByVal position As Integer)
        Dim dsGridDataViewKey As String
        Dim dsGridDataDisplayName As String

        Try
            ' Keys are built as database & ".Custom" & position & suffix. For position 4, when
            ' CurrentDatabase renders as Sales, they read "Sales.Custom4.ViewKey" and
            ' "Sales.Custom4.ViewDisplayName".
            dsGridDataViewKey = Preferences.GetValue(HostFramework.CurrentDatabase & ".Custom" & position.ToString & ".ViewKey")
            dsGridDataDisplayName = Preferences.GetValue(HostFramework.CurrentDatabase & ".Custom" & position.ToString & ".ViewDisplayName")
            If dsGridDataViewKey = String.Empty Then
                ' Here the label is the key itself, and the Tag is built from its upper-case form,
                ' ending in "iCustomView_NOTES".
                If position = 1 Then
                    dsGridDataViewKey = "Notes"
                    btn.Text = dsGridDataViewKey
                    btn.Tag = "act-ui://com.act/application/menu/view/" & "Gallanex.UI.iCustomView_" & dsGridDataViewKey.ToUpper
                    btn.Visible = True
                    ' Writing both keys back means the next load finds "Notes" and takes the
                    ' configured branch, where the descriptor's DisplayName or the stored name
                    ' sets the label.
                    Preferences.SetValue(HostFramework.CurrentDatabase & ".Custom" & position.ToString & ".ViewKey", "Notes")
                    Preferences.SetValue(HostFramework.CurrentDatabase & ".Custom" & position.ToString & ".ViewDisplayName", "Notes")
                    ' The icon is written into the workgroup's Gallanex\Toolkit folder only when
                    ' the file is missing, so an icon already placed there is kept.
                    If Not System.IO.Directory.Exists(Me.HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Gallanex\Toolkit\") Then
                        System.IO.Directory.CreateDirectory(Me.HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Gallanex\Toolkit\")
                    End If
                    If Not System.IO.File.Exists(Me.HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Gallanex\Toolkit\Notes.JPG") Then
                        Images.GetEmbeddedBitmapTransparent("Nav_Notes.png").Save(Me.HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Gallanex\Toolkit\Notes.JPG")
                    End If
                ElseIf position = 2 Then
                    ' Same first-run default as slot 1, but with the Histories view and the
                    ' Nav_History icon.
                    dsGridDataViewKey = "Histories"
                    btn.Text = dsGridDataViewKey
                    btn.Tag = "act-ui://com.act/application/menu/view/" & "Gallanex.UI.iCustomView_" & dsGridDataViewKey.ToUpper
                    btn.Visible = True
                    Preferences.SetValue(HostFramework.CurrentDatabase & ".Custom" & position.ToString & ".ViewKey", "Histories")
                    Preferences.SetValue(HostFramework.CurrentDatabase & ".Custom" & position.ToString & ".ViewDisplayName", "Histories")
                    If Not System.IO.Directory.Exists(Me.HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Gallanex\Toolkit\") Then
                        System.IO.Directory.CreateDirectory(Me.HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Gallanex\Toolkit\")
                    End If
                    If Not System.IO.File.Exists(Me.HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Gallanex\Toolkit\Histories.JPG") Then
                        Images.GetEmbeddedBitmapTransparent("Nav_History.png").Save(Me.HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Gallanex\Toolkit\Histories.jpg")
                    End If
                Else
                    ' Positions 3 to 15 with no key get only the placeholder; Visible is left as
                    ' LoadPreferences set it.
                    btn.Text = "Custom" & position.ToString
                    btn.Tag = String.Empty
                End If
            ElseIf dsGridDataViewKey = "(none)" Then
                ' An explicit "(none)" key marks a slot cleared on purpose. It looks like an empty
                ' slot, but the Notes and Histories defaults are not re-applied at positions 1 and
                ' 2.
                btn.Text = "Custom" & position.ToString
                btn.Tag = String.Empty
            Else
                ' The stored display name is only a fallback: when GetCustomEntityDescriptor finds
                ' an entity for the key, its DisplayName replaces the stored name.
                btn.Text = dsGridDataDisplayName
                Dim EntityDescriptor As CustomEntityDescriptor = Nothing
                EntityDescriptor = CustomSubEntity.GetCustomEntityDescriptor(Me.HostFramework, dsGridDataViewKey)
                If Not EntityDescriptor Is Nothing Then
                    btn.Text = EntityDescriptor.DisplayName
                End If
                ' The Tag is the view command URI built from the upper-cased key; for example, key
                ' "Projects" gives ".../view/Gallanex.UI.iCustomView_PROJECTS". The click handler
                ' later splits it at the first underscore.
                btn.Tag = "act-ui://com.act/application/menu/view/" & "Gallanex.UI.iCustomView_" & dsGridDataViewKey.ToUpper
                btn.Visible = True
            End If
            Try
                ' The embedded bitmap is the fallback, and a workgroup file named after the
                ' upper-cased key replaces it. Key "Notes" looks for "Gallanex\Toolkit\NOTES.jpg",
                ' which matches the Notes.JPG written above because Windows file names ignore
                ' case.
                btn.Image = Images.GetEmbeddedBitmapTransparent("NavBarCustomTable32.bmp")
                ' Any failure reading the workgroup file is swallowed, so the embedded bitmap set
                ' above stays. Placeholder slots also look up a file from their raw key, such as
                ' "(NONE).jpg" or ".jpg", and keep the embedded bitmap unless such a file exists.
                Try
                    Dim imgfile As String = Me.HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Gallanex\Toolkit\" & dsGridDataViewKey.ToUpper & ".jpg"
                    If System.IO.File.Exists(imgfile) Then
                        Using stream As New IO.FileStream(imgfile, IO.FileMode.Open, IO.FileAccess.Read)
                            Using img As System.Drawing.Image = System.Drawing.Image.FromStream(stream)
                                ' The loaded image is copied into a new Bitmap, so the Using
                                ' blocks can close the stream and the file while the button keeps
                                ' a usable image.
                                btn.Image = New System.Drawing.Bitmap(img)
                            End Using
                        End Using

                    End If
                Catch exImage As Exception

                End Try
            Catch exImage As Exception
                ' Reached only when the embedded bitmap itself fails to load, since errors from
                ' the workgroup file are caught inside.
                LogError.Write(exImage, "LoadPreferenceForButton:updateImage")
            End Try

        Catch ex As Exception
            LogError.Write(ex, "usrNavButtons:LoadPreferenceForButton")
        End Try
    End Sub

    Private Sub SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.SizeChanged
        RedrawIcons(sender, e)
    End Sub

    ''' <summary>
    ''' Lets other code force a relayout; it passes Me so that the casts of sender in RedrawIcons
    ''' succeed.
    ''' </summary>
    Friend Sub RedrawIcons()
        RedrawIcons(Me, Nothing)
    End Sub
    ''' <summary>
    ''' Places all buttons in a three-column grid sized from Panel1's width, then relabels the
    ''' custom slots from preferences. Any exception is swallowed, leaving the earlier layout in
    ''' place.
    ''' </summary>
    Private Sub RedrawIcons(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.SizeChanged
        Dim iHeight, iWidth, iWidthColumn As Integer
        Try

            iWidthColumn = CType(sender, usrNavButtons).Width / 3.25
            iHeight = CType(sender, usrNavButtons).Width / 3.25
            ' Column width is Panel1's width divided by 3.25, stored as an Integer. A 260-pixel
            ' panel gives 80, so the columns start at 1, 81 and 162 with widths 80, 81 and 79,
            ' ending at 81, 162 and 241 and leaving 19 pixels spare on the right.
            iWidthColumn = CDbl(Me.Panel1.Bounds.Width) / 3.25
            iHeight = CDbl(Me.Panel1.Bounds.Width) / 3.25
            '1 - 11
            SetButtonLocation(Me.btnImage1, 0, iHeight, iWidthColumn)
            SetButtonLocation(Me.btnImage2, 1, iHeight, iWidthColumn)
            SetButtonLocation(Me.btnImage3, 2, iHeight, iWidthColumn)
            ' The Act! buttons fill rows of three in column order 0, 1, 2; only Left and Width
            ' change, so each button keeps its Top.
            SetButtonLocation(Me.btnImage4, 0, iHeight, iWidthColumn)
            SetButtonLocation(Me.btnImage5, 1, iHeight, iWidthColumn)
            SetButtonLocation(Me.btnImage6, 2, iHeight, iWidthColumn)
            SetButtonLocation(Me.btnImage7, 0, iHeight, iWidthColumn)
            SetButtonLocation(Me.btnImage8, 1, iHeight, iWidthColumn)
            SetButtonLocation(Me.btnImage9, 2, iHeight, iWidthColumn)
            SetButtonTextACTVIew(Me.btnImage1, 1)
            SetButtonTextACTVIew(Me.btnImage2, 2)
            SetButtonTextACTVIew(Me.btnImage3, 3)
            SetButtonTextACTVIew(Me.btnImage4, 4)
            SetButtonTextACTVIew(Me.btnImage5, 5)
            SetButtonTextACTVIew(Me.btnImage6, 6)
            SetButtonTextACTVIew(Me.btnImage7, 7)
            SetButtonTextACTVIew(Me.btnImage8, 8)
            SetButtonTextACTVIew(Me.btnImage9, 9)
            ' Custom slots use the same three columns, in five rows of three for slots 1 to 15.
            ' Hidden slots are placed too, so they sit correctly once shown.
            SetButtonLocation(Me.btnImageCustom1, 0, iHeight, iWidthColumn)
            SetButtonLocation(Me.btnImageCustom2, 1, iHeight, iWidthColumn)
            SetButtonLocation(Me.btnImageCustom3, 2, iHeight, iWidthColumn)
            SetButtonLocation(Me.btnImageCustom4, 0, iHeight, iWidthColumn)
            SetButtonLocation(Me.btnImageCustom5, 1, iHeight, iWidthColumn)
            SetButtonLocation(Me.btnImageCustom6, 2, iHeight, iWidthColumn)
            SetButtonLocation(Me.btnImageCustom7, 0, iHeight, iWidthColumn)
            SetButtonLocation(Me.btnImageCustom8, 1, iHeight, iWidthColumn)
            SetButtonLocation(Me.btnImageCustom9, 2, iHeight, iWidthColumn)
            SetButtonLocation(Me.btnImageCustom10, 0, iHeight, iWidthColumn)
            SetButtonLocation(Me.btnImageCustom11, 1, iHeight, iWidthColumn)
            SetButtonLocation(Me.btnImageCustom12, 2, iHeight, iWidthColumn)
            SetButtonLocation(Me.btnImageCustom13, 0, iHeight, iWidthColumn)
            SetButtonLocation(Me.btnImageCustom14, 1, iHeight, iWidthColumn)
            SetButtonLocation(Me.btnImageCustom15, 2, iHeight, iWidthColumn)

            ' Relabelling needs a logon because the keys are built from CurrentDatabase; when
            ' logged off, the labels stay as ResetButton left them.
            If Not Preferences Is Nothing And HostFramework.IsLoggedOn Then
                SetButtonTextCustom(Me.btnImageCustom1, 1)
                SetButtonTextCustom(Me.btnImageCustom2, 2)
                SetButtonTextCustom(Me.btnImageCustom3, 3)
                SetButtonTextCustom(Me.btnImageCustom4, 4)
                SetButtonTextCustom(Me.btnImageCustom5, 5)
                SetButtonTextCustom(Me.btnImageCustom6, 6)
                SetButtonTextCustom(Me.btnImageCustom7, 7)
                SetButtonTextCustom(Me.btnImageCustom8, 8)
                SetButtonTextCustom(Me.btnImageCustom9, 9)
                SetButtonTextCustom(Me.btnImageCustom10, 10)
                SetButtonTextCustom(Me.btnImageCustom11, 11)
                SetButtonTextCustom(Me.btnImageCustom12, 12)
                SetButtonTextCustom(Me.btnImageCustom13, 13)
                SetButtonTextCustom(Me.btnImageCustom14, 14)
                SetButtonTextCustom(Me.btnImageCustom15, 15)
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub SetButtonTextACTVIew(ByVal btn As DevExpress.XtraEditors.DropDownButton, ByVal position As Integer)
        Dim ButtonText As String
        Try
            ButtonText = String.Empty
            Select Case position
                Case 1
                    ButtonText = "Contact"
                Case 2
                    ButtonText = "Company"
                Case 3
                    ButtonText = "Group"
                Case 4
                    ButtonText = "Opportunity"
                Case 5
                    ButtonText = "Calendar"
                Case 6
                    ButtonText = "Task"
                Case 7
                    ButtonText = "Dashboard"
                Case 8
                    ButtonText = "Reports"
                Case 9
                    ButtonText = "Search"
                Case Else

            End Select
        Catch ex As Exception
            LogError.Write(ex, "SetButtonTextACTVIew")
        End Try
    End Sub

    ''' <summary>
    ''' Relabels a custom slot from stored preferences on every resize. A configured slot takes the
    ''' entity descriptor DisplayName when one is found, as LoadPreferenceForButton shows, and
    ''' otherwise the stored display name. A "(none)" key takes the default "CustomN" label.
    ''' </summary>
    Private Sub SetButtonTextCustom(ByVal btn As DevExpress.XtraEditors.DropDownButton, ByVal position As Integer)
        Dim dsGridDataViewKey As String
        Dim dsGridDataDisplayName As String
        Try
            ' Reads the same keys as LoadPreferenceForButton but only sets Text, plus Tag in the
            ' placeholder case. It never writes the Notes or Histories defaults, changes Visible
            ' or loads images.
            dsGridDataViewKey = Preferences.GetValue(HostFramework.CurrentDatabase & ".Custom" & position.ToString & ".ViewKey")
            dsGridDataDisplayName = Preferences.GetValue(HostFramework.CurrentDatabase & ".Custom" & position.ToString & ".ViewDisplayName")

            ' An empty or "(none)" key also clears Tag, so a click on that slot opens the Arrange dialog.
            If dsGridDataViewKey = String.Empty OrElse dsGridDataViewKey = "(none)" Then
                btn.Text = "Custom" & position.ToString
                btn.Tag = String.Empty
            Else
                btn.Text = dsGridDataDisplayName
                Dim EntityDescriptor As CustomEntityDescriptor = CustomSubEntity.GetCustomEntityDescriptor(Me.HostFramework, dsGridDataViewKey)
                If Not EntityDescriptor Is Nothing Then
                    btn.Text = EntityDescriptor.DisplayName
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "SetButtonText")
        End Try
    End Sub


    Private Sub SetCustomButtonLocation(ByVal btn As DevExpress.XtraEditors.DropDownButton, ByVal col As Integer, ByVal iWidth As Integer, ByVal iWidthColumn As Integer, ByVal ViewKey As String)
        SetButtonLocation(btn, col, iWidth, iWidthColumn)
    End Sub

    ''' <summary>
    ''' Sets only the horizontal position for one of three columns, using iWidth as the button width
    ''' and iWidthColumn as the column step. Column 1 is one pixel wider and column 2 one pixel
    ''' narrower than column 0, so with 80 and 80 the buttons span 1 to 81, 81 to 162 and 162 to
    ''' 241. A col outside 0 to 2 leaves the button unchanged.
    ''' </summary>
    Private Sub SetButtonLocation(ByVal btn As DevExpress.XtraEditors.DropDownButton, ByVal col As Integer, ByVal iWidth As Integer, ByVal iWidthColumn As Integer)

        Select Case col
            Case 0
                btn.Left = 1
                btn.Width = iWidth
            Case 1
                btn.Left = iWidthColumn + 1
                btn.Width = iWidth + 1
            Case 2
                btn.Left = iWidthColumn + iWidthColumn + 2
                btn.Width = iWidth - 1
        End Select

    End Sub

    Private Sub btnArrangeCustom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnArrangeCustom.Click
        OpenArrange()
    End Sub

    Private Sub btneMarketing_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btneMarketing.Click
        Try
            ' Passes only when My.Application.Info.Version is 16.1 or later. For example, 16.1
            ' and 17.0 pass; 16.0 and 15.2 do not.
            If My.Application.Info.Version >= New Version(16, 1) Then
                ' Same sequence as the Act! view buttons: grey all buttons, show the Act! view
                ' area, run the command, hide custom views, then sync the nav bar from
                ' CurrentViewName, which is read only after the command has been issued.
                SetAllGray()
                Me.Cursor = Cursors.WaitCursor
                Me.ImpactforACT.ShowViewACT()
                HostApplication.ExecuteCommand("act-ui://com.act/application/menu/view/engage")
                Me.ImpactforACT.HideAllViewCustom()
                Me.ImpactforACT.NavBarGallanex.ChangeSelectedTableIndex(HostApplication.CurrentViewName)
                Me.Cursor = Cursors.Default
                SetForeColorBlack(sender)
            Else
                MessageBox.Show("Act! e-marketing requires act! 16.1 or better.", "Impact", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            End If
        Catch ex As Exception
            LogError.Write(ex, "btneMarketing_Click")
        End Try
    End Sub

    Private Sub btneStore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btneStore.Click
        Try
            ' Same version gate as e-marketing. Below 16.1 only a message is shown, and the button
            ' highlight does not change.
            If My.Application.Info.Version >= New Version(16, 1) Then
                SetAllGray()
                Me.Cursor = Cursors.WaitCursor
                Me.ImpactforACT.ShowViewACT()
                HostApplication.ExecuteCommand("act-ui://com.act/application/menu/view/appstore")
                Me.ImpactforACT.HideAllViewCustom()
                Me.ImpactforACT.NavBarGallanex.ChangeSelectedTableIndex(HostApplication.CurrentViewName)
                Me.Cursor = Cursors.Default
                SetForeColorBlack(sender)
            Else
                MessageBox.Show("Act! e-store requires act! 16.1 or better.", "Impact", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            End If
        Catch ex As Exception
            LogError.Write(ex, "btneMarketing_Click")
        End Try
    End Sub


    ''' <summary>
    ''' Opens the Arrange dialog only when at least one available view is a custom table. With none,
    ''' it offers to open the About form on its Custom tab, with No as the default answer.
    ''' </summary>
    Private Sub OpenArrange()
        Dim AllCustomViews As Integer
        Try
            ' Moves focus to the panel before any dialog opens, so the clicked button does not
            ' keep focus.
            pnlNavigation.Focus()
            AllCustomViews = 0
            ' Counts every row rather than stopping at the first match; only zero versus non-zero
            ' matters below.
            For Each aView As ModuleOptions.AvailViewsRow In Me.ImpactforACT.AvailViewsDataTable.Rows
                If aView.ViewIsCustomTable Then
                    AllCustomViews += 1
                End If
            Next
            If AllCustomViews = 0 Then
                If MessageBox.Show("There are not custom views installed in this database." & vbCr & vbCr & "Install one from a template?", "Impact", _
                    MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                    Me.ImpactforACT.OpenAbout(frmAboutImpact.TabPageIndex.Custom)
                End If
            Else
                ' On OK the dialog's changes are reloaded and the layout is rerun through
                ' SizeChanged; any other result leaves the panel as it was. Dispose is called
                ' because a form shown with ShowDialog is not disposed when it closes.
                With New frmNavButtonsArrange(Me.HostApplication, Me.HostFramework, Me.Preferences, Me.ImpactforACT)
                    If .ShowDialog = Windows.Forms.DialogResult.OK Then
                        LoadPreferences()
                        SizeChanged(Me, Nothing)
                    End If
                    .Dispose()
                End With
            End If
        Catch ex As Exception
            LogError.Write(ex, "OpenArrange")
        End Try
    End Sub


    Private Sub btnAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAbout.Click
        pnlNavigation.Focus()
        Me.ImpactforACT.OpenAbout(frmAboutImpact.TabPageIndex.NavButtonsTab)
    End Sub

    ''' <summary>
    ''' Every Act! view button follows the same order. SetAllGray clears the previous highlight,
    ''' ShowViewACT brings the Act! view area forward, the host opens the view, custom views are
    ''' hidden, the nav bar is resynchronised from CurrentViewName, and SetForeColorBlack highlights
    ''' the clicked button.
    ''' </summary>
    Private Sub btnImage1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImage1.Click
        Call SetAllGray()
        Me.Cursor = Cursors.WaitCursor
        Me.ImpactforACT.ShowViewACT()
        HostApplication.UIContactManager.SetFocus()
        Me.ImpactforACT.HideAllViewCustom()
        Me.ImpactforACT.NavBarGallanex.ChangeSelectedTableIndex(HostApplication.CurrentViewName)
        Me.Cursor = Cursors.Default
        Call SetForeColorBlack(sender)
    End Sub
    Private Sub btnImage2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImage2.Click
        Call SetAllGray()
        Me.Cursor = Cursors.WaitCursor
        Me.ImpactforACT.ShowViewACT()
        HostApplication.UICompanyManager.ShowDetailView()
        Me.ImpactforACT.HideAllViewCustom()
        Me.ImpactforACT.NavBarGallanex.ChangeSelectedTableIndex(HostApplication.CurrentViewName)
        Me.Cursor = Cursors.Default
        Call SetForeColorBlack(sender)
    End Sub
    Private Sub btnImage3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImage3.Click
        Call SetAllGray()
        Me.Cursor = Cursors.WaitCursor
        Me.ImpactforACT.ShowViewACT()
        HostApplication.UIGroupManager.ShowDetailView()
        Me.ImpactforACT.HideAllViewCustom()
        Me.ImpactforACT.NavBarGallanex.ChangeSelectedTableIndex(HostApplication.CurrentViewName)
        Me.Cursor = Cursors.Default
        Call SetForeColorBlack(sender)
    End Sub
    Private Sub btnImage4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImage4.Click
        Call SetAllGray()
        Me.Cursor = Cursors.WaitCursor
        Me.ImpactforACT.ShowViewACT()
        HostApplication.UIOpportunityManager.ShowDetailView()
        Me.ImpactforACT.HideAllViewCustom()
        Me.ImpactforACT.NavBarGallanex.ChangeSelectedTableIndex(HostApplication.CurrentViewName)
        Me.Cursor = Cursors.Default
        Call SetForeColorBlack(sender)
    End Sub
    Private Sub btnImage5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImage5.Click
        Call SetAllGray()
        Me.Cursor = Cursors.WaitCursor
        Me.ImpactforACT.ShowViewACT()
        HostApplication.UIActivityManager.ShowCalendar("")
        Me.ImpactforACT.HideAllViewCustom()
        Me.ImpactforACT.NavBarGallanex.ChangeSelectedTableIndex(HostApplication.CurrentViewName)
        Me.Cursor = Cursors.Default
        Call SetForeColorBlack(sender)
    End Sub
    Private Sub btnImage6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImage6.Click
        Call SetAllGray()
        Me.Cursor = Cursors.WaitCursor
        Me.ImpactforACT.ShowViewACT()
        HostApplication.UIActivityManager.DefaultView()
        Me.ImpactforACT.HideAllViewCustom()
        Me.ImpactforACT.NavBarGallanex.ChangeSelectedTableIndex(HostApplication.CurrentViewName)
        Me.Cursor = Cursors.Default
        Call SetForeColorBlack(sender)
    End Sub
    Private Sub btnImage7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImage7.Click
        Call SetAllGray()
        Me.Cursor = Cursors.WaitCursor
        Me.ImpactforACT.ShowViewACT()
        HostApplication.UIDashboardManager.ShowDashboardView()
        Me.ImpactforACT.HideAllViewCustom()
        Me.ImpactforACT.NavBarGallanex.ChangeSelectedTableIndex(HostApplication.CurrentViewName)
        Me.Cursor = Cursors.Default
        Call SetForeColorBlack(sender)
    End Sub
    Private Sub btnImage8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImage8.Click
        Call SetAllGray()
        Me.Cursor = Cursors.WaitCursor
        Me.ImpactforACT.ShowViewACT()
        ' The report manager and its ShowView method are resolved by name at run time through
        ' CallByName. The call is late bound, so a missing member raises an exception when the
        ' button is clicked rather than at build time.
        Dim reportManager As Object = CallByName(HostApplication, "UIReportManager", CallType.Get)
        CallByName(reportManager, "ShowView", CallType.Method)
        Me.ImpactforACT.HideAllViewCustom()
        Me.ImpactforACT.NavBarGallanex.ChangeSelectedTableIndex(HostApplication.CurrentViewName)
        Me.Cursor = Cursors.Default
        Call SetForeColorBlack(sender)
    End Sub
    Private Sub btnImage9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImage9.Click
        Call SetAllGray()
        Me.Cursor = Cursors.WaitCursor
        Me.ImpactforACT.ShowViewACT()
        ' Search has no UI manager call here and is opened by command URI, like e-marketing and
        ' the app store.
        HostApplication.ExecuteCommand("act-ui://com.act/application/menu/view/search")
        Me.ImpactforACT.HideAllViewCustom()
        Me.ImpactforACT.NavBarGallanex.ChangeSelectedTableIndex(HostApplication.CurrentViewName)
        Me.Cursor = Cursors.Default
        Call SetForeColorBlack(sender)
    End Sub

    Private Sub btnImageCustom1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImageCustom1.Click, btnImageCustom2.Click, btnImageCustom3.Click, btnImageCustom4.Click,
                btnImageCustom5.Click, btnImageCustom6.Click, btnImageCustom7.Click, btnImageCustom8.Click, btnImageCustom9.Click, btnImageCustom10.Click, btnImageCustom11.Click, btnImageCustom12.Click,
                btnImageCustom13.Click, btnImageCustom14.Click, btnImageCustom15.Click
        ' One handler serves all fifteen custom slots; sender identifies the slot that was
        ' clicked.
        Try
            Dim selectedButton As DevExpress.XtraEditors.DropDownButton = CType(sender, DevExpress.XtraEditors.DropDownButton)
            Call SetAllGray()
            Me.Cursor = Cursors.WaitCursor
            ' Under VB's loose comparison an empty-string Tag compares equal to Nothing.
            ' Placeholder slots, whose Tag is String.Empty, therefore open the Arrange dialog
            ' instead of a view.
            If selectedButton.Tag = Nothing Then
                OpenArrange()
            Else
                ' The view name is everything after the first underscore of the Tag; for
                ' ".../Gallanex.UI.iCustomView_PROJECTS" it is "PROJECTS". A key containing
                ' underscores, such as MY_TABLE, stays whole because the first underscore is the
                ' one after iCustomView.
                Me.ImpactforACT.ShowViewCustom(selectedButton.Tag, selectedButton.Tag.ToString.Substring(selectedButton.Tag.ToString.IndexOf("_") + 1))
            End If
            Me.Cursor = Cursors.Default
            Call SetForeColorBlack(selectedButton)
        Catch ex As Exception
            LogError.Write(ex, "btnImageCustom1_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Relabels and re-icons the nine Act! buttons. Each is identified by the view URI in its Tag,
    ''' not by its position.
    ''' </summary>
    Friend Sub UpdateACTViewButtons()
        UpdateACTViewButton(Me.btnImage1)
        UpdateACTViewButton(Me.btnImage2)
        UpdateACTViewButton(Me.btnImage3)
        UpdateACTViewButton(Me.btnImage4)
        UpdateACTViewButton(Me.btnImage5)
        UpdateACTViewButton(Me.btnImage6)
        UpdateACTViewButton(Me.btnImage7)
        UpdateACTViewButton(Me.btnImage8)
        UpdateACTViewButton(Me.btnImage9)
    End Sub
    Private Sub UpdateACTViewButton(ByVal btn As DevExpress.XtraEditors.DropDownButton)
        Dim DefaultImageKey As String
        Dim imgfile As String
        Try
            DefaultImageKey = String.Empty
            ' Matching is on the Tag URI; a Tag that matches no case leaves Text as it was and the
            ' image key empty.
            Select Case btn.Tag
                Case "act-ui://com.act/application/menu/view/contactdetail" : DefaultImageKey = "CONTACT"
                    ' Renamed labels use global preference keys such as ACT.Entity.Contact.Text,
                    ' without the per-database prefix of the custom slots, so one rename holds for
                    ' every database.
                    If Preferences.GetValue("RenameViewsSwitch") = "TRUE" Then
                        btn.Text = Preferences.GetValue("ACT.Entity.Contact.Text")
                    Else
                        btn.Text = "Contact"
                    End If
                Case "act-ui://com.act/application/menu/view/company" : DefaultImageKey = "COMPANY"
                    If Preferences.GetValue("RenameViewsSwitch") = "TRUE" Then
                        btn.Text = Preferences.GetValue("ACT.Entity.Company.Text")
                    Else
                        btn.Text = "Company"
                    End If
                Case "act-ui://com.act/application/menu/view/group" : DefaultImageKey = "GROUP"
                    If Preferences.GetValue("RenameViewsSwitch") = "TRUE" Then
                        btn.Text = Preferences.GetValue("ACT.Entity.Group.Text")
                    Else
                        btn.Text = "Group"
                    End If
                Case "act-ui://com.act/application/menu/view/opportunitylist" : DefaultImageKey = "OPPORTUNITY"
                    If Preferences.GetValue("RenameViewsSwitch") = "TRUE" Then
                        btn.Text = Preferences.GetValue("ACT.Entity.Opportunity.Text")
                    Else
                        btn.Text = "Opportunity"
                    End If
                Case "act-ui://com.act/application/menu/view/monthcalendar" : DefaultImageKey = "CALENDAR"
                    If Preferences.GetValue("RenameViewsSwitch") = "TRUE" Then
                        btn.Text = Preferences.GetValue("ACT.Entity.Calendar.Text")
                    Else
                        btn.Text = "Calendar"
                    End If
                Case "act-ui://com.act/application/menu/view/tasklist" : DefaultImageKey = "ACTIVITY"
                    If Preferences.GetValue("RenameViewsSwitch") = "TRUE" Then
                        btn.Text = Preferences.GetValue("ACT.Entity.Task.Text")
                    Else
                        btn.Text = "Task"
                    End If
                ' Dashboard, report and search set no image key, so their lookup becomes
                ' "\Gallanex\Toolkit\.jpg". Their current image is kept unless such a file exists.
                Case "act-ui://com.act/application/menu/view/dashboard"
                    If Preferences.GetValue("RenameViewsSwitch") = "TRUE" Then
                        btn.Text = Preferences.GetValue("ACT.Entity.Dashboard.Text")
                    Else
                        btn.Text = "Dashboard"
                    End If
                Case "act-ui://com.act/application/menu/view/reportlist"
                    If Preferences.GetValue("RenameViewsSwitch") = "TRUE" Then
                        btn.Text = Preferences.GetValue("ACT.Entity.Report.Text")
                    Else
                        btn.Text = "Report"
                    End If
                Case "act-ui://com.act/application/menu/view/search"
                    If Preferences.GetValue("RenameViewsSwitch") = "TRUE" Then
                        btn.Text = Preferences.GetValue("ACT.Entity.Search.Text")
                    Else
                        btn.Text = "Search"
                    End If
            End Select
            Try
                ' Unlike the custom slots, no embedded fallback is set here. A missing or
                ' unreadable file leaves the button's current image, and read errors are dropped
                ' by the empty Catch.
                imgfile = Me.HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Gallanex\Toolkit\" & DefaultImageKey.ToUpper & ".jpg"
                If System.IO.File.Exists(imgfile) Then
                    Using stream As New IO.FileStream(imgfile, IO.FileMode.Open, IO.FileAccess.Read)
                        Using img As System.Drawing.Image = System.Drawing.Image.FromStream(stream)
                            btn.Image = New System.Drawing.Bitmap(img)
                        End Using
                    End Using
                End If
            Catch exImage As Exception

            End Try
        Catch ex As Exception
            LogError.Write(ex, "LoadPreferenceForButton:updateImage")
        End Try
    End Sub

    ''' <summary>
    ''' Clears the highlight from all 24 navigation buttons and also resets the border style of the
    ''' e-store and e-marketing buttons, whose text colour is left alone; focus then moves to the
    ''' panel. It must run before SetForeColorBlack so that only the clicked button ends up
    ''' highlighted.
    ''' </summary>
    Private Sub SetAllGray()
        Me.btnImage1.ForeColor = Drawing.Color.DimGray
        Me.btnImage2.ForeColor = Drawing.Color.DimGray
        Me.btnImage3.ForeColor = Drawing.Color.DimGray
        Me.btnImage4.ForeColor = Drawing.Color.DimGray
        Me.btnImage5.ForeColor = Drawing.Color.DimGray
        Me.btnImage6.ForeColor = Drawing.Color.DimGray
        Me.btnImage7.ForeColor = Drawing.Color.DimGray
        Me.btnImage8.ForeColor = Drawing.Color.DimGray
        Me.btnImage9.ForeColor = Drawing.Color.DimGray
        Me.btnImageCustom1.ForeColor = Drawing.Color.DimGray
        Me.btnImageCustom2.ForeColor = Drawing.Color.DimGray
        Me.btnImageCustom3.ForeColor = Drawing.Color.DimGray
        Me.btnImageCustom4.ForeColor = Drawing.Color.DimGray
        Me.btnImageCustom5.ForeColor = Drawing.Color.DimGray
        Me.btnImageCustom6.ForeColor = Drawing.Color.DimGray
        Me.btnImageCustom7.ForeColor = Drawing.Color.DimGray
        Me.btnImageCustom8.ForeColor = Drawing.Color.DimGray
        Me.btnImageCustom9.ForeColor = Drawing.Color.DimGray
        Me.btnImageCustom10.ForeColor = Drawing.Color.DimGray
        Me.btnImageCustom11.ForeColor = Drawing.Color.DimGray
        Me.btnImageCustom12.ForeColor = Drawing.Color.DimGray
        Me.btnImageCustom13.ForeColor = Drawing.Color.DimGray
        Me.btnImageCustom14.ForeColor = Drawing.Color.DimGray
        Me.btnImageCustom15.ForeColor = Drawing.Color.DimGray
        Me.btnImage1.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.Default
        Me.btnImage2.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.Default
        Me.btnImage3.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.Default
        Me.btnImage4.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.Default
        Me.btnImage5.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.Default
        Me.btnImage6.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.Default
        Me.btnImage7.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.Default
        Me.btnImage8.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.Default
        Me.btnImage9.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.Default
        Me.btnImageCustom1.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.Default
        Me.btnImageCustom2.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.Default
        Me.btnImageCustom3.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.Default
        Me.btnImageCustom4.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.Default
        Me.btnImageCustom5.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.Default
        Me.btnImageCustom6.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.Default
        Me.btnImageCustom7.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.Default
        Me.btnImageCustom8.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.Default
        Me.btnImageCustom9.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.Default
        Me.btnImageCustom10.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.Default
        Me.btnImageCustom11.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.Default
        Me.btnImageCustom12.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.Default
        Me.btnImageCustom13.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.Default
        Me.btnImageCustom14.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.Default
        Me.btnImageCustom15.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.Default
        Me.btneStore.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.Default
        Me.btneMarketing.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.Default
        Me.pnlNavigation.Focus()
    End Sub
    ''' <summary>
    ''' Marks the active button with black text and a HotFlat border; SetAllGray undoes this on the
    ''' next click.
    ''' </summary>
    Private Sub SetForeColorBlack(ByVal btn As DevExpress.XtraEditors.DropDownButton)
        btn.ForeColor = Drawing.Color.Black
        btn.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
    End Sub


End Class
