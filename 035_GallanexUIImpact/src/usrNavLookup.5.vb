' Keeps a history of records the user has looked up (contacts, companies, groups and custom
' sub-entities) as rows in the first table of oDSLookups, and shows that data in two GridEX grids,
' Favorites and Previous. Each selection-change handler matches the current entity by ENTITYID. A
' match gets a fresh LookupDate and DisplayTime. Otherwise a new row is appended with colour -1
' and saved with SaveLookupXML, and the Previous grid is scrolled to its first row. The
' FormattingRow handlers turn each row's ColorInList and LookupType into a back colour and an
' icon. Toolbar commands act on whichever grid CurrentPanelName selects.
#Region " Imports "
Imports Act.Framework
Imports Act.Framework.Contacts
Imports Act.Framework.Companies
Imports Act.Framework.CustomEntities
Imports Act.Framework.MutableEntities


#End Region

Partial Public Class usrNavLookup
    Inherits System.Windows.Forms.UserControl

#Region " Declarations "

#End Region

#Region " Form Events "


#Region " Toolbar "
    ''' <summary>
    ''' Routes toolbar commands by key. Colour, column chooser and header commands act only on the
    ''' grid that matches CurrentPanelName. The Radius panel has no branch for them, so those
    ''' commands do nothing while it is active.
    ''' </summary>
    Private Sub UiCommandManager1_CommandClick(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles UiCommandManager1.CommandClick
        Dim oFrm As frmSelectColumns

        Select Case e.Command.Key
            Case Me.nuGrid_Color.Key
                ' On any panel other than Favorites or Previous no colour dialog opens.
                If CurrentPanelName = PanelName.Favorites Then
                    SetColor(Me.GridEX_Favorites)
                ElseIf CurrentPanelName = PanelName.Previous Then
                    SetColor(Me.GridEX_Previous)
                End If

            Case Me.mnuGrid_Add.Key 'favorites 
                Call AddContactToFavorites()

            Case Me.mnuGrid_Remove.Key 'favorites 
                Call ClearContact()

            Case Me.mnuGrid_RemoveAll.Key 'favorites 
                Call ClearContactALL()

            Case Me.mnuGrid_CustomizeColumns.Key 'favorites 


                ' A new chooser form is created for every click and disposed once its dialog
                ' closes. On the Radius panel it is created and disposed without being shown.
                oFrm = New frmSelectColumns

                '===========================================================
                Select Case CurrentPanelName
                    Case PanelName.Favorites
                        oFrm.ShowDialog(Me.GridEX_Favorites)

                    Case PanelName.Previous
                        oFrm.ShowDialog(Me.GridEX_Previous)

                    Case PanelName.Radius

                End Select
                oFrm.Dispose()
            Case Me.mnuGrid_ColumnHeaders.Key

                Select Case CurrentPanelName
                    Case PanelName.Radius

                    Case PanelName.Favorites
                        ' Flips between True and False. Any other InheritableBoolean value, such
                        ' as Default, falls to the Else branch and becomes True.
                        If Me.GridEX_Favorites.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.True Then
                            Me.GridEX_Favorites.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.False
                        Else
                            Me.GridEX_Favorites.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.True
                        End If
                    Case PanelName.Previous
                        If Me.GridEX_Previous.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.True Then
                            Me.GridEX_Previous.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.False
                        Else
                            Me.GridEX_Previous.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.True
                        End If

                End Select


        End Select
    End Sub
#End Region

    ''' <summary>
    ''' Runs as each row of the Previous grid is formatted. Only record rows are styled; group and
    ''' header rows pass through untouched.
    ''' </summary>
    Private Sub GridEX_Previous_FormattingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEX_Previous.FormattingRow
        Dim Format As Janus.Windows.GridEX.GridEXFormatStyle
        Dim sPath As String
        Dim fs As Object

        If e.Row.RowType = Janus.Windows.GridEX.RowType.Record Then
            Format = New Janus.Windows.GridEX.GridEXFormatStyle
            ' ColorInList stores an ARGB integer. The -1 written for new rows is 0xFFFFFFFF, which
            ' FromArgb reads as opaque white (A=255, R=255, G=255, B=255).
            Format.BackColor = Color.FromArgb(CInt(e.Row.Cells("ColorInList").Value))
            e.Row.RowStyle = Format
            ' The type is upper-cased before matching, so "Contact" and "CONTACT" both pick image
            ' 0. Images 0 to 3 of imgListGrid serve the four built-in types.
            Select Case CStr(e.Row.Cells("LookupType").Value).ToUpper
                Case "CONTACT"
                    e.Row.Cells("Icon").Image = imgListGrid.Images(0)

                Case "COMPANY"
                    e.Row.Cells("Icon").Image = imgListGrid.Images(1)

                Case "GROUP"
                    e.Row.Cells("Icon").Image = imgListGrid.Images(2)

                Case "OPPORTUNITY"
                    e.Row.Cells("Icon").Image = imgListGrid.Images(3)

                Case Else
                    Try
                        ' Custom types look for an upper-cased JPG named after the type in the
                        ' toolkit folder under the workgroup supplemental path. For example, type
                        ' "Project" looks for PROJECT.jpg.
                        sPath = HostFramework.SupplementalFileManager.Workgroup.Path.ToString + "\Gallanex\Toolkit\" + CStr(e.Row.Cells("LookupType").Value).ToUpper + ".jpg"
                        If System.IO.File.Exists(sPath) Then

                            ' FileShare.ReadWrite lets the image be read even while another
                            ' process has the file open for writing.
                            fs = New System.IO.FileStream(sPath, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.ReadWrite)
                            Try
                                e.Row.Cells("Icon").Image = Common.Utilities.Images.ConvertBitmap32toBitmap16(Bitmap.FromStream(fs))
                            Finally
                                ' fs is declared as Object, so it must be cast to IDisposable
                                ' before Dispose can be called.
                                If fs IsNot Nothing Then DirectCast(fs, IDisposable).Dispose()
                            End Try

                        End If
                    Catch ex As Exception
                        'We don't want to halt processing for a non-existent icon
                    End Try


            End Select

        End If


    End Sub

    ''' <summary>
    ''' The colour column's button opens the same colour picker as the toolbar colour command, for
    ''' the current Favorites row.
    ''' </summary>
    Private Sub GridEX_Favorites_ColumnButtonClick(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEX_Favorites.ColumnButtonClick
        SetColor(Me.GridEX_Favorites)
    End Sub

    ''' <summary>
    ''' Preloads a colour dialog with the current row's COLORINLIST. If the user confirms, it writes
    ''' the chosen ARGB value back into the bound DataRowView, persists the table and refetches the
    ''' grid so FormattingRow repaints the row. Any failure is logged under "SetColor".
    ''' </summary>
    Private Sub SetColor(ByVal mGrixEx As Janus.Windows.GridEX.GridEX)

        Try


            Dim sColor As New System.Windows.Forms.ColorDialog
            Try
                ' If there is no current row, or the value is DBNull, the cast throws and is
                ' ignored. The dialog then opens with its default colour.
                sColor.Color = Color.FromArgb(CInt(CType(mGrixEx.GetRow.DataRow, System.Data.DataRowView)("COLORINLIST")))
            Catch ex As Exception

            End Try

            ' Cancelling leaves both the row and the saved XML untouched.
            If sColor.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                CType(mGrixEx.GetRow.DataRow, System.Data.DataRowView)("COLORINLIST") = sColor.Color.ToArgb
                ' The save runs before Refetch, so the file already holds the new colour when the
                ' grid re-reads its data.
                SaveLookupXML()
                mGrixEx.Refetch()
                mGrixEx.Row = -3
            End If

        Catch ex As Exception
            Common.Utilities.LogError.Write(ex, "SetColor")
        End Try
    End Sub

    ''' <summary>
    ''' Same row styling as the Previous grid handler, but wrapped in an outer Try. An unconvertible
    ''' ColorInList or LookupType value is therefore logged under "Favorites_FormattingRow" instead
    ''' of leaving the handler.
    ''' </summary>
    Private Sub GridEX_Favorites_FormattingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEX_Favorites.FormattingRow
        Dim Format As Janus.Windows.GridEX.GridEXFormatStyle
        Dim sPath As String
        Dim fs As Object

        Try
            If e.Row.RowType = Janus.Windows.GridEX.RowType.Record Then
                Format = New Janus.Windows.GridEX.GridEXFormatStyle
                Format.BackColor = Color.FromArgb(CInt(e.Row.Cells("ColorInList").Value))
                e.Row.RowStyle = Format
                Select Case CStr(e.Row.Cells("LookupType").Value).ToUpper
                    Case "CONTACT"
                        e.Row.Cells("Icon").Image = imgListGrid.Images(0)

                    Case "COMPANY"
                        e.Row.Cells("Icon").Image = imgListGrid.Images(1)

                    Case "GROUP"
                        e.Row.Cells("Icon").Image = imgListGrid.Images(2)

                    Case "OPPORTUNITY"
                        e.Row.Cells("Icon").Image = imgListGrid.Images(3)

                    Case Else
                        Try
                            sPath = HostFramework.SupplementalFileManager.Workgroup.Path.ToString + "\Gallanex\Toolkit\" + CStr(e.Row.Cells("LookupType").Value).ToUpper + ".jpg"
                            If System.IO.File.Exists(sPath) Then

                                fs = New System.IO.FileStream(sPath, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.ReadWrite)
                                Try
                                    e.Row.Cells("Icon").Image = Common.Utilities.Images.ConvertBitmap32toBitmap16(Bitmap.FromStream(fs))
                                Finally
                                    If fs IsNot Nothing Then DirectCast(fs, IDisposable).Dispose()
                                End Try

                            End If
                        Catch ex As Exception
                            'We don't want to halt processing for a non-existent icon
                        End Try


                End Select

            End If
        Catch ex As Exception
            Common.Utilities.LogError.Write(ex, "Favorites_FormattingRow")
        End Try

    End Sub

#End Region

    ''' <summary>
    ''' When the first sort key is the DisplayDate or DisplayTime column, it is replaced by a key on
    ''' LookupDate. Rows then order by the full timestamp rather than by display text. If the grid
    ''' has no sort keys, SortKeys(0) throws and the exception is ignored.
    ''' </summary>
    Public Sub GridEX_Previous_SortKeysChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GridEX_Previous.SortKeysChanged
        Try
            If Me.GridEX_Previous.RootTable.SortKeys(0).Column.DataMember = "DisplayDate" _
            Or Me.GridEX_Previous.RootTable.SortKeys(0).Column.DataMember = "DisplayTime" Then
                ' The direction comes from the SrtOrder field, not from the clicked header, so
                ' each qualifying sort flips it. If SrtOrder was Ascending, the new key is
                ' Descending.
                If SrtOrder = Janus.Windows.GridEX.SortOrder.Ascending Then
                    SrtOrder = Janus.Windows.GridEX.SortOrder.Descending
                Else
                    SrtOrder = Janus.Windows.GridEX.SortOrder.Ascending
                End If
                Me.GridEX_Previous.RootTable.SortKeys.Clear()
                Me.GridEX_Previous.RootTable.SortKeys.Add(New Janus.Windows.GridEX.GridEXSortKey(Me.GridEX_Previous.RootTable.Columns("LookupDate"), SrtOrder))

            End If
        Catch ex As Exception

        End Try
    End Sub

