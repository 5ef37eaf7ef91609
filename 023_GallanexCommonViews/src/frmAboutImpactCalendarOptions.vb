' Dialog form that lets a user choose which fields of a custom sub-entity drive a calendar view,
' and writes those choices back into a DataRow supplied by the caller. The constructor stores the
' framework, entity name and row, then fills the combo boxes from the entity's field descriptors
' and from .dly files on disk, preselecting values already stored in the row. The OK button runs
' SavePreferences, which validates the selections and writes them into the row's Calendar columns.
' The dialog closes with OK only when that succeeds. Both labels are stored together in
' CalendarDescription, joined by a semicolon, and are split apart again when the form loads.
Imports Gallanex.Common.Utilities

Public Class frmAboutImpactCalendarOptions
    Private HostFramework As Act.Framework.ActFramework
    Private EntityName As String
    Private drEntity As DataRow
    ''' <summary>
    ''' Holds CalendarDescription split on ";": element 0 is matched against cboLabel1 and element 1
    ''' against cboLabel2.
    ''' </summary>
    Dim strFields() As String

    Public Sub New(ByVal HostFramework As Act.Framework.ActFramework, ByVal EntityName As String, ByVal drEntity As DataRow)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.HostFramework = HostFramework
        Me.EntityName = EntityName
        Me.drEntity = drEntity
        ' Must run after the row and entity name are assigned, because PopulateDropDowns reads
        ' both.
        PopulateDropDowns()
        ' Only the exact text "TRUE" checks the box, which matches what SavePreferences writes
        ' through ToString.ToUpper. Setting Checked raises CheckedChanged only when the value
        ' actually changes.
        uichkCalendarSwitch.Checked = IIf(Me.drEntity("CalendarSwitch") = "TRUE", True, False)

    End Sub
    Private Function SavePreferences() As Boolean
        ' Start date, end date and a real first label are required even when the switch is off;
        ' the data entry form and the second label may be left empty or "(none)".
        If cboStartDate.Text <> String.Empty And
            cboEndDate.Text <> String.Empty And
            cboLabel1.Text <> String.Empty And cboLabel1.Text <> "(none)" Then
            'Set custom view switch.
            drEntity("CalendarSwitch") = uichkCalendarSwitch.Checked.ToString.ToUpper
            drEntity("CalendarDataEntryForm") = cboDataEntry.Text
            drEntity("CalendarStartDate") = cboStartDate.Text
            drEntity("CalendarEndDate") = cboEndDate.Text
            Dim RecordName As String = String.Empty
            RecordName &= cboLabel1.Text
            ' Labels "Name" and "City" give "Name;City", while "Name" with "(none)" gives just
            ' "Name". PopulateDropDowns splits this text back on the semicolon.
            RecordName &= IIf(cboLabel2.Text = "(none)", "", ";" & cboLabel2.Text).ToString
            drEntity("CalendarDescription") = RecordName
            Return True
        Else
            MessageBox.Show("Please select the label, start and end date to use on the calendar.", "Impact", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return False
        End If
    End Function

    Private Sub PopulateDropDowns()
        Try
            'Initial list of fields to enabled process.
            cboStartDate.DisplayMember = "DisplayName"
            cboEndDate.DisplayMember = "DisplayName"
            cboLabel1.DisplayMember = "DisplayName"
            cboLabel2.DisplayMember = "DisplayName"
            cboDataEntry.DisplayMember = "DisplayName"
            strFields = drEntity("CalendarDescription").ToString.Split(";")

            Dim CustomSubEntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex)
            CustomSubEntityManager = Gallanex.Common.Classes.CustomSubEntity.GetEntityManager(HostFramework, EntityName)
            ' "(none)" is a plain string among descriptor items, which is why the label-matching
            ' loops below skip String items.
            cboLabel1.Items.Add("(none)")
            cboLabel2.Items.Add("(none)")
            cboLabel1.SelectedIndex = 0
            cboLabel2.SelectedIndex = 0
            For Each FieldDescriptor As Act.Framework.CustomEntities.CustomEntityFieldDescriptor In CustomSubEntityManager.GetCustomEntityFieldDescriptors
                ' Descriptors are sorted only by their ACTFieldType value. The date set and the
                ' label set share no value, so a field appears in at most one pair of combos.
                If FieldDescriptor.ACTFieldType = CType(10, Act.Framework.Database.FieldDataType) Or
                    FieldDescriptor.ACTFieldType = CType(12, Act.Framework.Database.FieldDataType) Then
                    cboStartDate.Items.Add(FieldDescriptor)
                    cboEndDate.Items.Add(FieldDescriptor)
                End If
                If (FieldDescriptor.ACTFieldType = CType(16, Act.Framework.Database.FieldDataType) Or
                    FieldDescriptor.ACTFieldType = CType(1, Act.Framework.Database.FieldDataType) Or
                    FieldDescriptor.ACTFieldType = CType(2, Act.Framework.Database.FieldDataType) Or
                    FieldDescriptor.ACTFieldType = CType(3, Act.Framework.Database.FieldDataType) Or
                    FieldDescriptor.ACTFieldType = CType(5, Act.Framework.Database.FieldDataType) Or
                    FieldDescriptor.ACTFieldType = CType(17, Act.Framework.Database.FieldDataType) Or
                    FieldDescriptor.ACTFieldType = CType(4, Act.Framework.Database.FieldDataType) Or
                    FieldDescriptor.ACTFieldType = CType(6, Act.Framework.Database.FieldDataType)) Then
                    cboLabel1.Items.Add(FieldDescriptor)
                    cboLabel2.Items.Add(FieldDescriptor)
                End If

            Next
            Dim intCurrentForm As Integer = 0
            Dim di As IO.DirectoryInfo = New IO.DirectoryInfo(HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Gallanex\Toolkit\" & EntityName)
            ' A missing folder yields an empty array, so the loop simply adds nothing.
            Dim aryFi As IO.FileInfo() = If(di.Exists, di.GetFiles("*.dly"), New IO.FileInfo() {})
            Dim fi As IO.FileInfo
            For Each fi In aryFi
                cboDataEntry.Items.Add(fi.Name)
                ' The match ignores case: with A.dly and B.dly listed and "b.DLY" stored,
                ' intCurrentForm becomes 1. With no match, the first file stays selected.
                If fi.Name.ToUpper = drEntity("CalendarDataEntryForm").ToString.ToUpper Then
                    intCurrentForm = cboDataEntry.Items.Count - 1
                End If
            Next

            ' With no .dly files, no form is selected and the selections below still run.
            If cboDataEntry.Items.Count > 0 Then cboDataEntry.SelectedIndex = intCurrentForm

            ' Sorting happens after the items are added. The selections below match by object, so
            ' the new order does not affect them.
            cboStartDate.Sorted = True
            cboEndDate.Sorted = True
            cboLabel1.Sorted = True
            cboLabel2.Sorted = True
            ' DisplayName must match the stored text exactly, including case. With no match
            ' nothing is selected, and SavePreferences refuses until the user picks a date.
            For Each i In cboStartDate.Items
                If CType(i, Act.Framework.CustomEntities.CustomEntityFieldDescriptor).DisplayName = drEntity("CalendarStartDate").ToString Then cboStartDate.SelectedItem = i
            Next
            For Each i In cboEndDate.Items
                If CType(i, Act.Framework.CustomEntities.CustomEntityFieldDescriptor).DisplayName = drEntity("CalendarEndDate").ToString Then cboEndDate.SelectedItem = i
            Next
            ' Splitting an empty description still gives one empty element, so this branch runs
            ' even when nothing was saved before.
            If strFields.Length > 0 Then
                For Each l In cboLabel1.Items
                    If TypeOf l Is String Then
                        'do nothing.
                    Else
                        If CType(l, Act.Framework.CustomEntities.CustomEntityFieldDescriptor).DisplayName = strFields(0).ToString Then cboLabel1.SelectedItem = l

                    End If
                Next

            End If
            If strFields.Length > 1 Then
                For Each l As Object In cboLabel2.Items
                    If TypeOf l Is String Then
                        'do nothing.
                    Else
                        If CType(l, Act.Framework.CustomEntities.CustomEntityFieldDescriptor).DisplayName = strFields(1).ToString Then cboLabel2.SelectedItem = l

                    End If
                Next
            Else
                ' With only one stored label, cboLabel2 goes back to its first item in the sorted
                ' list.
                cboLabel2.SelectedIndex = 0
            End If
            For Each o In cboEndDate.Items
                If CType(o, Act.Framework.CustomEntities.CustomEntityFieldDescriptor).DisplayName = drEntity("CalendarEndDate").ToString Then cboEndDate.SelectedItem = o
            Next

        Catch ex As Exception
            ' Any exception stops filling partway, and the form still opens with whatever was
            ' loaded by then.
            LogError.Write(ex, "PopulateCustomFields")
        End Try

    End Sub
    Private Sub uiBtnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiBtnOK.Click
        ' When validation fails, the form stays open with the warning shown and the row is left
        ' untouched.
        If SavePreferences() Then
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub


    Private Sub uichkCalendarSwitch_CheckedChanged(sender As Object, e As EventArgs) Handles uichkCalendarSwitch.CheckedChanged
        ' Only these three combos follow the switch; cboLabel2 and cboDataEntry keep their Enabled
        ' state.
        cboLabel1.Enabled = uichkCalendarSwitch.Checked
        cboEndDate.Enabled = uichkCalendarSwitch.Checked
        cboStartDate.Enabled = uichkCalendarSwitch.Checked
    End Sub


End Class
