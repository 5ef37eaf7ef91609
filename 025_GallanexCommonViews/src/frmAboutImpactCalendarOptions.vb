' Edits the calendar settings kept as string columns of one entity DataRow. The constructor stores
' the framework, entity name and row, fills the combo boxes from the entity's custom field
' descriptors and the .dly files in a workgroup folder, and then preselects items that match
' values already in the row. OK writes the selections back into that same row only when validation
' passes, then closes with DialogResult.OK. The class only changes the row in place and does not
' save it anywhere itself.
Imports System.IO
Imports Gallanex.Common.Utilities
Imports Act.Framework.CustomEntities
Imports Gallanex.Common.Classes

Public Class frmAboutImpactCalendarOptions
    Private HostFramework As Act.Framework.ActFramework
    Private EntityName As String
    ''' <summary>
    ''' The caller's row. Both PopulateDropDowns and SavePreferences read and write it directly, so
    ''' the caller sees the changes.
    ''' </summary>
    Private drEntity As DataRow
    ''' <summary>
    ''' Stored label field names from CalendarDescription split on ";". Element 0 is for cboLabel1
    ''' and element 1 for cboLabel2.
    ''' </summary>
    Private strFields() As String

    ''' <summary>
    ''' The fields must be set before PopulateDropDowns, which reads drEntity. Setting Checked
    ''' afterwards raises CheckedChanged only when the value changes, so the combos' Enabled state
    ''' follows the switch only in that case.
    ''' </summary>
    Public Sub New(ByVal HostFramework As Act.Framework.ActFramework, ByVal EntityName As String, ByVal drEntity As DataRow)
        InitializeComponent()
        Me.HostFramework = HostFramework
        Me.EntityName = EntityName
        Me.drEntity = drEntity


        PopulateDropDowns()

        'set the calender switch from entity
        uichkCalendarSwitch.Checked = CType(IIf(Me.drEntity.Item("CalendarSwitch") = "TRUE", True, False), Boolean)

    End Sub

    ''' <summary>
    ''' Returns False without touching the row when validation fails. Text holds the shown
    ''' DisplayName, so names rather than descriptor objects are stored.
    ''' </summary>
    Private Function SavePreferences() As Boolean

        If cboStartDate.Text <> String.Empty And cboEndDate.Text <> String.Empty And cboLabel1.Text <> String.Empty And cboLabel1.Text <> "(none)" Then
            'calender switch
            drEntity.Item("CalendarSwitch") = uichkCalendarSwitch.Checked.ToString.ToUpper
            'data-entry form name
            drEntity("CalendarDataEntryForm") = cboDataEntry.Text
            'start date field name
            drEntity("CalendarStartDate") = cboStartDate.Text
            'end date field name
            drEntity("CalendarEndDate") = cboEndDate.Text
            'label field name
            Dim strCalendarDescription As String = String.Empty
            strCalendarDescription += cboLabel1.Text
            ' For example, label1 "Name" and label2 "City" give "Name;City", while label2 "(none)"
            ' gives just "Name". PopulateDropDowns splits this same format.
            strCalendarDescription += IIf(cboLabel2.Text = "(none)", "", ";" + cboLabel2.Text)
            drEntity("CalendarDescription") = strCalendarDescription

            Return True
        Else
            ' The dialog stays open because uiBtnOK_Click closes it only on True.
            MessageBox.Show("Please select the label, start and end date to use on the calendar.", "Impact", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If


    End Function

    Private Sub PopulateDropDowns()
        Try
            'set the display member to append records
            cboStartDate.DisplayMember = "DisplayName"
            cboEndDate.DisplayMember = "DisplayName"
            cboLabel1.DisplayMember = "DisplayName"
            cboLabel2.DisplayMember = "DisplayName"
            cboDataEntry.DisplayMember = "DisplayName"

            'retrieve current settings
            strFields = drEntity.Item("CalendarDescription").ToString().Split(";")

            'get entity manager
            Dim emManager As CustomSubEntityManager(Of CustomSubEntityGallanex) = Gallanex.Common.Classes.CustomSubEntity.GetEntityManager(HostFramework, EntityName)

            'vars
            Dim obj As Object
            Dim objLabel1 As Object
            Dim objLabel2 As Object
            Dim objStart As Object
            Dim objEnd As Object

            'add (none) to label1 and label2
            cboLabel1.Items.Add("(none)")
            cboLabel2.Items.Add("(none)")
            'set label1 and label2 selected item
            cboLabel1.SelectedIndex = 0
            ' This is the default when no stored label matches below. Sorting later moves items,
            ' so this index may not stay on "(none)".
            cboLabel2.SelectedIndex = 0

            'loop entity custom fields
            For Each ObjCF As CustomEntityFieldDescriptor In emManager.GetCustomEntityFieldDescriptors
                '10,12 Date
                If ObjCF.ACTFieldType = 10 Or ObjCF.ACTFieldType = 12 Then
                    cboStartDate.Items.Add(ObjCF)
                    cboEndDate.Items.Add(ObjCF)
                End If
                '16 Boolean
                '1 String
                '2 Integer
                '3 Double
                '5 Choice
                '17 Currency
                '4 LargeString
                '6 FixedString
                If ObjCF.ACTFieldType = 16 Or ObjCF.ACTFieldType = 1 Or ObjCF.ACTFieldType = 2 Or ObjCF.ACTFieldType = 3 Or ObjCF.ACTFieldType = 5 Or ObjCF.ACTFieldType = 17 Or ObjCF.ACTFieldType = 4 Or ObjCF.ACTFieldType = 6 Then
                    ' Only these ACTFieldType codes can serve as labels. Other field types are not
                    ' offered.
                    cboLabel1.Items.Add(ObjCF)
                    cboLabel2.Items.Add(ObjCF)
                End If

            Next

            'populate the data-entry form drop down
            Dim intSelection As Integer = 0
            ' Only .dly files in this entity's folder under the workgroup path are listed; a
            ' missing folder lists none.
            Dim diLayouts As New DirectoryInfo(HostFramework.SupplementalFileManager.Workgroup.Path.ToString() + "\Gallanex\Toolkit\" + EntityName)
            ' If() evaluates only the chosen branch, so GetFiles is never called on a missing
            ' folder.
            For Each objFile As FileInfo In If(diLayouts.Exists, diLayouts.GetFiles("*.dly"), New FileInfo() {})
                cboDataEntry.Items.Add(objFile.Name)
                'update the selected index if match is found
                If objFile.Name.ToUpper = drEntity("CalendarDataEntryForm").ToString.ToUpper Then
                    ' The match ignores case, so a stored "contact.DLY" selects "Contact.dly". If
                    ' several names match, the last one wins, and with no match intSelection stays
                    ' 0 (the first file).
                    intSelection = cboDataEntry.Items.Count - 1
                End If

            Next
            'update the selected index (with no .dly files none is selected and the selections below still run)
            If cboDataEntry.Items.Count > 0 Then cboDataEntry.SelectedIndex = intSelection

            'SORT Start and End
            cboStartDate.Sorted = True
            cboEndDate.Sorted = True
            ' Setting Sorted reorders the items already added, including "(none)", by their shown
            ' text.
            cboLabel1.Sorted = True
            cboLabel2.Sorted = True

            For Each objStart In cboStartDate.Items

                ' The match is exact and case-sensitive. With no match nothing is selected, Text
                ' stays empty, and SavePreferences then refuses to save.
                If (CType(objStart, CustomEntityFieldDescriptor).DisplayName = drEntity.Item("CalendarStartDate").ToString()) Then
                    cboStartDate.SelectedItem = objStart
                End If

            Next

            For Each obj In cboEndDate.Items
                If (CType(obj, CustomEntityFieldDescriptor).DisplayName = drEntity.Item("CalendarEndDate").ToString()) Then
                    cboEndDate.SelectedItem = obj
                End If
            Next

            ' Split always returns at least one element. An empty or DBNull description yields one
            ' empty string that matches no descriptor, so label1 stays on its earlier selection.
            If strFields.Length > 0 Then

                For Each objLabel1 In cboLabel1.Items
                    ' The "(none)" entry is a String, and CType to CustomEntityFieldDescriptor
                    ' would throw on it.
                    If TypeOf objLabel1 Is String Then

                        Continue For

                    Else

                        If (CType(objLabel1, CustomEntityFieldDescriptor).DisplayName = strFields(0).ToString()) Then
                            cboLabel1.SelectedItem = objLabel1
                        End If

                    End If
                Next

            End If

            If strFields.Length > 1 Then

                For Each objLabel2 In cboLabel2.Items
                    If TypeOf objLabel2 Is String Then

                        Continue For

                    Else

                        If (CType(objLabel2, CustomEntityFieldDescriptor).DisplayName = strFields(1).ToString()) Then
                            cboLabel2.SelectedItem = objLabel2
                        End If

                    End If
                Next

            Else
                ' With at most one stored label, label2 takes whichever item sorts first.
                cboLabel2.SelectedIndex = 0
            End If

            For Each objEnd In cboEndDate.Items
                If (CType(objEnd, CustomEntityFieldDescriptor).DisplayName = drEntity.Item("CalendarEndDate").ToString()) Then
                    cboEndDate.SelectedItem = objEnd
                End If
            Next


        Catch ex As Exception
            ' The error is logged and swallowed, so the dialog still opens with whatever was
            ' filled before the failure.
            LogError.Write(ex, "PopulateCustomFields")
        End Try

    End Sub

    ''' <summary>
    ''' A failed save leaves the dialog open so the user can correct the selections.
    ''' </summary>
    Private Sub uiBtnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiBtnOK.Click

        If SavePreferences() = True Then

            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()

        End If

    End Sub

    ''' <summary>
    ''' Only label1 and the two date combos follow the switch. cboLabel2 and cboDataEntry keep their
    ''' state.
    ''' </summary>
    Private Sub uichkCalendarSwitch_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uichkCalendarSwitch.CheckedChanged

        cboLabel1.Enabled = uichkCalendarSwitch.Checked
        cboEndDate.Enabled = uichkCalendarSwitch.Checked
        cboStartDate.Enabled = uichkCalendarSwitch.Checked

    End Sub
End Class
