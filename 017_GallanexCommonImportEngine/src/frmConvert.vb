' Lists custom sub-entity tables in a grid so the user can pair each parent table with a child
' table and a child field, then copies that field's value into every child record's
' ParentEntityID, with the parent table name going into ParentEntityName. The constructor stores
' the framework, the preferences and an optional table before it fills the grid. When a table is
' passed in, the rows arrive prefilled and preference keys are written for each one; otherwise
' every table starts with "(none)" and the user picks from dropdowns, where DropDownHide fills the
' field list. ConvertTables walks the grid rows and calls UpdateChildTable for each row that is
' checked and linked, and both share the two-bar progress window held in oProgressBarDual.
Imports Act.Framework
Imports Act.Framework.Constants
Imports Act.Framework.CustomEntities
Imports Act.Framework.ComponentModel
Imports Act.Shared
Imports Act.Shared.Collections
Imports Act.Shared.Extensions
Imports Act.Framework.MutableEntities
Imports Act.Framework.Reflection
Imports Act.Shared.Conversions

Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities


Public Class frmConvert

#Region " C O N S T R U C T O R "

  ''' <summary>
  '''	 Initialises a new instance of the <see cref="frmConvert"/> class.
  ''' </summary>
  ''' <param name="HostFramework"></param>
  ''' <param name="Preferences"></param>
  ''' <param name="tl_dt"></param>
  ''' <remarks>
  ''' </remarks>
  Public Sub New(ByVal HostFramework As ActFramework, ByVal Preferences As Object, ByVal tl_dt As DataTable)

    ' This call is required by the Windows Form Designer.
    Me.InitializeComponent()

    ' Host Framework
    Me.HostFramework = HostFramework
    ' The cast throws if Preferences is not a Preferences_Impact; PopulateCustomTablesList, called
    ' next, writes its per-row keys through this field.
    Me.Preferences = CType(Preferences, Preferences_Impact)

    ' tl_dt
    Me.tl_dt = tl_dt

    ' Load table
    Me.PopulateCustomTablesList()

    ' Index 0 is the overwrite-everything mode that UpdateChildTable tests for each record.
    cboOverwrite.SelectedIndex = 0

  End Sub

#End Region

