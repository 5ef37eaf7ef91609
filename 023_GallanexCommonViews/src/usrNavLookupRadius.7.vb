' Keeps two contact lists, previous lookups and favorites, each shown in a GridEX and backed by
' the first table of a DataSet (oDSLookups, oDSFavorites) that is saved to XML with its schema
' after edits. A right mouse-up on either grid sets up the context menu for CurrentPanelName and
' shows it. UiCommandManager1_CommandClick then routes the chosen command to the remove,
' add-to-favorites, reorder, colour and column routines. Rows are matched between the two tables
' by the string form of ENTITYID. The remove, add and reorder routines end by calling
' LoadPreferences. Each grid's FormattingRow handler colours a record from ColorInList and picks
' an icon from LookupType.
Imports Act.Framework
Imports System.IO
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.Images

Partial Public Class usrNavLookupRadius
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Removes the selected rows of the current panel's list. It first collects the ENTITYID
    ''' strings of the selected grid items, then removes every table row whose ENTITYID is among
    ''' them, so duplicate rows for a selected entity are all removed.
    ''' </summary>
    Private Sub ClearContact()
        Try
            Select Case Me.CurrentPanelName
                Case Utilities.GallanexEnumorators.NavPanelName.PreviousContacts
                    Dim rows2Delete As New ArrayList
                    For Each oItem As Janus.Windows.GridEX.GridEXSelectedItem In Me.GridEX_Previous.SelectedItems
                        rows2Delete.Add(oItem.GetRow.DataRow.Item("ENTITYID").ToString)
                    Next
                    ' The loop runs from the last index down to 0 so that removing a row never
                    ' shifts a row not yet visited. With three rows where row 1 matches, it visits
                    ' 2, then 1 (removed), then 0, which is still at index 0.
                    Dim anCntr As Integer = Me.oDSLookups.Tables(0).Rows.Count - 1
                    For oCntr As Integer = anCntr To 0 Step -1
                        If rows2Delete.LastIndexOf(Me.oDSLookups.Tables(0).Rows(oCntr).Item("ENTITYID").ToString) <> -1 Then
                            Me.oDSLookups.Tables(0).Rows.Remove(Me.oDSLookups.Tables(0).Rows(oCntr))
                        End If
                    Next
                    ' Every remaining row is marked unchanged before the grid reloads and the
                    ' table is written out.
                    Me.oDSLookups.Tables(0).AcceptChanges()
                    ' Refetch rebinds the grid to the edited table and Refresh repaints it.
                    Me.GridEX_Previous.Refetch()
                    Me.GridEX_Previous.Refresh()
                    ' The schema is written with the data so the file can be read back with its
                    ' column types.
                    Me.oDSLookups.WriteXml(xmlFileNamePreviousLookups, XmlWriteMode.WriteSchema)
                Case Utilities.GallanexEnumorators.NavPanelName.FavoriteContacts
                    Dim rows2Delete As New ArrayList
                    For Each oItem As Janus.Windows.GridEX.GridEXSelectedItem In Me.GridEX_Favorites.SelectedItems
                        rows2Delete.Add(oItem.GetRow.DataRow.Item("ENTITYID").ToString)
                    Next
                    Dim anCntr As Integer = Me.oDSFavorites.Tables(0).Rows.Count - 1
                    For oCntr As Integer = anCntr To 0 Step -1
                        If rows2Delete.LastIndexOf(Me.oDSFavorites.Tables(0).Rows(oCntr).Item("ENTITYID").ToString) <> -1 Then
                            Me.oDSFavorites.Tables(0).Rows.Remove(Me.oDSFavorites.Tables(0).Rows(oCntr))
                        End If
                    Next
                    Me.oDSFavorites.Tables(0).AcceptChanges()
                    Me.GridEX_Favorites.Refetch()
                    Me.GridEX_Favorites.Refresh()
                    Me.oDSFavorites.WriteXml(xmlFileNameFavoriteLookups, XmlWriteMode.WriteSchema)
            End Select
            ' This runs for every panel value, including Default, where nothing is removed.
            Me.LoadPreferences()
        Catch ex As Exception
            LogError.Write(ex, "ClearContact")
        End Try
    End Sub
    ''' <summary>
    ''' For each selected previous-lookup row, finds the row with the same ENTITYID in oDSLookups
    ''' and copies that table row into favorites, unless favorites already holds that ENTITYID.
    ''' </summary>
    Private Sub AddContactToFavorites()
        Try
            If Me.GridEX_Previous.SelectedItems.Count > 0 Then
                For Each oItem As Janus.Windows.GridEX.GridEXSelectedItem In Me.GridEX_Previous.SelectedItems
                    If Not (oItem.GetRow.DataRow Is Nothing) Then
                        For Each oTable As DataRow In oDSLookups.Tables(0).Rows
                            If oTable.Item("ENTITYID").ToString = oItem.GetRow.DataRow.Item("ENTITYID").ToString Then
                                ' The duplicate check runs once per selected item, so selecting
                                ' three items that are already favourites shows the message three
                                ' times.
                                Dim inListAlready As Boolean = False
                                For Each oTable2 As DataRow In oDSFavorites.Tables(0).Rows
                                    If oTable2.Item("ENTITYID").ToString = oItem.GetRow.DataRow.Item("ENTITYID").ToString Then
                                        inListAlready = True
                                        MessageBox.Show("Already in favorites.", "Impact")
                                        Exit For
                                    End If
                                Next
                                If inListAlready = False Then
                                    Dim oNewRow As DataRow = oDSFavorites.Tables(0).NewRow
                                    ' ImportRow copies the lookup row's values into the favorites
                                    ' table, matching columns by name.
                                    oDSFavorites.Tables(0).ImportRow(oTable)
                                    Me.oDSFavorites.Tables(0).AcceptChanges()
                                End If
                                ' Only the first lookup row with a matching ENTITYID is copied.
                                Exit For
                            End If
                        Next
                    End If

                Next
            End If

            ' The favorites file is written and preferences reloaded even when nothing was
            ' selected or added.
            Me.oDSFavorites.WriteXml(xmlFileNameFavoriteLookups, XmlWriteMode.WriteSchema)
            Me.LoadPreferences()
        Catch ex As Exception
            LogError.Write(ex, "AddContactToFavorites")
        End Try
    End Sub
    ''' <summary>
    ''' Runs on mouse-up in both grids but only acts on the right button. Favorites: Add is
    ''' disabled, the move items are shown, and Remove follows the selection. Previous: the move
    ''' items are hidden, and Add and Remove follow the selection. For Default, items keep their
    ''' earlier state, and the menu is still shown.
    ''' </summary>
    Private Sub GridEX_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GridEX_Previous.MouseUp, GridEX_Favorites.MouseUp
        Try
            If e.Button = Windows.Forms.MouseButtons.Right Then
                Select Case Me.CurrentPanelName
                    Case Utilities.GallanexEnumorators.NavPanelName.FavoriteContacts
                        Me.mnuGrid_Add.Enabled = Janus.Windows.UI.InheritableBoolean.False
                        Me.mnu_moveUP.Visible = Janus.Windows.UI.InheritableBoolean.True
                        Me.mnu_moveDown.Visible = Janus.Windows.UI.InheritableBoolean.True
                        If Me.GridEX_Favorites.SelectedItems.Count > 0 Then
                            Me.mnuGrid_Remove.Enabled = Janus.Windows.UI.InheritableBoolean.True
                        Else
                            Me.mnuGrid_Remove.Enabled = Janus.Windows.UI.InheritableBoolean.False
                        End If

                    Case Utilities.GallanexEnumorators.NavPanelName.PreviousContacts
                        Me.mnu_moveUP.Visible = Janus.Windows.UI.InheritableBoolean.False
                        Me.mnu_moveDown.Visible = Janus.Windows.UI.InheritableBoolean.False
                        If Me.GridEX_Previous.SelectedItems.Count > 0 Then
                            Me.mnuGrid_Add.Enabled = Janus.Windows.UI.InheritableBoolean.True
                            Me.mnuGrid_Remove.Enabled = Janus.Windows.UI.InheritableBoolean.True
                        Else
                            Me.mnuGrid_Add.Enabled = Janus.Windows.UI.InheritableBoolean.False
                            Me.mnuGrid_Remove.Enabled = Janus.Windows.UI.InheritableBoolean.False
                        End If
                    Case Utilities.GallanexEnumorators.NavPanelName.Default
                End Select
                UiContextMenu.Show(Me)
            End If

        Catch ex As Exception
            LogError.Write(ex, "GridEX_MouseUp")
        End Try
    End Sub
    ''' <summary>
    ''' Swaps the ORDER values of the current favourite and the row above it, using grid positions
    ''' as the new values. At row 3, row 3 gets ORDER 2 and row 2 gets ORDER 3. Row 0 has nothing
    ''' above it, so it returns early.
    ''' </summary>
    Private Sub ItemMoveUp()
        Try

            Dim row As Integer = Me.GridEX_Favorites.Row
            If row = 0 Then
                Exit Sub
            End If

            Me.GridEX_Favorites.GetRow(row).DataRow.Item("ORDER") = row - 1
            Me.GridEX_Favorites.GetRow(row - 1).DataRow.Item("ORDER") = row
            ' The new order is saved and reloaded before the selection is moved, so the current
            ' row ends up at the item's new position.
            SaveLookupXML()
            Me.LoadPreferences()
            Me.GridEX_Favorites.Row = row - 1

        Catch ex As Exception
            LogError.Write(ex, "LineItemMoveUp")
        End Try
    End Sub
    ''' <summary>
    ''' Mirror of ItemMoveUp. The guard stops on the last row: with 5 rows, row 4 gives 4 + 1 &gt;=
    ''' 5 and returns.
    ''' </summary>
    Private Sub ItemMoveDown()
        Try
            Dim row As Integer = Me.GridEX_Favorites.Row
            If row + 1 >= Me.GridEX_Favorites.RowCount Then
                Exit Sub
            End If

            ' GetRow with no index reads the grid's current row, which is the row at position row.
            Me.GridEX_Favorites.GetRow.DataRow.Item("ORDER") = row + 1
            Me.GridEX_Favorites.GetRow(row + 1).DataRow.Item("ORDER") = row
            SaveLookupXML()
            Me.LoadPreferences()
            Me.GridEX_Favorites.Row = row + 1

        Catch ex As Exception
            LogError.Write(ex, "LineItemMoveDown")
        End Try
    End Sub

    ''' <summary>
    ''' Routes context-menu commands by key. This handler has no Try block of its own. The routines
    ''' it calls for moving, colour, add and remove each log their own errors.
    ''' </summary>
    Private Sub UiCommandManager1_CommandClick(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles UiCommandManager1.CommandClick
        Select Case e.Command.Key
            Case mnu_moveUP.Key
                Me.ItemMoveUp()
            Case mnu_moveDown.Key
                Me.ItemMoveDown()
            ' The colour command acts on the grid of the current panel. For Default it does
            ' nothing.
            Case nuGrid_Color.Key
                If CurrentPanelName = GallanexEnumorators.NavPanelName.FavoriteContacts Then
                    Me.SetColor(GridEX_Favorites)
                ElseIf CurrentPanelName = GallanexEnumorators.NavPanelName.PreviousContacts Then
                    Me.SetColor(GridEX_Previous)
                End If
            Case mnuGrid_Add.Key
                Me.AddContactToFavorites()
            Case mnuGrid_Remove.Key
                Me.ClearContact()
            Case mnuGrid_RemoveAll.Key
                Me.ClearContactALL()
            ' The column dialog gets the current panel's grid and is disposed after it closes,
            ' even when the panel is Default and no dialog was shown.
            Case mnuGrid_CustomizeColumns.Key
                Dim oFrm As New frmSelectColumns
                Select Case Me.CurrentPanelName
                    Case Utilities.GallanexEnumorators.NavPanelName.FavoriteContacts
                        oFrm.ShowDialog(Me.GridEX_Favorites)
                    Case Utilities.GallanexEnumorators.NavPanelName.PreviousContacts
                        oFrm.ShowDialog(Me.GridEX_Previous)
                    Case Utilities.GallanexEnumorators.NavPanelName.Default
                End Select
                oFrm.Dispose()

            ' Toggles header visibility on the current panel's grid. It saves "TRUE" or "FALSE"
            ' under a preference key specific to that grid.
            Case mnuGrid_ColumnHeaders.Key
                Select Case Me.CurrentPanelName
                    Case Utilities.GallanexEnumorators.NavPanelName.FavoriteContacts
                        If Me.GridEX_Favorites.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.False Then
                            Me.GridEX_Favorites.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.True
                            Me.Preferences.SetValue("usrNavLookupRadius.GridEX_Favorites.ColumnHeaders", "TRUE")
                        Else
                            Me.GridEX_Favorites.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.False
                            Me.Preferences.SetValue("usrNavLookupRadius.GridEX_Favorites.ColumnHeaders", "FALSE")
                        End If
                    Case Utilities.GallanexEnumorators.NavPanelName.PreviousContacts
                        If Me.GridEX_Previous.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.False Then
                            Me.GridEX_Previous.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.True
                            Me.Preferences.SetValue("usrNavLookupRadius.GridEX_Previous.ColumnHeaders", "TRUE")
                        Else
                            Me.GridEX_Previous.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.False
                            Me.Preferences.SetValue("usrNavLookupRadius.GridEX_Previous.ColumnHeaders", "FALSE")
                        End If
                    Case Utilities.GallanexEnumorators.NavPanelName.Default
                End Select
        End Select
    End Sub
    ''' <summary>
    ''' Formats only record rows, not group or header rows. A ColorInList of -1 means the theme back
    ''' colour. Any other value is an ARGB integer: -65536 gives opaque red (0xFFFF0000).
    ''' </summary>
    Private Sub GridEX_Previous_FormattingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEX_Previous.FormattingRow
        Try
            If e.Row.RowType = Janus.Windows.GridEX.RowType.Record Then
                Dim cellStyle As New Janus.Windows.GridEX.GridEXFormatStyle
                If CInt(e.Row.Cells("ColorInList").Value) = -1 Then
                    cellStyle.BackColor = backColorTheme
                Else
                    cellStyle.BackColor = Color.FromArgb(CInt(e.Row.Cells("ColorInList").Value))
                End If
                e.Row.RowStyle = cellStyle

                ' Icon errors are swallowed here so a failed icon lookup still leaves the row's
                ' colour applied.
                Try
                    ' The application's major version chooses between the v17 and v16 image lists.
                    ' The four built-in lookup types map to indexes 0 to 3 in either list.
                    If My.Application.Info.Version.Major >= 17 Then
                        Select Case CStr(e.Row.Cells("LookupType").Value).ToUpper
                            Case "CONTACT"
                                e.Row.Cells("Icon").Image = Me.imgListGrid_v17.Images(0)
                            Case "COMPANY"
                                e.Row.Cells("Icon").Image = Me.imgListGrid_v17.Images(1)
                            Case "GROUP"
                                e.Row.Cells("Icon").Image = Me.imgListGrid_v17.Images(2)
                            Case "OPPORTUNITY"
                                e.Row.Cells("Icon").Image = Me.imgListGrid_v17.Images(3)
                            Case Else
                                Dim iconFileName As String
                                Try
                                    ' Any other lookup type takes its icon from "<TYPE>.jpg" under
                                    ' the workgroup's Gallanex\Toolkit folder, with the type in
                                    ' upper case. If the file is missing, the icon cell is left
                                    ' unchanged.
                                    iconFileName = Me.HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Gallanex\Toolkit\" & CStr(e.Row.Cells("LookupType").Value).ToUpper & ".jpg"
                                    ' The file is read again each time such a row is formatted.
                                    ' Nothing is cached here. FileShare.ReadWrite lets the file
                                    ' open even while another process holds it for writing.
                                    If IO.File.Exists(iconFileName) = True Then
                                        Using fs As New IO.FileStream(iconFileName, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.ReadWrite)
                                            e.Row.Cells("Icon").Image = Gallanex.Common.Utilities.Images.ConvertBitmap32toBitmap16(CType(System.Drawing.Bitmap.FromStream(fs), System.Drawing.Bitmap))
                                        End Using
                                    End If
                                Catch ex As Exception

                                End Try

                        End Select
                    Else
                        ' Same mapping and file fallback as the branch above, using the v16 image
                        ' list.
                        Select Case CStr(e.Row.Cells("LookupType").Value).ToUpper
                            Case "CONTACT"
                                e.Row.Cells("Icon").Image = Me.imgListGrid_v16.Images(0)
                            Case "COMPANY"
                                e.Row.Cells("Icon").Image = Me.imgListGrid_v16.Images(1)
                            Case "GROUP"
                                e.Row.Cells("Icon").Image = Me.imgListGrid_v16.Images(2)
                            Case "OPPORTUNITY"
                                e.Row.Cells("Icon").Image = Me.imgListGrid_v16.Images(3)
                            Case Else
                                Dim iconFileName As String
                                Try
                                    iconFileName = Me.HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Gallanex\Toolkit\" & CStr(e.Row.Cells("LookupType").Value).ToUpper & ".jpg"
                                    If IO.File.Exists(iconFileName) = True Then
                                        Using fs As New IO.FileStream(iconFileName, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.ReadWrite)
                                            e.Row.Cells("Icon").Image = Gallanex.Common.Utilities.Images.ConvertBitmap32toBitmap16(CType(System.Drawing.Bitmap.FromStream(fs), System.Drawing.Bitmap))
                                        End Using
                                    End If
                                Catch ex As Exception

                                End Try

                        End Select
                    End If
                Catch ex As Exception

                End Try

            End If
        Catch ex As Exception
            LogError.Write(ex, "GridEX_Previous_FormattingRow")
        End Try
    End Sub
    ''' <summary>
    ''' Any column button click in favorites opens the colour picker for the current row.
    ''' </summary>
    Private Sub GridEX_Favorites_ColumnButtonClick(ByVal sender As System.Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEX_Favorites.ColumnButtonClick
        Me.SetColor(GridEX_Favorites)
    End Sub
    ''' <summary>
    ''' Lets the user pick a row colour for the given grid and stores it as an ARGB integer in
    ''' COLORINLIST. The FormattingRow handlers read that value back.
    ''' </summary>
    Private Sub SetColor(ByVal mGrixEx As Janus.Windows.GridEX.GridEX)
        Try
            Dim dlg As New ColorDialog
            ' If the stored value cannot be read or converted, the dialog simply opens on its
            ' default colour.
            Try
                dlg.Color = Color.FromArgb(CInt(CType(mGrixEx.GetRow.DataRow, DataRowView).Item("COLORINLIST")))
            Catch ex As Exception

            End Try

            ' Cancel leaves the row untouched and saves nothing.
            If dlg.ShowDialog(Me) = DialogResult.OK Then
                ' The grid's DataRow is cast to DataRowView, the row object the grid exposes for
                ' its bound data.
                CType(mGrixEx.GetRow.DataRow, DataRowView).Item("COLORINLIST") = dlg.Color.ToArgb
                SaveLookupXML()
                mGrixEx.Refetch()
                mGrixEx.Row = -3

            End If
        Catch ex As Exception
            LogError.Write(ex, "SetColor")
        End Try
    End Sub
    ''' <summary>
    ''' Same colouring and icon rules as the previous-lookups grid. Here both sit in one Try, so an
    ''' error in the colour or icon code is logged as "Favorites_FormattingRow". The per-file icon
    ''' loads still swallow their own errors.
    ''' </summary>
    Private Sub GridEX_Favorites_FormattingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEX_Favorites.FormattingRow
        Try
            Try
                If e.Row.RowType = Janus.Windows.GridEX.RowType.Record Then
                    Dim cellStyle As New Janus.Windows.GridEX.GridEXFormatStyle

                    If CInt(e.Row.Cells("ColorInList").Value) = -1 Then
                        cellStyle.BackColor = backColorTheme
                    Else
                        cellStyle.BackColor = Color.FromArgb(CInt(e.Row.Cells("ColorInList").Value))
                    End If
                    e.Row.RowStyle = cellStyle

                    If My.Application.Info.Version.Major >= 17 Then
                        Select Case CStr(e.Row.Cells("LookupType").Value).ToUpper
                            Case "CONTACT"
                                e.Row.Cells("Icon").Image = Me.imgListGrid_v17.Images(0)
                            Case "COMPANY"
                                e.Row.Cells("Icon").Image = Me.imgListGrid_v17.Images(1)
                            Case "GROUP"
                                e.Row.Cells("Icon").Image = Me.imgListGrid_v17.Images(2)
                            Case "OPPORTUNITY"
                                e.Row.Cells("Icon").Image = Me.imgListGrid_v17.Images(3)
                            Case Else
                                Dim iconFileName As String
                                Try
                                    iconFileName = Me.HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Gallanex\Toolkit\" & CStr(e.Row.Cells("LookupType").Value).ToUpper & ".jpg"
                                    If IO.File.Exists(iconFileName) = True Then
                                        Using fs As New IO.FileStream(iconFileName, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.ReadWrite)
                                            e.Row.Cells("Icon").Image = Gallanex.Common.Utilities.Images.ConvertBitmap32toBitmap16(CType(System.Drawing.Bitmap.FromStream(fs), System.Drawing.Bitmap))
                                        End Using
                                    End If
                                Catch ex As Exception

                                End Try
                        End Select
                    Else
                        Select Case CStr(e.Row.Cells("LookupType").Value).ToUpper
                            Case "CONTACT"
                                e.Row.Cells("Icon").Image = Me.imgListGrid_v16.Images(0)
                            Case "COMPANY"
                                e.Row.Cells("Icon").Image = Me.imgListGrid_v16.Images(1)
                            Case "GROUP"
                                e.Row.Cells("Icon").Image = Me.imgListGrid_v16.Images(2)
                            Case "OPPORTUNITY"
                                e.Row.Cells("Icon").Image = Me.imgListGrid_v16.Images(3)
                            Case Else
                                Dim iconFileName As String
                                Try
                                    iconFileName = Me.HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Gallanex\Toolkit\" & CStr(e.Row.Cells("LookupType").Value).ToUpper & ".jpg"
                                    If IO.File.Exists(iconFileName) = True Then
                                        Using fs As New IO.FileStream(iconFileName, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.ReadWrite)
                                            e.Row.Cells("Icon").Image = Gallanex.Common.Utilities.Images.ConvertBitmap32toBitmap16(CType(System.Drawing.Bitmap.FromStream(fs), System.Drawing.Bitmap))
                                        End Using
                                    End If
                                Catch ex As Exception

                                End Try
                        End Select
                    End If
                End If
            Catch ex As Exception
                LogError.Write(ex, "Favorites_FormattingRow")
            End Try
        Catch ex As Exception
            LogError.Write(ex, "GridEX_Favorites_FormattingRow")
        End Try
    End Sub
    ''' <summary>
    ''' A sort on DisplayDate or DisplayTime is replaced by a single sort on LookupDate. Its
    ''' direction flips in SrtOrder each time this happens.
    ''' </summary>
    Public Sub GridEX_Previous_SortKeysChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GridEX_Previous.SortKeysChanged
        Try
            If (Me.GridEX_Previous.RootTable.SortKeys(0).Column.DataMember = "DisplayDate" Or Me.GridEX_Previous.RootTable.SortKeys(0).Column.DataMember = "DisplayTime") Then
                If Me.SrtOrder = Janus.Windows.GridEX.SortOrder.Ascending Then
                    Me.SrtOrder = Janus.Windows.GridEX.SortOrder.Descending
                Else
                    Me.SrtOrder = Janus.Windows.GridEX.SortOrder.Ascending
                End If
                ' Example: SrtOrder is Ascending and the user sorts by DisplayDate. SrtOrder
                ' becomes Descending, and the grid sorts by LookupDate descending.
                Me.GridEX_Previous.RootTable.SortKeys.Clear()
                Me.GridEX_Previous.RootTable.SortKeys.Add(New Janus.Windows.GridEX.GridEXSortKey(Me.GridEX_Previous.RootTable.Columns("LookupDate"), SrtOrder))
            End If

            ' The first sort key is saved after any replacement, so the example above stores
            ' "LookupDate" and "Descending". With no sort keys, SortKeys(0) throws, the error is
            ' ignored, and nothing is saved.
            Me.Preferences.SetValue("usrNavLookupRadius.GridEX_Previous.SortKey", Me.GridEX_Previous.RootTable.SortKeys(0).Column.DataMember)
            Me.Preferences.SetValue("usrNavLookupRadius.GridEX_Previous.SortOrder", Me.GridEX_Previous.RootTable.SortKeys(0).SortOrder.ToString)
        Catch ex As Exception

        End Try
    End Sub
End Class
