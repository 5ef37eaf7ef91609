' Provides a dialog that edits a cascade mapping, in which chosen fields of the panel's linked
' table (contact, company, group, opportunity or a custom sub-entity) are each paired with a
' target field picked in frmSelectCustomField. The constructor first loads the eligible fields of
' the linked table into the available list, then parses the stored value, shaped like
' "City:Town|State:Region", and moves each named field into the visible list labelled with its
' target. Two ArrayLists back the two list boxes, and every change to them is followed by a fill
' method that rebinds the box. After the form hides, the caller reads IsCanceled and then
' GetFieldsString, which rebuilds the same pipe-and-colon format from the visible list in its
' on-screen order.
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.Objects
Imports Act.Framework
Imports Act.Framework.ComponentModel
Imports ObjectNameSort = Gallanex.Common.Classes.Objects.ObjectNameSort
Imports Gallanex.Common.Classes.CustomControls
Imports Act.Framework.Contacts
Imports Act.Framework.CustomEntities
Imports Act.Framework.Database
Imports Act.Framework.Companies
Imports Act.Framework.Groups
Imports Act.Framework.Opportunities
Imports System.Globalization
Imports System.ComponentModel
Public Class EditorDropdownCascade
    Inherits CustomControls.FormGallanex
    ''' <summary>
    ''' Tells the caller whether Cancel was pressed, since the form is hidden rather than closed and
    ''' stays readable after ShowDialog returns. Only OK clears it, so closing with the window's
    ''' close box counts as Cancel.
    ''' </summary>
    Public IsCanceled As Boolean = True
    ''' <summary>
    ''' Supplies LinkedTable and EntityName; it must be set before LinkedTable is read, because that
    ''' property goes through it.
    ''' </summary>
    Private PanelCascadeGallanex As PanelCascadeGallanex = Nothing
    ''' <summary>
    ''' Holds the stored mapping string; PopulateListsVisible parses its ToString, so a Nothing
    ''' value throws there and is only logged.
    ''' </summary>
    Private CurrentValue As Object
    Private PropertyName As String
    Private HostFramework As ActFramework
    ''' <summary>
    ''' Holds eligible source fields that have no target yet. FillAvailableList keeps it sorted.
    ''' ObjectNamed items move between this list and aryVisibleFields by reference, so a Text change
    ''' follows the item.
    ''' </summary>
    Private aryAvailableFields As New ArrayList
    ''' <summary>
    ''' Holds mapped fields whose Text carries the "&lt;-into-&gt;" separator. Its order is set by
    ''' the user and is the order GetFieldsString writes out.
    ''' </summary>
    Private aryVisibleFields As New ArrayList
    ''' <summary>
    ''' Read only by the Case Else branches, which handle custom sub-entities.
    ''' </summary>
    Private EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
    Private ReadOnly Property LinkedTable() As String
        Get
            ' Any failure reading the panel, such as a Nothing panel, yields "Unknown". That name
            ' matches none of the named cases, so it falls through to the EntityManager branches.
            Try
                Return PanelCascadeGallanex.LinkedTable
            Catch ex As Exception
                Return "Unknown"
            End Try
        End Get
    End Property
    Public Sub New(ByVal cControl As Object, ByVal PropertyName As String, ByVal CurrentValue As Object, ByVal HostFramework As ActFramework)

        ' This call is required by the designer.
        InitializeComponent()
        ' cControl must be a PanelCascadeGallanex; DirectCast throws for any other type.
        PanelCascadeGallanex = DirectCast(cControl, PanelCascadeGallanex)
        Me.CurrentValue = CurrentValue
        Me.PropertyName = PropertyName
        Me.HostFramework = HostFramework
        Dim SelectionFor As String = String.Empty
        Dim SelectedSource As String = String.Empty
        ' This must run after the panel is assigned, because LinkedTable reads from it.
        EntityManager = CustomSubEntity.GetEntityManager(Me.HostFramework, Me.LinkedTable)
        Me.Text = Me.LinkedTable & " cascade editor"
        ' PopulateListsSQL must run first, because PopulateListsVisible matches stored names
        ' against the available list that it fills.
        PopulateListsSQL()
        PopulateListsVisible()

    End Sub
    ''' <summary>
    ''' Rebuilds the stored format from the visible list. For example, "City   &lt;-into-&gt;
    ''' Town" and "State   &lt;-into-&gt;   Region" become "City:Town|State:Region", and an empty
    ''' list gives an empty string.
    ''' </summary>
    Public Function GetFieldsString() As String
        Try
            Dim AsWhole As String = String.Empty
            For Each sf As ObjectNamed In Me.aryVisibleFields
                ' The IIf adds a pipe only before the second and later entries, so there is no
                ' leading separator.
                AsWhole = IIf(AsWhole = String.Empty, "", AsWhole + "|") + sf.Text.Replace("   <-into->   ", ":")
            Next
            Return AsWhole
        Catch ex As Exception
            LogError.Write(ex, "")
        End Try
        ' Reached only when the loop throws; the error is logged and an empty mapping is returned.
        Return String.Empty
    End Function
    Public Overloads Function ShowDialog() As System.Windows.Forms.DialogResult
        Return MyBase.ShowDialog()
    End Function
    Private Sub ButtonOK_Click(ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles ButtonOK.Click
        Me.IsCanceled = False
        Me.Hide()
    End Sub
    Private Sub ButtonCancel_Click(ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles ButtonCancel.Click
        Me.IsCanceled = True
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Rebuilds the available list from the linked table's field descriptors. It also clears the
    ''' visible list, so calling it again discards all current mappings.
    ''' </summary>
    Public Sub PopulateListsSQL()
        Try
            Cursor.Current = Cursors.WaitCursor
            Me.aryVisibleFields.Clear()
            Me.aryAvailableFields.Clear()

            ' ToUpper makes the table match case-insensitive.
            Select Case LinkedTable.ToUpper()
                Case "CONTACT"
                    Dim fd As ContactFieldDescriptor
                    For Each f As DBFieldDescriptor In Me.HostFramework.Contacts.GetFieldDescriptors
                        fd = DirectCast(f, ContactFieldDescriptor)
                        ' Only descriptors whose ACTFieldType is one of these eight codes are
                        ' offered; the same filter is repeated in every branch below.
                        If fd.ACTFieldType = CType(1, FieldDataType) Or _
                            fd.ACTFieldType = CType(2, FieldDataType) Or _
                            fd.ACTFieldType = CType(3, FieldDataType) Or _
                            fd.ACTFieldType = CType(4, FieldDataType) Or _
                            fd.ACTFieldType = CType(8, FieldDataType) Or _
                            fd.ACTFieldType = CType(7, FieldDataType) Or _
                            fd.ACTFieldType = CType(9, FieldDataType) Or _
                            fd.ACTFieldType = CType(15, FieldDataType) Then
                            ' The list text is the DisplayName, and both the stored-value matching
                            ' and the type lookups in uiBtnAdd_Click compare against this text.
                            Me.aryAvailableFields.Add(New ObjectNamed(fd, fd.DisplayName))
                        End If
                    Next
                Case "COMPANY"
                    Dim fd As CompanyFieldDescriptor
                    For Each f As DBFieldDescriptor In Me.HostFramework.Companies.GetFieldDescriptors
                        fd = DirectCast(f, CompanyFieldDescriptor)
                        If fd.ACTFieldType = CType(1, FieldDataType) Or _
                            fd.ACTFieldType = CType(2, FieldDataType) Or _
                            fd.ACTFieldType = CType(3, FieldDataType) Or _
                            fd.ACTFieldType = CType(4, FieldDataType) Or _
                            fd.ACTFieldType = CType(8, FieldDataType) Or _
                            fd.ACTFieldType = CType(7, FieldDataType) Or _
                            fd.ACTFieldType = CType(9, FieldDataType) Or _
                            fd.ACTFieldType = CType(15, FieldDataType) Then
                            Me.aryAvailableFields.Add(New ObjectNamed(fd, fd.DisplayName))
                        End If
                    Next
                Case "GROUP"
                    Dim fd As GroupFieldDescriptor
                    For Each f As DBFieldDescriptor In Me.HostFramework.Groups.GetFieldDescriptors
                        fd = DirectCast(f, GroupFieldDescriptor)
                        If fd.ACTFieldType = CType(1, FieldDataType) Or _
                            fd.ACTFieldType = CType(2, FieldDataType) Or _
                            fd.ACTFieldType = CType(3, FieldDataType) Or _
                            fd.ACTFieldType = CType(4, FieldDataType) Or _
                            fd.ACTFieldType = CType(8, FieldDataType) Or _
                            fd.ACTFieldType = CType(7, FieldDataType) Or _
                            fd.ACTFieldType = CType(9, FieldDataType) Or _
                            fd.ACTFieldType = CType(15, FieldDataType) Then
                            Me.aryAvailableFields.Add(New ObjectNamed(fd, fd.DisplayName))
                        End If
                    Next
                Case "OPPORTUNITY"
                    Dim fd As OpportunityFieldDescriptor
                    For Each f As DBFieldDescriptor In Me.HostFramework.Opportunities.GetFieldDescriptors
                        fd = DirectCast(f, OpportunityFieldDescriptor)
                        If fd.ACTFieldType = CType(1, FieldDataType) Or _
                            fd.ACTFieldType = CType(2, FieldDataType) Or _
                            fd.ACTFieldType = CType(3, FieldDataType) Or _
                            fd.ACTFieldType = CType(4, FieldDataType) Or _
                            fd.ACTFieldType = CType(8, FieldDataType) Or _
                            fd.ACTFieldType = CType(7, FieldDataType) Or _
                            fd.ACTFieldType = CType(9, FieldDataType) Or _
                            fd.ACTFieldType = CType(15, FieldDataType) Then
                            Me.aryAvailableFields.Add(New ObjectNamed(fd, fd.DisplayName))
                        End If
                    Next
                ' Any other table name, including "Unknown", is read through EntityManager as a
                ' custom sub-entity.
                Case Else
                    Dim fd As CustomEntityFieldDescriptor
                    For Each f As DBFieldDescriptor In Me.EntityManager.GetFieldDescriptors
                        fd = DirectCast(f, CustomEntityFieldDescriptor)
                        If fd.ACTFieldType = CType(1, FieldDataType) Or _
                            fd.ACTFieldType = CType(2, FieldDataType) Or _
                            fd.ACTFieldType = CType(3, FieldDataType) Or _
                            fd.ACTFieldType = CType(4, FieldDataType) Or _
                            fd.ACTFieldType = CType(8, FieldDataType) Or _
                            fd.ACTFieldType = CType(7, FieldDataType) Or _
                            fd.ACTFieldType = CType(9, FieldDataType) Or _
                            fd.ACTFieldType = CType(15, FieldDataType) Then
                            Me.aryAvailableFields.Add(New ObjectNamed(fd, fd.DisplayName))
                        End If
                    Next
            End Select
        Catch ex As Exception
            ' On failure the error is logged and the lists are still bound below with whatever was
            ' loaded before the exception.
            LogError.Write(ex, "frmSelectColumnsSQL:PopulateLists")
        End Try

        FillAvailableList()
        FillVisibleList()
        ' The cursor is restored after the fills, including when loading failed.
        Cursor.Current = Cursors.Default
    End Sub
    Private Sub FillAvailableList()
        Try
            ' Clearing the DataSource first makes the box rebind to the same ArrayList and show
            ' its changed contents, because an ArrayList raises no change notifications.
            lbAvail.DataSource = Nothing
            ' Sorts by display text with the invariant culture; StringSort compares hyphens and
            ' apostrophes as symbols instead of ignoring them.
            Dim sortObj As New ObjectNameSort(CultureInfo.InvariantCulture.CompareInfo, CompareOptions.StringSort)
            Me.aryAvailableFields.Sort(sortObj)
            lbAvail.DataSource = Me.aryAvailableFields
            lbAvail.DisplayMember = "Text"

            ' Add is enabled only when at least one field is left to map.
            If Me.aryAvailableFields.Count > 0 Then
                uiBtnAdd.Enabled = True
            Else
                uiBtnAdd.Enabled = False
            End If
        Catch ex As Exception
            LogError.Write(ex, "frmSelectColumnsSQL:FillAvailableList")
        End Try
    End Sub
    Private Sub PopulateListsVisible()
        Try
            Dim _aryTemp As New ArrayList
            Dim SourceStrings As String = CurrentValue.ToString()
            ' Traced example: with the stored value "City:Town|Zip:Postal" and available City,
            ' State and Zip, this collects City and then Zip, in stored order, and leaves State
            ' available.
            For Each f1 As String In SourceStrings.Split("|"c)
                For Each f2 As ObjectNamed In aryAvailableFields
                    ' Only the part before the first colon is matched. A stored name with no
                    ' available field of that display text is dropped without a message.
                    If f2.Text = f1.Split(":"c)(0).ToString() Then
                        _aryTemp.Add(f2)
                    End If
                Next
            Next
            If _aryTemp.Count > 0 Then
                For Each ddn As ObjectNamed In _aryTemp
                    aryAvailableFields.Remove(ddn)
                    ' Each matching stored entry must contain a colon, because index 1 of its
                    ' split is read as the target name.
                    For Each s As String In CurrentValue.ToString().Split("|"c)
                        If ddn.Text = s.Split(":"c)(0).ToString() Then
                            ' This is the same separator that uiBtnAdd_Click appends and that
                            ' uiBtnRemove_Click and GetFieldsString look for.
                            ddn.Text = s.Split(":"c)(0).ToString() + "   <-into->   " + s.Split(":"c)(1).ToString()
                        End If
                    Next
                    ' Appending in the collected order restores the saved ordering of the
                    ' mappings.
                    aryVisibleFields.Add(ddn)
                Next
            End If
            FillAvailableList()
            FillVisibleList()
        Catch ex As Exception
            LogError.Write(ex, "frmSelectColumnsSQL:PopulateListsVisible")
        End Try
    End Sub
    Private Sub FillVisibleList()
        Try
            lbVisible.DataSource = Nothing
            ' The Remove button is enabled only while at least one mapping exists to select.
            If Not Me.aryVisibleFields Is Nothing Then
                lbVisible.DataSource = Me.aryVisibleFields
                lbVisible.DisplayMember = "Text"
            End If
            If Me.aryVisibleFields.Count > 0 Then
                uiBtnRemove.Enabled = True
            Else
                uiBtnRemove.Enabled = False
            End If
        Catch ex As Exception
            LogError.Write(ex, "frmSelectColumnsSQL:FillVisibleList")
        End Try
    End Sub

    Private Sub lbAvail_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles lbAvail.KeyPress
        ' Pressing Enter (carriage return) in the available list acts like Add, and the key is
        ' marked handled.
        If (e.KeyChar = ChrW(13)) Then
            ' The add and remove handlers ignore their arguments, so passing Nothing is enough.
            uiBtnAdd_Click(Nothing, EventArgs.Empty)
            e.Handled = True
        End If
    End Sub

    Private Sub lbAvail_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbAvail.DoubleClick
        uiBtnAdd_Click(Nothing, EventArgs.Empty)
    End Sub

    Private Sub lbVisible_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbVisible.DoubleClick
        uiBtnRemove_Click(Nothing, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Asks for a target field for the selected source field. On success it moves the field to the
    ''' end of the visible list and keeps both selections close to where they were.
    ''' </summary>
    Private Sub uiBtnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnAdd.Click

        Try
            If lbAvail.SelectedIndex <> -1 Then
                Dim iSelect As Integer = lbAvail.SelectedIndex
                Dim o As ObjectNamed = CType(lbAvail.SelectedItem, ObjectNamed)

                ' Code 1 is used when the descriptor lookup below returns Nothing.
                Dim dataType As FieldDataType = CType(1, FieldDataType)
                Select Case LinkedTable.ToUpper()
                    Case "CONTACT"
                        Dim fd As ContactFieldDescriptor
                        ' Each lookup uses the display text, because the ObjectNamed Text is the
                        ' DisplayName set in PopulateListsSQL.
                        fd = Contacts.GetContactFieldDescriptorByANY(o.Text, Me.HostFramework)
                        If Not fd Is Nothing Then
                            dataType = fd.ACTFieldType
                        End If
                    Case "COMPANY"
                        Dim fd As CompanyFieldDescriptor
                        fd = Companies.GetCompanyFieldDescriptorByANY(o.Text, Me.HostFramework)
                        If Not fd Is Nothing Then
                            dataType = fd.ACTFieldType
                        End If
                    Case "GROUP"
                        Dim fd As GroupFieldDescriptor
                        fd = Groups.GetGroupFieldDescriptorByANY(o.Text, Me.HostFramework)
                        If Not fd Is Nothing Then
                            dataType = fd.ACTFieldType
                        End If
                    Case "OPPORTUNITY"
                        Dim fd As OpportunityFieldDescriptor
                        fd = Opportunities.GetOpportunityFieldDescriptorByANYMutable(Me.HostFramework, o.Text)
                        If Not fd Is Nothing Then
                            dataType = fd.ACTFieldType
                        End If
                    Case Else
                        Dim fd As CustomEntityFieldDescriptor
                        fd = CustomSubEntity.GetFieldDescriptorByANYString(o.Text, Me.EntityManager)
                        If Not fd Is Nothing Then
                            dataType = fd.ACTFieldType
                        End If
                End Select

                ' The picker receives the source field's data type and the panel's entity name,
                ' and Using disposes it after the choice is read.
                Using f As frmSelectCustomField = New frmSelectCustomField(Me.HostFramework, dataType, Me.PanelCascadeGallanex.EntityName)

                If f.ShowDialog() = DialogResult.OK AndAlso f.GetFieldName <> String.Empty Then
                    ' The separator must match the one stripped in Remove and replaced in
                    ' GetFieldsString. If the picker is cancelled or no field is chosen, the
                    ' field stays unmapped and unmoved.
                    o.Text = o.Text & "   <-into->   " + f.GetFieldName

                    aryAvailableFields.Remove(o)
                    aryVisibleFields.Add(o)

                    FillVisibleList()
                    FillAvailableList()

                    ' The new mapping was appended, so the last visible row is selected.
                    lbVisible.SelectedIndex = lbVisible.DataSource.count - 1
                    ' Keeps the highlight at the same position in the available list. For example,
                    ' taking item 4 of 5 leaves 4 items, so index 4 is out of range and 3 is used.
                    If iSelect < lbAvail.Items.Count Then
                        lbAvail.SelectedIndex = iSelect
                    Else
                        lbAvail.SelectedIndex = (lbAvail.Items.Count - 1)
                    End If
                End If
                End Using
            End If
        Catch ex As Exception
            LogError.Write(ex, "frmSelectColumnsSQL:uiBtnAdd_Click")
        End Try

    End Sub
    Private Sub uiBtnRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnRemove.Click
        Try
            If lbVisible.SelectedIndex <> -1 Then
                Dim iSelect As Integer = lbVisible.SelectedIndex
                Dim o As ObjectNamed = CType(lbVisible.SelectedItem, ObjectNamed)

                ' This cuts the text back to the bare display name, so "City   <-into->   Town"
                ' becomes "City". The text must contain the separator, otherwise Substring throws
                ' and the error is only logged.
                o.Text = o.Text.Substring(0, o.Text.IndexOf("   <-into->   "))

                aryVisibleFields.Remove(o)

                FillVisibleList()

                ' The field rejoins the available list and FillAvailableList re-sorts it into
                ' place.
                aryAvailableFields.Add(o)

                FillAvailableList()

                lbVisible.SelectedIndex = lbVisible.Items.Count - 1
                ' Selects the row that took the removed item's place, or the new last row when the
                ' removed item was last; an empty list gives -1, which clears the selection.
                If iSelect < lbVisible.Items.Count Then
                    lbVisible.SelectedIndex = iSelect
                Else
                    lbVisible.SelectedIndex = (lbVisible.Items.Count - 1)
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "frmSelectColumnsSQL:uiBtnRemove_Click")
        End Try
    End Sub
    ''' <summary>
    ''' Swaps the selected mapping with the one above it, which changes the order GetFieldsString
    ''' produces.
    ''' </summary>
    Private Sub uiBtnMoveUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnMoveUp.Click
        Try
            Dim iSelect As Integer = lbVisible.SelectedIndex
            ' Index -1 means no selection and index 0 is already the top, so nothing moves.
            If iSelect < 1 Then Exit Sub
            Dim o As ObjectNamed = CType(lbVisible.SelectedItem, ObjectNamed)

            ' The item is removed by reference and reinserted one slot higher. For example, index
            ' 2 goes to index 1, and the item that was at 1 shifts to 2.
            aryVisibleFields.Remove(o)
            aryVisibleFields.Insert(iSelect - 1, o)

            FillVisibleList()
            If iSelect >= 1 Then
                lbVisible.SelectedIndex = iSelect - 1
            End If
        Catch ex As Exception
            LogError.Write(ex, "frmSelectColumnsSQL:uiBtnMoveUp_Click")
        End Try
    End Sub
    ''' <summary>
    ''' Swaps the selected mapping with the one below it.
    ''' </summary>
    Private Sub uiBtnMoveDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnMoveDown.Click
        Try
            Dim iSelect As Integer = lbVisible.SelectedIndex
            ' Stops when nothing is selected or the item is already last. For example, with 3
            ' items, index 2 fails the Count - 1 test.
            If iSelect < 0 OrElse iSelect >= aryVisibleFields.Count - 1 Then Exit Sub
            Dim o As ObjectNamed = CType(lbVisible.SelectedItem, ObjectNamed)

            aryVisibleFields.Remove(o)
            aryVisibleFields.Insert(iSelect + 1, o)

            FillVisibleList()
            ' The moved item now sits one row lower, so the selection follows it.
            lbVisible.SelectedIndex = iSelect + 1
        Catch ex As Exception
            LogError.Write(ex, "frmSelectColumnsSQL:uiBtnMoveDown_Click")
        End Try
    End Sub
End Class
