' Lets the user choose how each object on a DYMO label is filled, and keeps those choices as a
' "Map" table in an XML DataSet file. The constructor reads the map file, lists the label's
' objects and the first field table's columns, then sets control states. Choosing an object first
' writes back the row of the previously chosen object (CurrentRow), then loads the new object's
' "Map" row into the radio buttons. Only objects that already have a row in that table are edited.
' OK writes the whole DataSet back to the same path.
Imports DymoSDK.Interfaces
Imports System.IO

Public Class frmMap
    Private DymoLabel As IDymoLabel
    Private dsFields As DataSet
    ''' <summary>
    ''' Holds the map read from MapFilePath; it is also handed to frmFields, so edits made there are
    ''' saved with this form's.
    ''' </summary>
    Private dsMap As New DataSet
    Private MapFilePath As String
    Dim currentPrefs As New ArrayList()
    ''' <summary>
    ''' Row of the object currently shown, or Nothing if that object has no "Map" row; SaveRow
    ''' writes the radio choice into it.
    ''' </summary>
    Private CurrentRow As DataRow
    Dim IsReturnAddress As Boolean
    Dim openFields As Boolean

    Sub New(ByVal DymoLabel As IDymoLabel, ByVal dsfield As DataSet, ByVal mapFileName As String, ByVal IsReturnAddress As Boolean, ByVal openFields As Boolean)

        ' This call is required by the designer.
        InitializeComponent()

        Me.DymoLabel = DymoLabel

        dsFields = dsfield

        Me.MapFilePath = mapFileName

        Me.IsReturnAddress = IsReturnAddress

        Me.openFields = openFields

        ' Must run before PopulateDropDowns, because selecting the first object there fires
        ' cboObjects_SelectedIndexChanged, which reads dsMap.
        LoadMap()

        PopulateDropDowns()

        UpdateUI()
    End Sub

    Private Sub LoadMap()

        Try

            ' With no file, dsMap stays empty, so no object finds a row and nothing is edited
            ' until a file exists.
            If File.Exists(MapFilePath) = True Then

                dsMap.ReadXml(MapFilePath)

            End If

        Catch ex As Exception

            MessageBox.Show(ex.Message, "ERROR LoadMap", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub RadOther_CheckedChanged(sender As Object, e As EventArgs) Handles RadOther.CheckedChanged
        UpdateUI()
    End Sub
    Private Sub radDynamic_CheckedChanged(sender As Object, e As EventArgs) Handles radDynamic.CheckedChanged
        UpdateUI()
    End Sub

    ''' <summary>
    ''' The field-mapping buttons appear only for the two address choices; the combo and text box
    ''' are editable only for their own options.
    ''' </summary>
    Private Sub UpdateUI()
        ' Disableing form elements based on what control field is selected. 
        bntFieldRad1.Visible = radAddress.Checked
        bntFieldRad2.Visible = radReturnAddress.Checked

        cboFields.Enabled = RadOther.Checked
        txtDynamic.Enabled = radDynamic.Checked
    End Sub

    Private Sub PopulateDropDowns()
        Try

            cboObjects.Items.Clear()

            ' Fill Object Combo

            For Each obj As ILabelObject In DymoLabel.GetLabelObjects()

                ' The Rectangle case is empty, so rectangles are not listed; every other type,
                ' including unlisted ones via Case Else, is added by name.
                Select Case obj.Type
                    Case TypeObject.Address
                        cboObjects.Items.Add(obj.Name)
                    Case TypeObject.Barcode2D
                        cboObjects.Items.Add(obj.Name)
                    Case TypeObject.Graphic
                        cboObjects.Items.Add(obj.Name)
                    Case TypeObject.Line
                        cboObjects.Items.Add(obj.Name)
                    Case TypeObject.Rectangle
                    Case TypeObject.Shape
                        cboObjects.Items.Add(obj.Name)
                    Case TypeObject.Table
                        cboObjects.Items.Add(obj.Name)
                    Case TypeObject.Text
                        cboObjects.Items.Add(obj.Name)
                    Case Else
                        cboObjects.Items.Add(obj.Name)
                End Select
            Next

            ' Setup object.

            If cboObjects.Items.Count > 0 Then cboObjects.SelectedIndex = 0

            ' Fill Field Combo

            cboFields.Items.Clear()

            ' Only the first table's column names are offered; a DataSet without tables throws
            ' here and is reported by the message box.
            For Each col As DataColumn In dsFields.Tables(0).Columns

                cboFields.Items.Add(col.ColumnName)
            Next

            ' Setting Sorted after filling reorders the items alphabetically before the first one
            ' is selected.
            cboFields.Sorted = True

            ' Setup Field.

            cboFields.SelectedIndex = 0

        Catch ex As Exception

            MessageBox.Show(ex.Message, "ERROR UpdateUI", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' The codes 1 to 5 written here are the same ones cboObjects_SelectedIndexChanged reads back
    ''' to pick a radio button.
    ''' </summary>
    Private Sub SaveRow()
        Try
            If CurrentRow IsNot Nothing Then
                If radAddress.Checked Then
                    CurrentRow("ReplaceType") = 1
                    CurrentRow("ReplaceValue") = "{ADDRESS}"

                ElseIf radReturnAddress.Checked Then
                    CurrentRow("ReplaceType") = 2
                    CurrentRow("ReplaceValue") = "{RETURN ADDRESS}"
                ElseIf RadOther.Checked Then
                    CurrentRow("ReplaceType") = 3
                    CurrentRow("ReplaceValue") = cboFields.SelectedItem

                ElseIf radDynamic.Checked Then
                    CurrentRow("ReplaceType") = 4
                    CurrentRow("ReplaceValue") = txtDynamic.Text
                ElseIf radNoChange.Checked Then
                    CurrentRow("ReplaceType") = 5
                    CurrentRow("ReplaceValue") = String.Empty
                End If

                ' The schema is written too, so ReadXml restores the columns with their types; the
                ' whole file is rewritten on every save.
                dsMap.WriteXml(MapFilePath, XmlWriteMode.WriteSchema)

            End If
        Catch ex As Exception

            MessageBox.Show(ex.Message, "ERROR SaveRow", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub cboObjects_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboObjects.SelectedIndexChanged

        Try
            ' Saving before CurrentRow is cleared stores the edits of the object being left, not
            ' the one being selected.
            SaveRow()
            CurrentRow = Nothing

            ' Clearing these keeps a previous object's field or text from showing for an object
            ' whose row does not set them.
            cboFields.SelectedIndex = -1
            txtDynamic.Text = ""

            If dsMap.Tables.Contains("Map") Then
            For Each row As DataRow In dsMap.Tables("Map").Rows
                ' The first row whose ObjectName equals the selected name wins. For example,
                ' ReplaceType 3 with ReplaceValue "City" checks RadOther and selects "City" in the
                ' field list.
                If row("ObjectName") = cboObjects.SelectedItem Then

                    Select Case Convert.ToInt16(row("ReplaceType"))
                        Case 1
                            radAddress.Checked = True
                        Case 2
                            radReturnAddress.Checked = True
                        Case 3
                            RadOther.Checked = True
                            cboFields.SelectedItem = row("ReplaceValue").ToString()

                        Case 4
                            radDynamic.Checked = True
                            txtDynamic.Text = row("ReplaceValue").ToString()
                        Case 5
                            radNoChange.Checked = True
                    End Select
                    CurrentRow = row
                    Exit For
                End If
            Next
            End If

        Catch ex As Exception

            MessageBox.Show(ex.Message, "ERROR cboObjects", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        SaveRow()

        ' Save Map

        dsMap.WriteXml(MapFilePath, XmlWriteMode.WriteSchema)

        Me.Close()

    End Sub
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        Me.Close()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles bntFieldRad1.Click
        ' The dialog edits this same dsMap; the flag is False here and True for bntFieldRad2.
        Dim mapFields As New DymoAct.frmFields(dsMap, dsFields, False)
        mapFields.ShowDialog()
        mapFields.Dispose()
    End Sub

    Private Sub radAddress_CheckedChanged(sender As Object, e As EventArgs) Handles radAddress.CheckedChanged
        UpdateUI()
    End Sub

    Private Sub radReturnAddress_CheckedChanged(sender As Object, e As EventArgs) Handles radReturnAddress.CheckedChanged
        UpdateUI()
    End Sub

    Private Sub bntFieldRad2_Click(sender As Object, e As EventArgs) Handles bntFieldRad2.Click
        Dim mapFields As New DymoAct.frmFields(dsMap, dsFields, True)
        mapFields.ShowDialog()
        mapFields.Dispose()
    End Sub
End Class
