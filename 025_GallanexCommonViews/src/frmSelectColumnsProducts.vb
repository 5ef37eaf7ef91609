' Lets the user choose which columns of a GridEX grid of opportunity products are shown, and in
' what order. ShowDialog first adds a hidden column for each opportunity product custom field the
' grid lacks. It then splits the columns offered in the field chooser into a visible list and an
' available list. Each ArrayList is mirrored index for index by its list box, so the button
' handlers use a list box's selected index to find the column. Visibility and position reach the
' grid only on OK, but auto-resize, frozen columns and Name word wrap are written to the grid as
' soon as their controls change.
Option Explicit On 

Imports System
Imports Gallanex.Common.Classes
Imports Gallanex.Common.GridEx
Imports Act.Framework
Imports Act.Framework.CustomEntities
Imports Janus.Windows.GridEX

Public Class frmSelectColumnsProducts

    ''' <summary>
    ''' Hidden columns offered for adding. FillAvailableList sorts this list by caption, so its
    ''' order matches lbAvail. It stays Nothing until the first add.
    ''' </summary>
    Private mAvailableFields As ArrayList

    ''' <summary>
    ''' Columns to show, in the user's order, matching lbVisible index for index. On OK this order
    ''' becomes each column's Position.
    ''' </summary>
    Private mVisibleFields As ArrayList

    ''' <summary>
    ''' Host objects from the constructor: HostFramework supplies the custom field descriptors, and
    ''' PreferencesEntity is read while filling the available list.
    ''' </summary>
    Dim HostApplication As Act.UI.ActApplication
    Dim HostFramework As ActFramework
    Dim PreferencesEntity As Preferences_View

    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As ActFramework, ByVal PreferencesEntity As Preferences_View)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()


        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.PreferencesEntity = PreferencesEntity

    End Sub