#Region " Form Events "

    ''' <summary>
    ''' Tracks a custom sub-entity when its edit form raises this event. The entity type is tracked
    ''' only if a NavTrackField preference names one of its fields. That field's value becomes the
    ''' row's FullName.
    ''' </summary>
    Private Sub LookupManager_frmSubEntityItemEditGallanexOpen(ByVal sender As Object, ByVal e As System.EventArgs)
        Try

            If TypeOf sender Is Gallanex.Common.Classes.frmSubEntityItemEditGallanex Then
                Dim oSubEntityItem As Common.Classes.CustomSubEntityGallanex
                Dim sSubEntityItemType As String
                Dim CustomFieldToTrack As CustomEntityFieldDescriptor
                Dim sFieldToTrack As String

                Dim bAddNewOptionNew As Boolean
                Dim oDR, oNewDR As DataRow
                Dim sContactName As String
                Dim oContact As Contact

                oSubEntityItem = DirectCast(sender, Common.Classes.frmSubEntityItemEditGallanex).GetEntityItem
                sSubEntityItemType = DirectCast(sender, Common.Classes.frmSubEntityItemEditGallanex).GetEntityName

                CustomFieldToTrack = Nothing
                ' The preference key combines database and type. For example, database "Sales" and
                ' type "Projects" give "Sales.Custom.Projects.NavTrackField". An empty or missing
                ' value skips tracking altogether.
                sFieldToTrack = Preferences.GetValue(HostFramework.CurrentDatabase + ".Custom." + sSubEntityItemType + ".NavTrackField")

                If Not String.IsNullOrEmpty(sFieldToTrack) Then

                    ' The descriptor is looked up through the form's own entity manager, so it
                    ' belongs to the sub-entity type being edited.
                    CustomFieldToTrack = Common.Classes.CustomSubEntity.GetFieldDescriptorByANYString(sFieldToTrack, DirectCast(sender, Common.Classes.frmSubEntityItemEditGallanex).GetEntityManager)

                    bAddNewOptionNew = True

                    ' Scans the table for the first row whose ENTITYID text equals the item's ID.
                    ' The scan stops at the first match, so a revisited entity is refreshed rather
                    ' than added again.
                    For Each oDR In Me.oDSLookups.Tables(0).Rows
                        If oDR("ENTITYID").ToString = oSubEntityItem.ID.ToString Then
                            oDR("LookupDate") = Date.Now
                            oDR("LookupType") = sSubEntityItemType
                            oDR("DisplayTime") = oDR("LookupDate").ToShortTimeString.ToLower
                            ' AcceptChanges commits the edited timestamp in memory. Only the
                            ' new-row branch below calls SaveLookupXML.
                            oDR.AcceptChanges()
                            bAddNewOptionNew = False
                            Exit For
                        End If
                    Next

                    If bAddNewOptionNew Then
                        oNewDR = Me.oDSLookups.Tables(0).NewRow
                        oNewDR("FullName") = CustomFieldToTrack.GetValue(oSubEntityItem)

                        If CType(oSubEntityItem, Act.Framework.CustomEntities.CustomSubEntity).GetContacts(Nothing) IsNot Nothing Then
                            ' The linked contact count decides the CompanyName text. With 0
                            ' contacts it is empty; with 1 it is "Contact: A"; with 2 it is
                            ' "Contact(s): A, B".
                            Select Case CType(oSubEntityItem, Act.Framework.CustomEntities.CustomSubEntity).GetContacts(Nothing).Count

                                Case 0
                                    oNewDR("CompanyName") = String.Empty

                                Case 1   'no need for comma separated list of 1 item
                                    oNewDR("CompanyName") = "Contact: " + CType(oSubEntityItem, Act.Framework.CustomEntities.CustomSubEntity).GetContacts(Nothing)(0).FullName

                                Case Else

                                    sContactName = String.Empty
                                    'Loop thru the contacts
                                    For Each oContact In CType(oSubEntityItem, Act.Framework.CustomEntities.CustomSubEntity).GetContacts(Nothing)
                                        ' The separator is added only once sContactName already
                                        ' holds a name, so the list has no leading comma.
                                        sContactName = sContactName + IIf(sContactName = String.Empty, "", ", ") + oContact.FullName
                                    Next

                                    oNewDR("CompanyName") = "Contact(s): " + sContactName
                            End Select
                        Else
                            oNewDR("CompanyName") = String.Empty
                        End If

                        ' Sub-entity rows store their type name in the Phone column.
                        oNewDR("Phone") = sSubEntityItemType
                        oNewDR("LookupDate") = Date.Now
                        oNewDR("DisplayTime") = oNewDR("LookupDate").ToShortTimeString.ToLower

                        ' Builds DisplayName as "FullName [ CompanyName ]". For example, "Widget"
                        ' with one linked contact becomes "Widget [ Contact: A ]".
                        oNewDR("DisplayName") = oNewDR("FullName") + " [ " + oNewDR("CompanyName") + " ]"

                        oNewDR("LookupType") = sSubEntityItemType

                        ' -1 is the default colour, which FormattingRow renders as opaque white.
                        oNewDR("COLORINLIST") = -1
                        oNewDR("ENTITYID") = oSubEntityItem.ID
                        Me.oDSLookups.Tables(0).Rows.Add(oNewDR)
                        SaveLookupXML()

                    End If
                    ' Selects the first grid row and scrolls it into view after each tracked
                    ' lookup.
                    Me.GridEX_Previous.Row = 0
                    Me.GridEX_Previous.EnsureVisible(0)

                End If



            End If
        Catch ex As Exception
            Common.Utilities.LogError.Write(ex, "LookupManager_frmSubEntityItemEditGallanexOpen")
        End Try

    End Sub

    ''' <summary>
    ''' Tracks contact visits. It first caches the user's own record ID, fetched only while
    ''' MyRecordID still equals the default empty Guid. It refreshes the Radius list if that panel
    ''' is showing. It then records the contact only when the contact detail view is active.
    ''' </summary>
    Private Sub LookupManager_CurrentContactChanged(ByVal Sender As Object, ByVal e As System.EventArgs)
        Dim bAddNewOption As Boolean
        Dim oDR, oNewDR As DataRow
        Dim oEmptyGUIDID As System.Guid
        Dim oMyRecord As Contact

        Try
            If MyRecordID = oEmptyGUIDID Then
                oMyRecord = HostFramework.Contacts.GetMyRecord
                MyRecordID = oMyRecord.ID
            End If
            '----------------------
            If CurrentPanelName = PanelName.Radius Then PopulateContactsFromCurrentContact()


            If HostApplication.CurrentViewName = "Act.UI.IContactDetailView" Then
                'see if we are in edit mode
                Dim bNewContact As Boolean
                bNewContact = True
                ' Decides whether the visit counts. A one-item list holding the current contact
                ' does not count; an empty list does not count. A one-item list holding a
                ' different contact counts, and so does a list of two or more contacts.
                If HostApplication.ApplicationState.CurrentContactList.Count = 1 Then
                    If HostApplication.ApplicationState.CurrentContactList(0).ID.ToString = HostApplication.ApplicationState.CurrentContact.ID.ToString Then
                        bNewContact = False
                    Else
                        bNewContact = True
                    End If

                ElseIf HostApplication.ApplicationState.CurrentContactList.Count = 0 Then
                    bNewContact = False
                Else
                    bNewContact = True

                End If

                'don't allow self add
                If MyRecordID = HostApplication.ApplicationState.CurrentContact.ID Then
                    ' The user's own contact record is never added to the history.
                    bNewContact = False
                End If

                If bNewContact = True Then

                    bAddNewOption = True
                    ' As with sub-entities, an existing row for this contact is refreshed instead
                    ' of duplicated.
                    For Each oDR In Me.oDSLookups.Tables(0).Rows
                        If oDR("ENTITYID").ToString = HostApplication.ApplicationState.CurrentContact.ID.ToString Then
                            oDR("LookupDate") = Date.Now
                            oDR("LookupType") = "CONTACT"
                            oDR("DisplayTime") = oDR("LookupDate").toshorttimestring.ToString.ToLower

                            oDR.AcceptChanges()
                            bAddNewOption = False

                            Exit For

                        End If
                    Next

                    If bAddNewOption Then
                        oNewDR = Me.oDSLookups.Tables(0).NewRow
                        oNewDR("FullName") = HostApplication.ApplicationState.CurrentContact.FullName
                        oNewDR("CompanyName") = HostApplication.ApplicationState.CurrentContact.Company
                        ' Phone is filled only when a phone field descriptor is available.
                        ' Otherwise the column keeps the new row's default value.
                        If Not FieldContactPhone Is Nothing Then oNewDR("Phone") = FieldContactPhone.GetValue(HostApplication.ApplicationState.CurrentContact)

                        oNewDR("LookupDate") = Date.Now
                        oNewDR("DisplayTime") = oNewDR("LookupDate").ToShortTimeString.ToLower
                        ' Contacts read as "Name [ Company ]". For example, name "A" and company
                        ' "B" give "A [ B ]".
                        oNewDR("DisplayName") = oNewDR("FullName") + " [ " + oNewDR("CompanyName") + " ]"

                        oNewDR("LookupType") = "CONTACT"
                        oNewDR("COLORINLIST") = -1

                        oNewDR("ENTITYID") = HostApplication.ApplicationState.CurrentContact.ID
                        Me.oDSLookups.Tables(0).Rows.Add(oNewDR)
                        SaveLookupXML()

                    End If
                    Me.GridEX_Previous.Row = 0
                    Me.GridEX_Previous.EnsureVisible(0)

                End If
            End If
        Catch ex As Exception
            Common.Utilities.LogError.Write(ex, "ACTAPP_CurrentContactChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Tracks company visits, but only in the company detail view. The company name goes into
    ''' FullName and the division field, if configured, into CompanyName.
    ''' </summary>
    Private Sub LookupManager_CurrentCompanyChanged(ByVal Sender As Object, ByVal e As System.EventArgs)
        Dim bAddNewOption As Boolean
        Dim oDR, oNewDR As DataRow

        Try
            If HostApplication.CurrentViewName = "Act.UI.ICompanyDetailView" Then
                bAddNewOption = True
                ' The ENTITYID scan matches by string form, so Guid and text IDs compare the same
                ' way.
                For Each oDR In Me.oDSLookups.Tables(0).Rows
                    If oDR("ENTITYID").ToString = HostApplication.ApplicationState.CurrentCompany.ID.ToString Then
                        oDR("LookupDate") = Date.Now
                        oDR("LookupType") = "COMPANY"
                        oDR("DisplayTime") = oDR("LookupDate").toshorttimestring.ToString.ToLower
                        oDR.AcceptChanges()
                        bAddNewOption = False
                        Exit For
                    End If
                Next

                If bAddNewOption Then
                    oNewDR = Me.oDSLookups.Tables(0).NewRow
                    oNewDR("FullName") = HostApplication.ApplicationState.CurrentCompany.Name

                    If Not FieldCompanyDivision Is Nothing Then oNewDR("CompanyName") = FieldCompanyDivision.GetValue(HostApplication.ApplicationState.CurrentCompany)

                    If Not FieldCompanyPhone Is Nothing Then oNewDR("Phone") = FieldCompanyPhone.GetValue(HostApplication.ApplicationState.CurrentCompany)

                    oNewDR("LookupDate") = Date.Now
                    oNewDR("DisplayTime") = oNewDR("LookupDate").ToShortTimeString.ToLower

                    ' The company order is reversed from contacts: division first. For example,
                    ' division "East" and name "Acme" give "East [Acme ]".
                    oNewDR("DisplayName") = oNewDR("CompanyName") + " [" + oNewDR("FullName") + " ]"

                    oNewDR("LookupType") = "COMPANY"
                    oNewDR("COLORINLIST") = -1
                    oNewDR("ENTITYID") = HostApplication.ApplicationState.CurrentCompany.ID
                    Me.oDSLookups.Tables(0).Rows.Add(oNewDR)
                    SaveLookupXML()
                End If
                Me.GridEX_Previous.Row = 0
                Me.GridEX_Previous.EnsureVisible(0)

            End If
        Catch ex As Exception
            Common.Utilities.LogError.Write(ex, "ACTAPP_CurrentCompanyChanged")
        End Try

    End Sub
    ''' <summary>
    ''' Tracks group visits in the group detail view, storing the group name in FullName and the
    ''' optional description field in CompanyName.
    ''' </summary>
    Private Sub LookupManager_CurrentGroupChanged(ByVal Sender As Object, ByVal e As System.EventArgs)
        Dim bAddNewOption As Boolean
        Dim oDR, oNewDR As DataRow

        Try
            If HostApplication.CurrentViewName = "Act.UI.IGroupDetailView" Then
                bAddNewOption = True
                For Each oDR In Me.oDSLookups.Tables(0).Rows
                    If oDR("ENTITYID").ToString = HostApplication.ApplicationState.CurrentGroup.ID.ToString Then
                        oDR("LookupDate") = Date.Now
                        oDR("LookupType") = "GROUP"
                        oDR("DisplayTime") = oDR("LookupDate").toshorttimestring.ToString.ToLower
                        oDR.AcceptChanges()
                        bAddNewOption = False
                        Exit For
                    End If
                Next

                If bAddNewOption Then
                    oNewDR = Me.oDSLookups.Tables(0).NewRow
                    oNewDR("FullName") = HostApplication.ApplicationState.CurrentGroup.Name

                    If Not FieldGroupDescription Is Nothing Then oNewDR("CompanyName") = FieldGroupDescription.GetValue(HostApplication.ApplicationState.CurrentGroup)
                    ' Groups carry no phone, so Phone is set to an empty string.
                    oNewDR("Phone") = String.Empty

                    oNewDR("LookupDate") = Date.Now
                    oNewDR("DisplayTime") = oNewDR("LookupDate").ToShortTimeString.ToLower

                    ' Like companies, groups display as "Description [Name ]".
                    oNewDR("DisplayName") = oNewDR("CompanyName") + " [" + oNewDR("FullName") + " ]"

                    oNewDR("LookupType") = "GROUP"
                    oNewDR("COLORINLIST") = -1
                    oNewDR("ENTITYID") = HostApplication.ApplicationState.CurrentGroup.ID
                    Me.oDSLookups.Tables(0).Rows.Add(oNewDR)
                    SaveLookupXML()
                End If
                Me.GridEX_Previous.Row = 0
                Me.GridEX_Previous.EnsureVisible(0)

            End If
        Catch ex As Exception
            ' Group errors are logged under the same tag as the company handler.
            Common.Utilities.LogError.Write(ex, "ACTAPP_CurrentCompanyChanged")
        End Try

    End Sub

#End Region

End Class
