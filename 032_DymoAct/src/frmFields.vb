' Lets the user choose which columns of a field dataset supply seven address parts and set four
' flags, keeping the choices in the first row of the "Map" table. The constructor stores both
' datasets and the mode, then fills the form from that row. The IsReturnAddress flag decides
' whether the "r"-prefixed or unprefixed map columns are read and written. OK writes the choices
' back into that same row, which is the caller's DataSet object, then closes. Cancel closes
' without writing.
Imports Act.Framework
Imports Gallanex.Common.Utilities

Public Class frmFields

    ''' <summary>
    ''' Row 0 of its "Map" table holds the saved choices and is read on load and changed in place on
    ''' OK.
    ''' </summary>
    Dim dsMap As DataSet
    ''' <summary>
    ''' Only the column names of its first table are used, as the choices offered in every box.
    ''' </summary>
    Dim dsField As DataSet
    Dim IsReturnAddress As Boolean

#Region "Startup"
    Public Sub New(dsMap As DataSet, dsField As DataSet, IsReturnAddress As Boolean)
        InitializeComponent()

        Me.dsMap = dsMap
        Me.dsField = dsField
        Me.IsReturnAddress = IsReturnAddress

        ' This runs after InitializeComponent because it fills controls that must already exist.
        PreferecnesLoad()
    End Sub
#End Region

#Region "Preferences"
    Private Sub PreferecnesSave()
        Try
            Dim e As DataRow = dsMap.Tables("Map").Rows(0)


            ' The four cr flags below are saved in both modes.
            If IsReturnAddress Then
                e.Item("rContact") = cboContact.SelectedItem
                e.Item("rCompany") = cboCompany.SelectedItem
                e.Item("rAdddr1") = cboAddr1.SelectedItem
                e.Item("rAdddr2") = cboAddr2.SelectedItem
                e.Item("rCity") = cboCity.SelectedItem
                e.Item("rState") = cboState.SelectedItem
                e.Item("rZipCode") = cboZipCode.SelectedItem

            Else
                e.Item("Contact") = cboContact.SelectedItem
                e.Item("Company") = cboCompany.SelectedItem
                e.Item("Adddr1") = cboAddr1.SelectedItem
                e.Item("Adddr2") = cboAddr2.SelectedItem
                e.Item("City") = cboCity.SelectedItem
                e.Item("State") = cboState.SelectedItem
                e.Item("ZipCode") = cboZipCode.SelectedItem
            End If

            ' Flags are stored as upper-case text, so a checked box becomes "TRUE", which is the
            ' text the load step compares against.
            e.Item("cr1") = chkcr1.Checked.ToString.ToUpper
            e.Item("cr2") = chkcr2.Checked.ToString.ToUpper
            e.Item("cr3") = chkcr3.Checked.ToString.ToUpper
            e.Item("cr4") = chkcr4.Checked.ToString.ToUpper


        Catch ex As Exception
            ' Fields assigned before the error keep their new values, since the row is not
            ' restored.
            LogError.Write(ex, "Error PreferecnesSave")
            MessageBox.Show(ex.Message, "ERROR PreferecnesSave", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub PreferecnesLoad()
        Try
            cboContact.Items.Clear()
            cboCompany.Items.Clear()
            cboAddr1.Items.Clear()
            cboAddr2.Items.Clear()
            cboCity.Items.Clear()
            cboState.Items.Clear()
            cboZipCode.Items.Clear()

            cboContact.Items.Add("<Skip>")
            cboCompany.Items.Add("<Skip>")
            cboAddr1.Items.Add("<Skip>")
            cboAddr2.Items.Add("<Skip>")
            cboCity.Items.Add("<Skip>")
            cboState.Items.Add("<Skip>")
            cboZipCode.Items.Add("<Skip>")


            ' Each box gets the same list: "<Skip>" plus every column name.
            For Each f As DataColumn In dsField.Tables(0).Columns
                cboContact.Items.Add(f.ColumnName)
                cboCompany.Items.Add(f.ColumnName)
                cboAddr1.Items.Add(f.ColumnName)
                cboAddr2.Items.Add(f.ColumnName)
                cboCity.Items.Add(f.ColumnName)
                cboState.Items.Add(f.ColumnName)
                cboZipCode.Items.Add(f.ColumnName)
            Next

            ' Sorting is turned on after the items are added, so "<Skip>" takes its alphabetical
            ' place rather than staying first.
            cboContact.Sorted = True
            cboCompany.Sorted = True
            cboAddr1.Sorted = True
            cboAddr2.Sorted = True
            cboCity.Sorted = True
            cboState.Sorted = True
            cboZipCode.Sorted = True

            Dim e As DataRow = dsMap.Tables("Map").Rows(0)

            If IsReturnAddress Then
                ' A stored name that is not among the current columns matches no item, so that box
                ' is left with no selection.
                cboContact.SelectedItem = e.Item("rContact")
                cboCompany.SelectedItem = e.Item("rCompany")
                cboAddr1.SelectedItem = e.Item("rAdddr1")
                cboAddr2.SelectedItem = e.Item("rAdddr2")
                cboCity.SelectedItem = e.Item("rCity")
                cboState.SelectedItem = e.Item("rState")
                cboZipCode.SelectedItem = e.Item("rZipCode")
            Else
                cboContact.SelectedItem = e.Item("Contact")
                cboCompany.SelectedItem = e.Item("Company")
                cboAddr1.SelectedItem = e.Item("Adddr1")
                cboAddr2.SelectedItem = e.Item("Adddr2")
                cboCity.SelectedItem = e.Item("City")
                cboState.SelectedItem = e.Item("State")
                cboZipCode.SelectedItem = e.Item("ZipCode")

            End If
            ' Only text equal to "true", in any case, checks a box. A null or empty value gives an
            ' unchecked box.
            chkcr1.Checked = IIf(e.Item("cr1").ToString.ToUpper = "TRUE", True, False)
            chkcr2.Checked = IIf(e.Item("cr2").ToString.ToUpper = "TRUE", True, False)
            chkcr3.Checked = IIf(e.Item("cr3").ToString.ToUpper = "TRUE", True, False)
            chkcr4.Checked = IIf(e.Item("cr4").ToString.ToUpper = "TRUE", True, False)

        Catch ex As Exception
            LogError.Write(ex, "Error PreferecnesLoad")
            MessageBox.Show(ex.Message, "ERROR PreferecnesLoad", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

#End Region
  
#Region "Form Level and other Buttons"
    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        ' OK is the only path that saves; Cancel leaves the map row as it was loaded.
        PreferecnesSave()
       
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

#End Region

End Class