#Region "Properties"

    Private mGrid As Janus.Windows.GridEX.GridEX
    ''' <summary>
    ''' ShowDialog(grid) assigns mGrid directly, replacing any grid set through this property.
    ''' </summary>
    Public Property Grid() As Janus.Windows.GridEX.GridEX
        Get
            Return mGrid
        End Get

        Set(ByVal Value As Janus.Windows.GridEX.GridEX)
            mGrid = Value
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Any exception during setup is shown as a warning, and the dialog still opens with whatever
    ''' the lists hold by then.
    ''' </summary>
    Public Overloads Function ShowDialog(ByVal grid As Janus.Windows.GridEX.GridEX) As DialogResult

        Try
            'default the grid
            Me.mGrid = grid

            'set the list box display member
            Me.lbAvail.DisplayMember = "Caption"
            Me.lbVisible.DisplayMember = "Caption"

            'Check to see if the custom entity field columns exist.  if they do not - create
            Dim cfd As CustomEntityFieldDescriptor
            Dim col As GridEXColumn

            Dim i As Integer

            ' Custom columns are keyed as "OPPORTUNITYPRODUCT " plus the upper-cased display name,
            ' so a field shown as "Warranty" gets the key "OPPORTUNITYPRODUCT WARRANTY". New ones
            ' are hidden but offered in the chooser, which puts them in the available list.
            For Each cfd In HostFramework.Products.OpportunityProductManager.GetCustomEntityFieldDescriptors

                If mGrid.RootTable.Columns("OPPORTUNITYPRODUCT " & cfd.DisplayName.ToUpper) Is Nothing Then
                    col = Nothing
                    col = GridExFunctions.GridExColumnCreate(mGrid, cfd.ACTFieldType, "OPPORTUNITYPRODUCT", "OPPORTUNITYPRODUCT " & cfd.DisplayName.ToUpper, cfd.DisplayName, cfd.DisplayName, True, True)
                    col.Visible = False
                    col.ShowInFieldChooser = True
                End If

            Next

            'loop visible columns
            For i = 0 To mGrid.RootTable.Columns.Count - 1
                ' Walking by display position makes the visible list start in the grid's current
                ' column order.
                col = mGrid.RootTable.Columns.GetColumnInPosition(i)

                Dim foundcustomfield As Boolean = False
                For Each cfd In HostFramework.Products.OpportunityProductManager.GetCustomEntityFieldDescriptors
                    If ("OPPORTUNITYPRODUCT " & cfd.DisplayName.ToUpper) = col.DataMember Then
                        foundcustomfield = True
                        col.ShowInFieldChooser = True
                        Exit For
                    End If
                Next

                ' Every visible column is offered in the chooser, so it shows up in the visible
                ' list. A hidden column appears only if it was already offered or is a custom
                ' field.
                If Not col.Visible = False Then col.ShowInFieldChooser = True
            Next

            ' Passing refresh False avoids rebuilding a list box per column; both lists are filled
            ' once after this loop.
            For i = 0 To grid.RootTable.Columns.Count - 1
                col = grid.RootTable.Columns.GetColumnInPosition(i)
                If col.ShowInFieldChooser Then
                    If col.Visible Then
                        Me.AddVisibleField(col, False)
                    Else
                        Me.AddAvailableField(col, False)
                    End If
                End If
            Next

            '--set checkbox
            Try
                ' Errors from this lookup are swallowed so the rest of the setup still runs.
                ' Setting CheckState raises chkMultiLine_CheckedChanged, which writes the same
                ' WordWrap value back.
                If Not mGrid.RootTable.Columns("OPPORTUNITYPRODUCT Name") Is Nothing Then
                    If mGrid.RootTable.Columns("OPPORTUNITYPRODUCT Name").WordWrap Then
                        Me.chkMultiLine.CheckState = CheckState.Checked
                    Else
                        Me.chkMultiLine.CheckState = CheckState.Unchecked
                    End If

                End If
            Catch ex As Exception

            End Try


            Me.FillAvailableList()
            Me.FillVisibleList()

            ' Setting Checked raises chkAutoSize_CheckedChanged, which writes ColumnAutoResize to
            ' the grid. The frozen column spinner stays disabled while auto-resize is on.
            If Me.mGrid.ColumnAutoResize Then
                Me.chkAutoSize.Checked = True
                Me.spnFrozen.Enabled = False
            Else
                Me.spnFrozen.Enabled = True
            End If

            ' Setting Value raises spnFrozen_ValueChanged, which writes FrozenColumns back to the
            ' grid.
            Me.spnFrozen.Value = Me.mGrid.FrozenColumns

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Impact", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

        ' Shows the form modally through the base parameterless ShowDialog.
        Return Me.ShowDialog

    End Function


    ''' <summary>
    ''' Bulk loading passes refresh False; single moves pass True to redraw the list box at once.
    ''' </summary>
    Private Sub AddAvailableField(ByVal column As GridEXColumn, ByVal refresh As Boolean)
        If mAvailableFields Is Nothing Then mAvailableFields = New ArrayList
        mAvailableFields.Add(column)
        If refresh Then FillAvailableList()
    End Sub

    ''' <summary>
    ''' Sorts mAvailableFields in place by caption, using invariant-culture StringSort, and then
    ''' rebuilds lbAvail from it, so a list box index is always a valid index into the sorted
    ''' ArrayList.
    ''' </summary>
    Private Sub FillAvailableList()
        'clear the container
        Me.lbAvail.Items.Clear()

        'populate values
        Dim col As GridEXColumn

        If mAvailableFields IsNot Nothing Then
            Dim CI As System.Globalization.CompareInfo = Globalization.CultureInfo.InvariantCulture.CompareInfo

            Dim PullProductPeopleFields As Boolean = IIf(PreferencesEntity.GetValue("PullProductFields") = "TRUE", True, False)
            Dim DisplayProductPeopeFields As String = PreferencesEntity.GetValue("DisplayProductFields").ToString.ToUpper

            Dim myComp As GridEx.Sorting.ColumnCaptionSort = New GridEx.Sorting.ColumnCaptionSort(System.Globalization.CultureInfo.InvariantCulture.CompareInfo, System.Globalization.CompareOptions.StringSort)

            mAvailableFields.Sort(myComp)
        End If

        If Not mAvailableFields Is Nothing Then
            For Each col In mAvailableFields
                Me.lbAvail.Items.Add(Me.GetColumnFriendlyName(col))
            Next
        End If

        ' Selecting the first entry keeps Add usable; with an empty list, Add is disabled.
        If Me.lbAvail.Items.Count > 0 Then
            Me.lbAvail.SelectedIndex = 0
            Me.uiBtnAdd.Enabled = True
        Else
            Me.uiBtnAdd.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Appends, so a newly added column always goes to the end of the visible order.
    ''' </summary>
    Private Sub AddVisibleField(ByVal column As GridEXColumn, ByVal refresh As Boolean)
        If mVisibleFields Is Nothing Then mVisibleFields = New ArrayList
        mVisibleFields.Add(column)
        If refresh Then FillVisibleList()
    End Sub

    ''' <summary>
    ''' Unlike the available list, this one is never sorted, so the user's ordering is kept.
    ''' </summary>
    Private Sub FillVisibleList()

        'clear the container
        Me.lbVisible.Items.Clear()

        'populate
        Dim col As GridEXColumn

        If Not mVisibleFields Is Nothing Then
            For Each col In mVisibleFields
                Me.lbVisible.Items.Add(Me.GetColumnFriendlyName(col))
            Next
        End If

        If Me.lbVisible.Items.Count > 0 Then
            Me.lbVisible.SelectedIndex = 0
            Me.uiBtnRemove.Enabled = True
        Else
            Me.uiBtnRemove.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' With three entries, index 0 disables Up and enables Down, and index 2 does the reverse.
    ''' </summary>
    Private Sub lbVisible_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbVisible.SelectedIndexChanged
        Me.uiBtnMoveUp.Enabled = Me.lbVisible.SelectedIndex > 0
        Me.uiBtnMoveDown.Enabled = Me.lbVisible.SelectedIndex < Me.lbVisible.Items.Count - 1
    End Sub

    ''' <summary>
    ''' Double-clicking an entry does the same as the Add or Remove button.
    ''' </summary>
    Private Sub lbAvail_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbAvail.DoubleClick
        Me.uiBtnAdd_Click(Nothing, EventArgs.Empty)
    End Sub

    Private Sub lbVisible_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbVisible.DoubleClick
        Me.uiBtnRemove_Click(Nothing, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' A column with an empty caption and a Tag shows its Tag text, "Category" is shown as
    ''' "ID/Status", and any other column shows its caption.
    ''' </summary>
    Public Function GetColumnFriendlyName(ByVal column As GridEXColumn) As String

        'check if a column dat member exists - if not then a relationship exists
        If (column.Caption.Length = 0) And Not column.Tag Is Nothing Then
            Return CStr(column.Tag)
        Else
            'check the actual column name against list
            Dim name As String
            name = column.Caption

            If name = "Category" Then

                Return "ID/Status"

            Else : Return column.Caption
            End If

        End If

    End Function

    ''' <summary>
    ''' Moves the selected available column to the end of the visible list, then selects the nearest
    ''' remaining available entry.
    ''' </summary>
    Private Sub uiBtnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnAdd.Click

        If Me.lbAvail.SelectedIndex <> -1 Then

            Dim idx As Integer
            idx = Me.lbAvail.SelectedIndex

            Dim field As GridEXColumn

            field = CType(Me.mAvailableFields(idx), GridEXColumn)

            mAvailableFields.Remove(field)

            ' Removing one item from a sorted list keeps it sorted, so the rebuilt lbAvail lines
            ' up with the ArrayList again.
            Me.FillAvailableList()

            Me.AddVisibleField(field, True)

            Me.lbVisible.SelectedIndex = Me.lbVisible.Items.Count - 1

            ' With four available entries and the last one (index 3) added, three remain. Since 3
            ' is not less than 3, the selection falls back to index 2.
            If idx < Me.lbAvail.Items.Count Then
                Me.lbAvail.SelectedIndex = idx
            Else
                Me.lbAvail.SelectedIndex = Me.lbAvail.Items.Count - 1
            End If

        End If

    End Sub

    ''' <summary>
    ''' Returns the selected visible column to the available list and keeps the visible selection
    ''' near where it was.
    ''' </summary>
    Private Sub uiBtnRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnRemove.Click

        If Me.lbVisible.SelectedIndex <> -1 Then

            Dim idx As Integer
            idx = Me.lbVisible.SelectedIndex

            Dim field As GridEXColumn

            field = CType(Me.mVisibleFields(idx), GridEXColumn)

            mVisibleFields.Remove(field)

            Me.FillVisibleList()

            Me.AddAvailableField(field, True)

            ' The refresh re-sorted the available list, so the returned column's new index has to
            ' be looked up rather than assumed to be last.
            Me.lbAvail.SelectedIndex = Me.mAvailableFields.IndexOf(field)

            If idx < Me.lbVisible.Items.Count Then
                Me.lbVisible.SelectedIndex = idx
            Else
                Me.lbVisible.SelectedIndex = Me.lbVisible.Items.Count - 1
            End If

        End If

    End Sub

    ''' <summary>
    ''' Relies on the Up button being enabled only when the index is above 0. With A,B,C and C
    ''' (index 2) selected, removing it gives A,B, inserting at 1 gives A,C,B, and index 1 is
    ''' selected.
    ''' </summary>
    Private Sub uiBtnMoveUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnMoveUp.Click

        Dim idx As Integer
        idx = Me.lbVisible.SelectedIndex

        Dim field As GridEXColumn
        field = CType(Me.mVisibleFields(idx), GridEXColumn)

        mVisibleFields.Remove(field)
        mVisibleFields.Insert(idx - 1, field)

        Me.FillVisibleList()

        Me.lbVisible.SelectedIndex = idx - 1

    End Sub

    ''' <summary>
    ''' With A,B,C and A (index 0) selected, removing it gives B,C, inserting at 1 gives B,A,C, and
    ''' index 1 is selected.
    ''' </summary>
    Private Sub uiBtnMoveDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnMoveDown.Click

        Dim idx As Integer
        idx = Me.lbVisible.SelectedIndex

        Dim field As GridEXColumn
        field = CType(Me.mVisibleFields(idx), GridEXColumn)

        mVisibleFields.Remove(field)
        mVisibleFields.Insert(idx + 1, field)

        Me.FillVisibleList()

        Me.lbVisible.SelectedIndex = idx + 1

    End Sub

    ''' <summary>
    ''' Hides every available column, then shows the visible ones with Position 0, 1, 2… in list
    ''' order before closing.
    ''' </summary>
    Private Sub uiBtnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnOK.Click

        Dim field As GridEXColumn
        Dim position As Integer

        ' set all the unwanted fields as invisible
        If Not Me.mAvailableFields Is Nothing Then
            For Each field In mAvailableFields
                field.Visible = False
            Next
        End If

        ' now set all the wanted fields as visible
        If Not Me.mVisibleFields Is Nothing Then
            position = 0
            For Each field In Me.mVisibleFields
                field.Visible = True
                field.Position = position
                position += 1
            Next
        End If

        Me.Close()

    End Sub

    Private Sub chkAutoSize_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAutoSize.CheckedChanged

        ' Applied to the grid immediately, not deferred to OK. The frozen column spinner is
        ' disabled while auto-resize is on.
        Me.mGrid.ColumnAutoResize = sender.Checked
        If Me.mGrid.ColumnAutoResize Then
            Me.spnFrozen.Enabled = False
        Else
            Me.spnFrozen.Enabled = True
        End If

    End Sub


    Private Sub uiBtnDetails_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnDetails.Click

        If Me.lbVisible.SelectedIndex <> -1 Then

            Dim idx As Integer
            idx = Me.lbVisible.SelectedIndex

            Dim field As GridEXColumn

            field = CType(Me.mVisibleFields(idx), GridEXColumn)

            ' Opens the detail dialog for the selected visible column; Using disposes the form
            ' after it closes.
            Using form As New GridEx.frmSelectColumnDetails(field)

            form.ShowDialog()
            End Using

        End If

    End Sub


    Private Sub spnFrozen_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles spnFrozen.ValueChanged
        ' Writes FrozenColumns to the grid as soon as the spinner changes.
        Me.mGrid.FrozenColumns = CInt(sender.value)
    End Sub

    Private Sub chkMultiLine_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkMultiLine.CheckedChanged

        ' Has no effect when the grid has no "OPPORTUNITYPRODUCT Name" column.
        If Not mGrid.RootTable.Columns("OPPORTUNITYPRODUCT Name") Is Nothing Then
            If chkMultiLine.CheckState = CheckState.Checked Then
                mGrid.RootTable.Columns("OPPORTUNITYPRODUCT Name").WordWrap = True


            Else
                mGrid.RootTable.Columns("OPPORTUNITYPRODUCT Name").WordWrap = False
            End If

        End If

    End Sub
End Class