#Region " P R I V A T E   M E T H O D S "

  ''' <summary>
  '''	 The Convert tables.
  ''' </summary>    
  ''' <remarks>
  ''' </remarks>
  Private Sub ConvertTables()

    Try

      ' Exiting here still runs the Finally block, which re-enables the form and disposes the
      ' progress window held in the field.
      If (Me.HostFramework Is Nothing) Then Exit Sub
      If Not (Me.HostFramework.IsLoggedOn) Then Exit Sub

      ' The dialog stays disabled while the run is in progress.
      Me.Enabled = False

      ' A new progress window replaces the current one. Bar 1 counts grid rows, and
      ' UpdateChildTable resets bar 2 for each child table.
      Me.oProgressBarDual = New frmProgressBarDualwithTitle()
      Me.oProgressBarDual.ProgressBar1.Maximum = gridexParentChild.RowCount
      Me.oProgressBarDual.Text = "Upgrading custom tables"
      Me.oProgressBarDual.lbl2.Text = "Locating children"
      Me.oProgressBarDual.ProgressBar1.Value = 0
      Me.oProgressBarDual.Show(CType(Me, IWin32Window))
      Me.oProgressBarDual.Invalidate()
      Application.DoEvents()

      Dim iCount As Integer

      iCount = 0
      Dim grdRow As Janus.Windows.GridEX.GridEXRow
      ' Every row, checked or not, steps bar 1 and then pauses; with 20 rows the loop sleeps for
      ' at least ten seconds.
      For lngIndex As Integer = 0 To gridexParentChild.RowCount - 1

        grdRow = gridexParentChild.GetRow(lngIndex)

        ' Update progress
        Me.oProgressBarDual.ProgressBar1.PerformStep()
        Me.oProgressBarDual.lbl2.Text = Gallanex.Common.Utilities.Strings.ProperCase(grdRow.Cells("ParentTable").Value.ToString) & " / " & Gallanex.Common.Utilities.Strings.ProperCase(grdRow.Cells("ChildTable").Value.ToString)
        Application.DoEvents()
        Threading.Thread.Sleep(500)

        If (grdRow.IsChecked = True) Then

          ' Update
          If (grdRow.Cells("ChildTable").Value.ToString <> "(none)") Then
            ' ParentField holds either a display name chosen in the dropdown or the
            ' ChildTableField value from the passed-in table.
            UpdateChildTable(grdRow.Cells("ParentTable").Value.ToString, grdRow.Cells("ChildTable").Value.ToString, grdRow.Cells("ParentField").Value.ToString)
            iCount += 1
          End If

        End If

      Next

      Me.oProgressBarDual.Visible = False

      ' iCount counts checked rows that have a child table. Record failures inside
      ' UpdateChildTable are logged there, so those rows still count.
      If iCount = 0 Then
        MessageBox.Show("Nothing selected to upgrade" & vbCr & vbCr & " Please select the child table in the '(none)' column.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
      Else
        MessageBox.Show("Upgrade completed.                                           " & vbCr & vbCr & iCount.ToString & " parent/child relation updated.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
      End If

    Catch ex As Exception
      ' Errors go to the log rather than to the user, and the Finally block still re-enables the
      ' dialog.
      LogError.Write(ex, "ConvertTables")
    Finally
      Me.Enabled = True
      Me.oProgressBarDual.Dispose()
    End Try

  End Sub

  ''' <summary>
  '''	 Sets the parent entity ID and name on every record of the child table.
  ''' </summary>
  ''' <remarks></remarks>
  Private Sub UpdateChildTable(ByVal ParentTable As String, ByVal ChildTable As String, ByVal ParentField As String)

    Try

      ' Get custom table.
      Dim dr As CustomEntityDescriptor = Nothing
      ' If the child table name does not resolve, the method does nothing.
      dr = Classes.CustomSubEntity.GetCustomEntityDescriptor(Me.HostFramework, ChildTable)

      If (dr Is Nothing = False) Then

        Dim msm As CustomSubEntityManager(Of CustomSubEntityGallanex) = Nothing
        msm = Me.HostFramework.CustomEntities.GetSubEntityManager(Of CustomSubEntityGallanex)(dr)

        ' Passing Nothing for both arguments loads the table's records in one list, and bar 2's
        ' maximum is taken from its count.
        Dim lstChild As CustomEntityList(Of CustomSubEntityGallanex) = msm.GetCustomEntities(Nothing, Nothing)

        oProgressBarDual.ProgressBar2.Value = 0
        oProgressBarDual.ProgressBar2.Maximum = lstChild.Count
        oProgressBarDual.lbl2.Text = ParentTable & " / " & ChildTable
        oProgressBarDual.Invalidate()
        Application.DoEvents()

        ' The three descriptors are looked up once per table rather than once per record, and the
        ' lookup accepts the display name that the dropdown stores.
        Dim fdParentField As CustomEntityFieldDescriptor = CType(Classes.CustomSubEntity.GetFieldDescriptorByANYString(ParentField, msm), CustomEntityFieldDescriptor)

        ' Parent entity ID field
        Dim fdParentEntityID As CustomEntityFieldDescriptor
        fdParentEntityID = CType(Classes.CustomSubEntity.GetFieldDescriptorByANYString("ParentEntityID", msm), CustomEntityFieldDescriptor)

        ' Set parent/child field
        Dim fdParentEntityName As CustomEntityFieldDescriptor
        fdParentEntityName = CType(Classes.CustomSubEntity.GetFieldDescriptorByANYString("ParentEntityName", msm), CustomEntityFieldDescriptor)

        For Each sub1 As CustomSubEntityGallanex In lstChild

          Try

            oProgressBarDual.ProgressBar2.PerformStep()

            ' A record whose link field is empty is skipped in both modes.
            Dim objPValue As Object = fdParentField.GetValue(sub1)

            If (objPValue Is Nothing = False) Then
              ' Index 0 ("Convert all") updates every record with a non-null link value; index 1
              ' updates only records whose parent entity ID is still empty.
              Dim blnNewVals As Boolean = CBool(cboOverwrite.SelectedIndex = 0 OrElse String.IsNullOrEmpty(Convert.ToString(fdParentEntityID.GetValue(sub1))))
              ' In mode 1, a record whose ParentEntityID already holds a value such as "42" is
              ' left unchanged.
              If (blnNewVals = True) Then
                fdParentEntityID.SetValue(sub1, objPValue.ToString)
                fdParentEntityName.SetValue(sub1, ParentTable)
                ' Each record is saved on its own, so an exception here is logged and the loop
                ' moves on to the next record.
                sub1.Update()
              End If
            End If

          Catch ex As Exception
            LogError.Write(ex, "UpdateChildTable:Child")
          End Try

        Next

      End If

    Catch ex As Exception
      LogError.Write(ex, "UpdateChildTable")
    End Try

  End Sub

  ''' <summary>
  '''	 Fills the parent field list when a child table is selected.
  ''' </summary>
  ''' <param name="sender"></param>
  ''' <param name="e"></param>
  ''' <remarks>
  ''' </remarks>
  Private Sub gridexParentChild_DropDownHide(ByVal sender As System.Object, ByVal e As Janus.Windows.GridEX.DropDownHideEventArgs) Handles gridexParentChild.DropDownHide

    Try

      ' Only the ChildTable column does work; picking a ParentField needs no follow-up.
      Select Case e.Column.Key

        Case "ChildTable"

          ' Closing the dropdown without a choice leaves the existing field list alone.
          If Not e.ValueSelected Then Exit Sub

          Dim grdRow As Janus.Windows.GridEX.GridEXRow = Nothing
          grdRow = Me.gridexParentChild.GetRow()

          ' Reads the current row's value for this column, which is the table just chosen.
          Dim strTable As String = CType(gridexParentChild.GetValue(e.Column), String)
          gridexParentChild.RootTable.Columns("ParentField").HasValueList = True
          ' The value list belongs to the column, not the row, so each pick replaces the field
          ' choices for every row.
          gridexParentChild.RootTable.Columns("ParentField").ValueList.Clear()

          Dim dr As CustomEntityDescriptor = Nothing
          dr = Classes.CustomSubEntity.GetCustomEntityDescriptor(Me.HostFramework, strTable)

          If (dr Is Nothing = False) Then

            Dim msm As CustomSubEntityManager(Of CustomSubEntityGallanex) = Nothing
            msm = Me.HostFramework.CustomEntities.GetSubEntityManager(Of CustomSubEntityGallanex)(dr)

            For Each sub1 As CustomEntityFieldDescriptor In msm.GetFieldDescriptors
              ' The display name is used as both value and text; UpdateChildTable turns it back
              ' into a descriptor through GetFieldDescriptorByANYString.
              gridexParentChild.RootTable.Columns("ParentField").ValueList.Add(New Janus.Windows.GridEX.GridEXValueListItem(sub1.DisplayName, sub1.DisplayName))
            Next

          End If

          ' Sorting runs after the refill, so the list is in order even when the table did not
          ' resolve and the list is empty.
          gridexParentChild.RootTable.Columns("ParentField").ValueList.Sort()

        Case "ParentField"

      End Select

    Catch ex As Exception
      LogError.Write(ex, "gridexParentChild_DropDownHide")
    End Try

  End Sub

  ''' <summary>
  '''	 Populate List.
  ''' </summary>
  ''' <remarks>
  ''' </remarks>
  Private Sub PopulateCustomTablesList()

    Try

      ' When not logged on, the grid is left without a data source.
      If Not (Me.HostFramework.IsLoggedOn) Then Exit Sub

      ' If a DATATABLE was passed in then use this to populate
      If tl_dt Is Nothing = False Then

        Dim grdDataTable As DataTable
        grdDataTable = New DataTable("GridEXParentChild")

        grdDataTable.Columns.Add("ParentTable", GetType(String))
        grdDataTable.Columns.Add("ChildTable", GetType(String))
        grdDataTable.Columns.Add("ParentField", GetType(String))

        For Each drSource As DataRow In tl_dt.Rows
          ' Only add items with Child Field names...
          If drSource("ChildTableField").ToString <> String.Empty Then

            grdDataTable.Rows.Add(New Object() {drSource("ParentTableName").ToString, drSource("ChildTableName").ToString, drSource("ChildTableField").ToString})

            Dim sTag As String
            ' Child first, then parent, both upper-cased: child "Orders" with parent "Contacts"
            ' gives keys such as "ConvertedID.ORDERS CONTACTS.ParentTableName".
            sTag = drSource("ChildTableName").ToString.ToUpper & " " & drSource("ParentTableName").ToString.ToUpper
            Preferences.SetValue("ConvertedID." & sTag & ".ParentTableName", drSource("ParentTableName").ToString)
            Preferences.SetValue("ConvertedID." & sTag & ".ParentTableDisplayField", drSource("ParentTableDisplayField").ToString)
            Preferences.SetValue("ConvertedID." & sTag & ".ParentTableDisplayFieldDisplayName", drSource("ParentTableDisplayFieldDisplayName").ToString)

          End If
        Next

        ' The grid rows come straight from the passed-in table, and every row has a child table
        ' already set.
        gridexParentChild.SetDataBinding(grdDataTable, "")

      Else

        ' "(none)" goes in first so a row can stay unlinked; ConvertTables skips such rows.
        gridexParentChild.RootTable.Columns("ChildTable").HasValueList = True
        gridexParentChild.RootTable.Columns("ChildTable").ValueList.Clear()
        gridexParentChild.RootTable.Columns("ChildTable").ValueList.Add(New Janus.Windows.GridEX.GridEXValueListItem("(none)", "(none)"))

        'Fill the destination plugin custom table name combobox
        Dim dt As DataTable
        dt = New DataTable("GridEXParentChild")

        dt.Columns.Add("ParentTable", GetType(String))
        dt.Columns.Add("ChildTable", GetType(String))
        dt.Columns.Add("ParentField", GetType(String))

        ' This iterates through the custom tables...
        For Each ced As CustomEntityDescriptor In HostFramework.CustomEntities.GetCustomSubEntities()

          Dim strTableName As String = ced.Name.ToString
          strTableName = ced.Name.ToString

          ' Hide stuff here from the lookup table converter
          If strTableName <> "TOOLKITEXTENDED_OPPORTUN" And strTableName <> "GALLANEX_RELATION" And strTableName <> "TOOLKITEXTENDED_ACTIVITY" And strTableName <> "TOOLKITEXTENDED_ACTV" Then
            ' Custom tables
            dt.Rows.Add(New Object() {strTableName, "(none)", "(none)"})
            gridexParentChild.RootTable.Columns("ChildTable").ValueList.Add(New Janus.Windows.GridEX.GridEXValueListItem(strTableName, strTableName))
          End If

        Next

        ' The sort covers "(none)" together with the table names.
        gridexParentChild.RootTable.Columns("ChildTable").ValueList.Sort()

        ' Binding a new table replaces the previous data source, so choices made earlier are lost.
        gridexParentChild.SetDataBinding(dt, "")

      End If

    Catch ex As Exception
      LogError.Write(ex, "PopulateCustomTablesList")
    End Try

  End Sub

#End Region

#Region " P R I V A T E   E V E N T S "

  ''' <summary>
  '''	 Reloads the custom tables list.
  ''' </summary>
  ''' <param name="sender"></param>
  ''' <param name="e"></param>
  ''' <remarks></remarks>
  Private Sub Refresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    ' Rebuilding the grid discards the child and field choices made so far, and with a passed-in
    ' table it rewrites the same preference keys.
    Me.PopulateCustomTablesList()
  End Sub

  Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnCancel.Click
    ' Closes without converting; records already updated stay changed.
    Me.Close()
  End Sub

  Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnConvert.Click
    ' The form is disabled for the whole run, so this cannot start a second time while a run is in
    ' progress.
    Me.ConvertTables()
  End Sub

#End Region

#Region " P R I V A T E   V A R I A B L E S "

  Private HostFramework As ActFramework
  Private Preferences As Preferences_Impact
  Private tl_dt As DataTable
  ''' <summary>
  ''' The initialiser means the field is never Nothing, so the Dispose in ConvertTables' Finally
  ''' block has an instance even on an early exit.
  ''' </summary>
  Private oProgressBarDual As New frmProgressBarDualwithTitle

#End Region

End Class
