''' <summary>
''' Lets the user choose which columns of a product grid are shown and in what order, and set
''' auto-resize, frozen columns and word wrap on the product name column. ShowDialog takes the grid
''' and adds hidden columns for any custom opportunity-product fields the grid lacks. It then splits
''' the columns offered in the field chooser into a visible list, kept in grid position order, and
''' an available list. The add, remove and move handlers edit these two lists and redraw the list
''' boxes, whose indices match list positions. Visibility and order reach the grid only in the OK
''' handler, while the auto-size, frozen and multiline controls write to the grid as soon as they
''' change.
''' </summary>
Public Class frmSelectColumnsProducts : Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

    ''' <summary>
    ''' Hidden columns the user can add. The list is created on first add, so it stays Nothing when
    ''' no column is hidden, and the fill and OK code check for that. It is re-sorted by caption on
    ''' each fill, so lbAvail index i is element i.
    ''' </summary>
    Private mAvailableFields As ArrayList
    ''' <summary>
    ''' Visible columns in the order they will take in the grid. lbVisible index i is element i,
    ''' which every button handler relies on.
    ''' </summary>
    Private mVisibleFields As ArrayList
    Private HostApplication As Act.UI.ActApplication
    Private HostFramework As Act.Framework.ActFramework
    Private PreferencesEntity As Gallanex.Common.Classes.Preferences_View

    ''' <summary>
    ''' HostFramework supplies the custom field descriptors read in ShowDialog, and
    ''' PreferencesEntity is read in FillAvailableList.
    ''' </summary>
    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal PreferencesEntity As Gallanex.Common.Classes.Preferences_View)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization code after InitializeComponent() call.

        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.PreferencesEntity = PreferencesEntity

    End Sub


    Private mGrid As Janus.Windows.GridEX.GridEX

    Public Property Grid() As Janus.Windows.GridEX.GridEX
        Get
            Return mGrid
        End Get
        Set(ByVal Value As Janus.Windows.GridEX.GridEX)
            mGrid = Value
        End Set
    End Property

    ''' <summary>
    ''' Hides the base ShowDialog so the grid is supplied first. Any exception during setup is shown
    ''' in a message box, and the dialog still opens with whatever lists were built.
    ''' </summary>
    Public Overloads Function ShowDialog(ByVal grid As Janus.Windows.GridEX.GridEX) As DialogResult

        'Force localInst.Collection of available fields and visible fields depending on the order they apear on GridEx control
        '-----------------------------------------------------------------------------------------------------------------------

        Try

            mGrid = grid
            lbAvail.DisplayMember = "Caption"
            lbVisible.DisplayMember = "Caption"

            Dim column As Janus.Windows.GridEX.GridEXColumn

            'ADD
            For Each cfd As Act.Framework.CustomEntities.CustomEntityFieldDescriptor In HostFramework.Products.OpportunityProductManager.GetCustomEntityFieldDescriptors()

                'Add custom fields created through the UserDefinedTableSchemaViewer
                If mGrid.RootTable.Columns("OPPORTUNITYPRODUCT " & cfd.DisplayName.ToUpper) Is Nothing Then

                    ' Custom columns are keyed "OPPORTUNITYPRODUCT " plus the upper-cased display
                    ' name. For example, a field shown as "Serial No" is looked up as
                    ' "OPPORTUNITYPRODUCT SERIAL NO" and is only created when that key is missing.
                    Dim col As Janus.Windows.GridEX.GridEXColumn = Nothing

                    ' Call common function for creating col
                    col = Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(mGrid, cfd.ACTFieldType, "OPPORTUNITYPRODUCT", "OPPORTUNITYPRODUCT " & cfd.DisplayName.ToUpper, cfd.DisplayName, cfd.DisplayName, True, True)
                    ' New columns start hidden but are offered in the chooser, so the split below
                    ' puts them in the available list.
                    col.Visible = False
                    col.ShowInFieldChooser = True

                End If

            Next

            ' GetColumnInPosition walks columns by display position rather than collection index,
            ' so the visible list built later follows the grid's current order.
            For i As Integer = 0 To mGrid.RootTable.Columns.Count - 1

                column = mGrid.RootTable.Columns.GetColumnInPosition(i)

                Dim IsOppVisibleCustomEntity As Boolean = False
                For Each cfd As Act.Framework.CustomEntities.CustomEntityFieldDescriptor In HostFramework.Products.OpportunityProductManager.GetCustomEntityFieldDescriptors()

                    'custom entity columns are always shown in the field chooser
                    If "OPPORTUNITYPRODUCT " & cfd.DisplayName.ToUpper = column.DataMember Then
                        ' Matching on DataMember with the same key forces custom fields into the
                        ' chooser even if the grid had excluded them.
                        IsOppVisibleCustomEntity = True
                        column.ShowInFieldChooser = True
                        Exit For
                    End If
                Next

                If Not IsOppVisibleCustomEntity And Not column.Visible Then

                End If

                'Show visibility AND hidden fields to available list
                If column.Visible Then column.ShowInFieldChooser = True

            Next


            'Create visible columns list
            For i As Integer = 0 To grid.RootTable.Columns.Count - 1

                ' A column with ShowInFieldChooser False joins neither list, so the OK handler
                ' never changes its visibility or position.
                column = grid.RootTable.Columns.GetColumnInPosition(i)

                'Show visibility AND hidden fields to available list
                If column.ShowInFieldChooser Then
                    If column.Visible Then
                        ' Refresh is False because both boxes are filled once, after this loop.
                        AddVisibleField(column, False)
                    Else
                        AddAvailableField(column, False)
                    End If
                End If

            Next

            ' CHECK MULTILINE 
            Try
                ' The current word wrap of the name column seeds the checkbox. Errors here are
                ' swallowed so the rest of the setup still runs.
                If Not mGrid.RootTable.Columns("OPPORTUNITYPRODUCT Name") Is Nothing Then
                    If mGrid.RootTable.Columns("OPPORTUNITYPRODUCT Name").WordWrap = True Then
                        chkMultiLine.CheckState = CheckState.Checked
                    Else
                        chkMultiLine.CheckState = CheckState.Unchecked
                    End If
                End If
            Catch ex As Exception

            End Try



            FillAvailableList()
            FillVisibleList()

            ' Setting Checked raises chkAutoSize_CheckedChanged, which writes the same value back
            ' to the grid.
            If mGrid.ColumnAutoResize Then
                chkAutoSize.Checked = True
                spnFrozen.Enabled = False
            Else
                spnFrozen.Enabled = True
            End If
            ' Setting Value raises spnFrozen_ValueChanged, which writes the same count back to
            ' FrozenColumns. A count outside the spinner's range throws, and the outer Catch
            ' reports it.
            spnFrozen.Value = Convert.ToDecimal(mGrid.FrozenColumns)

        Catch ex As Exception

            MessageBox.Show(ex.Message, "Impact", MessageBoxButtons.OK, MessageBoxIcon.Warning)

        End Try


        'Show Dialog
        '-----------
        Return MyBase.ShowDialog()

    End Function

    ''' <summary>
    ''' Appends without sorting. The sort happens in FillAvailableList, so callers that pass refresh
    ''' False must fill later.
    ''' </summary>
    Private Sub AddAvailableField(ByVal column As Janus.Windows.GridEX.GridEXColumn, ByVal refresh As Boolean)

        If mAvailableFields Is Nothing Then mAvailableFields = New ArrayList

        mAvailableFields.Add(column)

        If refresh Then FillAvailableList()

    End Sub

    ''' <summary>
    ''' Sorts mAvailableFields in place before listing, so box and list stay index-aligned. It
    ''' selects the first item and enables Add only when the box is non-empty.
    ''' </summary>
    Private Sub FillAvailableList()

        lbAvail.Items.Clear()

        If Not mAvailableFields Is Nothing Then

            Dim c As Janus.Windows.GridEX.GridEXColumn
            Dim compare As System.Globalization.CompareInfo = System.Globalization.CultureInfo.InvariantCulture.CompareInfo
            Dim DisplayOppProductFields As Boolean = IIf(Me.PreferencesEntity.GetValue("PullProductFields") = "TRUE", True, False)
            Dim OpportunityProductFields As String = Me.PreferencesEntity.GetValue("DisplayProductFields").ToString.ToUpper

            ' Orders the column objects themselves, not the box strings, using invariant-culture
            ' string-sort comparison.
            Dim mSort As New Gallanex.Common.GridEx.Sorting.ColumnCaptionSort(System.Globalization.CultureInfo.InvariantCulture.CompareInfo, Globalization.CompareOptions.StringSort)
            mAvailableFields.Sort(mSort)

            For Each c In mAvailableFields
                lbAvail.Items.Add(GetColumnFriendlyName(c))
            Next
        End If


        If lbAvail.Items.Count > 0 Then
            lbAvail.SelectedIndex = 0
            uiBtnAdd.Enabled = True
        Else
            uiBtnAdd.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Appends to the end, so a newly added column becomes the last visible one.
    ''' </summary>
    Private Sub AddVisibleField(ByVal column As Janus.Windows.GridEX.GridEXColumn, ByVal refresh As Boolean)

        If mVisibleFields Is Nothing Then mVisibleFields = New ArrayList

        mVisibleFields.Add(column)

        If refresh Then FillVisibleList()

    End Sub

    ''' <summary>
    ''' Lists without sorting, keeping the order the user set with the move buttons.
    ''' </summary>
    Private Sub FillVisibleList()

        lbVisible.Items.Clear()

        If Not mVisibleFields Is Nothing Then

            Dim c As Janus.Windows.GridEX.GridEXColumn
            For Each c In mVisibleFields
                lbVisible.Items.Add(GetColumnFriendlyName(c))
            Next
        End If

        If lbVisible.Items.Count > 0 Then
            lbVisible.SelectedIndex = 0
            uiBtnRemove.Enabled = True
        Else
            uiBtnRemove.Enabled = False
        End If

    End Sub


    ''' <summary>
    ''' For example, with 3 items and index 2 selected, Up is enabled and Down is disabled because 2
    ''' &lt; 2 is false. This keeps the move handlers inside the list bounds.
    ''' </summary>
    Private Sub lbVisible_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbVisible.SelectedIndexChanged

        uiBtnMoveUp.Enabled = (lbVisible.SelectedIndex > 0)
        uiBtnMoveDown.Enabled = (lbVisible.SelectedIndex < lbVisible.Items.Count - 1)

    End Sub

    Private Sub lbAvail_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbAvail.DoubleClick

        uiBtnAdd_Click(Nothing, EventArgs.Empty)

    End Sub

    Private Sub lbVisible_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbVisible.DoubleClick

        uiBtnRemove_Click(Nothing, EventArgs.Empty)

    End Sub

    ''' <summary>
    ''' Falls back to the Tag text only when the caption is empty and a Tag exists. The caption
    ''' "Category" is shown as "ID/Status", and any other caption is shown as is.
    ''' </summary>
    Public Function GetColumnFriendlyName(ByVal column As Janus.Windows.GridEX.GridEXColumn) As String

        If column.Caption.Length = 0 And Not column.Tag Is Nothing Then
            Return CStr(column.Tag)
        Else
            Select Case column.Caption
                Case "Category" : Return "ID/Status"
                Case Else
                    Return column.Caption
            End Select
        End If

    End Function

    ''' <summary>
    ''' Moves the selected column to the end of the visible list, then keeps the same index selected
    ''' in the available box. For example, taking i=4 from 5 items leaves 4, so the selection moves
    ''' to index 3; an emptied box gets -1.
    ''' </summary>
    Private Sub uiBtnAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiBtnAdd.Click

        'check that a column is selected 
        If lbAvail.SelectedIndex = -1 Then Return

        Dim i As Integer = lbAvail.SelectedIndex
        Dim column As Janus.Windows.GridEX.GridEXColumn = mAvailableFields.Item(i)

        mAvailableFields.Remove(column)

        FillAvailableList()
        AddVisibleField(column, True)
        lbVisible.SelectedIndex = (lbVisible.Items.Count - 1)
        If i < lbAvail.Items.Count Then
            lbAvail.SelectedIndex = i
        Else
            lbAvail.SelectedIndex = lbAvail.Items.Count - 1
        End If

    End Sub

    ''' <summary>
    ''' The returned column is re-sorted into the available list, so its new index has to be found
    ''' with IndexOf after the refresh.
    ''' </summary>
    Private Sub uiBtnRemove_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiBtnRemove.Click

        '    check that a column is selected 
        If lbVisible.SelectedIndex = -1 Then Return

        Dim i As Integer = lbVisible.SelectedIndex
        Dim column As Janus.Windows.GridEX.GridEXColumn = mVisibleFields.Item(i)

        mVisibleFields.Remove(column)

        FillVisibleList()
        AddAvailableField(column, True)
        lbAvail.SelectedIndex = mAvailableFields.IndexOf(column)
        If i < lbVisible.Items.Count Then
            lbVisible.SelectedIndex = i
        Else
            lbVisible.SelectedIndex = lbVisible.Items.Count - 1
        End If

    End Sub

    ''' <summary>
    ''' Depends on Up being disabled at index 0. For i=2, the column is removed and reinserted at 1,
    ''' then the selection follows it.
    ''' </summary>
    Private Sub uiBtnMoveUp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiBtnMoveUp.Click

        Dim i As Integer = lbVisible.SelectedIndex
        Dim column As Janus.Windows.GridEX.GridEXColumn = mVisibleFields.Item(i)
        mVisibleFields.Remove(column)
        mVisibleFields.Insert(i - 1, column)
        FillVisibleList()
        lbVisible.SelectedIndex = (i - 1)

    End Sub

    ''' <summary>
    ''' Depends on Down being disabled at the last index, so i+1 is at most the count after the
    ''' removal.
    ''' </summary>
    Private Sub uiBtnMoveDown_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiBtnMoveDown.Click

        Dim i As Integer = lbVisible.SelectedIndex
        Dim column As Janus.Windows.GridEX.GridEXColumn = mVisibleFields.Item(i)
        mVisibleFields.Remove(column)
        mVisibleFields.Insert(i + 1, column)
        FillVisibleList()
        lbVisible.SelectedIndex = (i + 1)

    End Sub

    ''' <summary>
    ''' Commits the choice by hiding available columns and showing visible ones with Position 0, 1,
    ''' 2 in list order. Cancelling skips this, but auto-size, frozen and multiline changes are
    ''' already applied.
    ''' </summary>
    Private Sub uiBtnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiBtnOK.Click

        Dim column As Janus.Windows.GridEX.GridEXColumn

        If Not mAvailableFields Is Nothing Then
            For Each column In mAvailableFields
                column.Visible = False
            Next
        End If

        If Not mVisibleFields Is Nothing Then
            Dim i As Integer = 0
            For Each column In mVisibleFields
                column.Visible = True
                column.Position = i
                i = i + 1
            Next
        End If

        Me.Close()

    End Sub

    ''' <summary>
    ''' Applies straight to the grid. The frozen spinner is disabled while auto-resize is on.
    ''' </summary>
    Private Sub chkAutoSize_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkAutoSize.CheckedChanged

        mGrid.ColumnAutoResize = chkAutoSize.Checked

        If mGrid.ColumnAutoResize Then
            spnFrozen.Enabled = False
        Else
            spnFrozen.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Opens the details form only for the selected visible column, not for an available one.
    ''' </summary>
    Private Sub uiBtnDetails_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiBtnDetails.Click
        'check that a column is selected 
        If lbVisible.SelectedIndex = -1 Then Return

        Dim i As Integer = lbVisible.SelectedIndex
        Dim column As Janus.Windows.GridEX.GridEXColumn = DirectCast(mVisibleFields(i), Janus.Windows.GridEX.GridEXColumn)

        Using formatform As New Gallanex.Common.GridEx.frmSelectColumnDetails(column)
            formatform.ShowDialog()
        End Using

    End Sub

    ''' <summary>
    ''' Writes the frozen column count to the grid immediately, converting the spinner's Decimal to
    ''' Integer.
    ''' </summary>
    Private Sub spnFrozen_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles spnFrozen.ValueChanged

        mGrid.FrozenColumns = Convert.ToInt32(spnFrozen.Value)

    End Sub

    ''' <summary>
    ''' Acts only on the "OPPORTUNITYPRODUCT Name" column and does nothing when the grid has no such
    ''' column.
    ''' </summary>
    Private Sub chkMultiLine_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkMultiLine.CheckedChanged

        If Not mGrid.RootTable.Columns("OPPORTUNITYPRODUCT Name") Is Nothing Then
            If chkMultiLine.CheckState = CheckState.Checked Then
                mGrid.RootTable.Columns("OPPORTUNITYPRODUCT Name").WordWrap = True
            Else
                mGrid.RootTable.Columns("OPPORTUNITYPRODUCT Name").WordWrap = False
            End If
        End If

    End Sub
End Class
