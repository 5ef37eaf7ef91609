' Fills the calendar designer's drop-downs for one custom entity: start and end date fields, two
' label fields, four group fields and the data entry layout file. The field lists come from the
' entity manager's field descriptors, split by type code, and the layouts come from .dly files in
' the entity's workgroup folder. Saved choices are then selected again: dates and labels from the
' drEntityProject row, and groups from per-database preference keys. All items are added before
' the lists are sorted, and choices are restored only after sorting.
Imports System.IO
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports Act.Framework
Imports Gallanex.UI.Designer.Namespace_wrapper
Imports Gallanex.Common.Toolkit
Imports Gallanex.Common.Data
Imports Gallanex.Common.Dashboards
Imports Act.Shared.Licensing
Imports Gallanex.Common.DocEngine

Partial Public Class frmDesignerCal
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

#Region "Classes/Structures/Types/Enums/Delegate"
    Public Delegate Sub CustomEventArgs()
#End Region


#Region "Public Variables"

#End Region
#Region "Functions/Subs"

#Region "General"
    Private Sub PopulateProjectDropDowns(ByVal EntityName As String)
        Try

            ' DisplayMember makes descriptor items show their DisplayName, while the "(none)"
            ' string items show as themselves.
            cboStartDate.DisplayMember = "DisplayName"
            cboEndDate.DisplayMember = "DisplayName"
            cboLabel1.DisplayMember = "DisplayName"
            cboLabel2.DisplayMember = "DisplayName"
            cboDataEntry.DisplayMember = "DisplayName"

            cboGroup1.DisplayMember = "DisplayName"
            cboGroup2.DisplayMember = "DisplayName"
            cboGroup3.DisplayMember = "DisplayName"
            cboGroup4.DisplayMember = "DisplayName"


            ' Kept on the form, not in a local. For example, "Subject;Owner" gives {"Subject",
            ' "Owner"}, used below for label 1 and label 2.
            strFieldsProject = drEntityProject.Item("CalendarDescription").ToString.Split(";"c)
            ' This manager's field descriptors supply every field list below.
            Dim em = Gallanex.Common.Classes.CustomSubEntity.GetEntityManager(HostFramework, EntityName)

            ' Only the label and group lists get a "(none)" placeholder, so those choices can be
            ' left empty. The start and end lists hold only descriptors.
            cboLabel1.Items.Add("(none)")
            cboLabel2.Items.Add("(none)")
            cboGroup1.Items.Add("(none)")
            cboGroup2.Items.Add("(none)")
            cboGroup3.Items.Add("(none)")
            cboGroup4.Items.Add("(none)")

            cboLabel1.SelectedIndex = 0
            cboLabel2.SelectedIndex = 0

            cboGroup1.SelectedIndex = 0
            cboGroup2.SelectedIndex = 0
            cboGroup3.SelectedIndex = 0
            cboGroup4.SelectedIndex = 0

            For Each fld As CustomEntities.CustomEntityFieldDescriptor In em.GetCustomEntityFieldDescriptors
                ' Fields of type code 10 or 12 become start and end candidates. A field can land
                ' in both groups of lists or in neither.
                If fld.ACTFieldType = CType(10, Act.Framework.Database.FieldDataType) Or fld.ACTFieldType = CType(12, Act.Framework.Database.FieldDataType) Then
                    cboStartDate.Items.Add(fld)
                    cboEndDate.Items.Add(fld)
                End If

                ' These eight type codes feed the label and group lists together, so all six lists
                ' offer the same fields.
                If fld.ACTFieldType = CType(16, Act.Framework.Database.FieldDataType) _
                    Or fld.ACTFieldType = CType(1, Act.Framework.Database.FieldDataType) _
                    Or fld.ACTFieldType = CType(2, Act.Framework.Database.FieldDataType) _
                    Or fld.ACTFieldType = CType(3, Act.Framework.Database.FieldDataType) _
                    Or fld.ACTFieldType = CType(5, Act.Framework.Database.FieldDataType) _
                    Or fld.ACTFieldType = CType(17, Act.Framework.Database.FieldDataType) _
                    Or fld.ACTFieldType = CType(4, Act.Framework.Database.FieldDataType) _
                    Or fld.ACTFieldType = CType(6, Act.Framework.Database.FieldDataType) Then
                    cboLabel1.Items.Add(fld)
                    cboLabel2.Items.Add(fld)


                    cboGroup1.Items.Add(fld)
                    cboGroup2.Items.Add(fld)
                    cboGroup3.Items.Add(fld)
                    cboGroup4.Items.Add(fld)

                End If
            Next
            ' Stays 0 when no file matches the saved form name, so the first layout found is
            ' picked.
            Dim intLoadDefault As Integer = 0
            ' The layouts live per entity under the workgroup folder. A missing folder, or one
            ' without .dly files, leaves the layout list empty with nothing selected.
            Dim diLayouts As New DirectoryInfo(HostFramework.SupplementalFileManager.Workgroup.Path.ToString + "\Gallanex\Toolkit\" & EntityName)
            If diLayouts.Exists Then
                For Each fi As FileInfo In diLayouts.GetFiles("*.dly")
                    cboDataEntry.Items.Add(fi.Name)
                    ' The match ignores case. With files "A.dly" and "Tasks.dly" and a saved
                    ' "TASKS.DLY", the index becomes 1.
                    If (fi.Name.ToUpper = drEntityProject.Item("CalendarDataEntryForm").ToString.ToUpper) Then
                        intLoadDefault = cboDataEntry.Items.Count - 1
                    End If
                Next
            End If
            ' Guarded because setting SelectedIndex 0 on an empty ComboBox throws.
            If cboDataEntry.Items.Count > 0 Then cboDataEntry.SelectedIndex = intLoadDefault
            ' cboDataEntry is not sorted, so intLoadDefault still points at the file it matched.
            cboStartDate.Sorted = True
            cboEndDate.Sorted = True
            cboLabel1.Sorted = True
            cboLabel2.Sorted = True
            cboGroup1.Sorted = True
            cboGroup2.Sorted = True
            cboGroup3.Sorted = True
            cboGroup4.Sorted = True
            ' Sorting clears the selection, so "(none)" is selected again before the saved choices.
            cboLabel1.SelectedItem = "(none)"
            cboLabel2.SelectedItem = "(none)"
            cboGroup1.SelectedItem = "(none)"
            cboGroup2.SelectedItem = "(none)"
            cboGroup3.SelectedItem = "(none)"
            cboGroup4.SelectedItem = "(none)"

            ' The loop does not stop at a match, so if two descriptors share a DisplayName, the
            ' later one in sorted order is selected.
            For Each drDS As Object In cboStartDate.Items
                If CType(drDS, CustomEntities.CustomEntityFieldDescriptor).DisplayName = drEntityProject.Item("CalendarStartDate").ToString Then
                    cboStartDate.SelectedItem = drDS
                End If
            Next

            For Each drDS As Object In cboEndDate.Items
                If CType(drDS, CustomEntities.CustomEntityFieldDescriptor).DisplayName = drEntityProject.Item("CalendarEndDate").ToString Then
                    cboEndDate.SelectedItem = drDS
                End If
            Next

            If strFieldsProject.Length > 0 Then
                For Each drDS As Object In cboLabel1.Items
                    ' String items are skipped, because casting the "(none)" placeholder to a
                    ' descriptor would throw.
                    If TypeOf (drDS) Is String Then
                    ElseIf CType(drDS, CustomEntities.CustomEntityFieldDescriptor).DisplayName = strFieldsProject(0).ToString Then
                        cboLabel1.SelectedItem = drDS
                    End If
                Next
            End If

            If strFieldsProject.Length > 1 Then
                For Each drDS As Object In cboLabel2.Items
                    If TypeOf (drDS) Is String Then
                    ElseIf CType(drDS, CustomEntities.CustomEntityFieldDescriptor).DisplayName = strFieldsProject(1).ToString Then
                        cboLabel2.SelectedItem = drDS
                    End If
                Next
            Else
                ' With only one saved label, this picks whatever sorts first, not a named field.
                cboLabel2.SelectedIndex = 0
            End If

            For Each drDS As Object In cboEndDate.Items
                If CType(drDS, CustomEntities.CustomEntityFieldDescriptor).DisplayName = drEntityProject.Item("CalendarEndDate").ToString Then
                    cboEndDate.SelectedItem = drDS
                End If
            Next

            For Each obj As Object In cboGroup1.Items
                If TypeOf obj Is CustomEntities.CustomEntityFieldDescriptor Then
                    Dim cdr As CustomEntities.CustomEntityFieldDescriptor = CType(obj, CustomEntities.CustomEntityFieldDescriptor)
                    ' The key is prefixed with the current database. For a database "Sales" it
                    ' reads "Sales.ActivityTracking.Switch.Timeline.Group1". If nothing matches,
                    ' "(none)" stays selected.
                    If cdr.DisplayName = PreferencesToolkit.GetValue(HostFramework.CurrentDatabase & ".ActivityTracking.Switch.Timeline.Group1") Then
                        cboGroup1.SelectedItem = obj
                    End If
                End If
            Next

            For Each obj As Object In cboGroup2.Items
                If TypeOf obj Is CustomEntities.CustomEntityFieldDescriptor Then
                    Dim cdr As CustomEntities.CustomEntityFieldDescriptor = CType(obj, CustomEntities.CustomEntityFieldDescriptor)
                    If cdr.DisplayName = PreferencesToolkit.GetValue(HostFramework.CurrentDatabase & ".ActivityTracking.Switch.Timeline.Group2") Then
                        cboGroup2.SelectedItem = obj
                    End If
                End If
            Next

            For Each obj As Object In cboGroup3.Items
                If TypeOf obj Is CustomEntities.CustomEntityFieldDescriptor Then
                    Dim cdr As CustomEntities.CustomEntityFieldDescriptor = CType(obj, CustomEntities.CustomEntityFieldDescriptor)
                    If cdr.DisplayName = PreferencesToolkit.GetValue(HostFramework.CurrentDatabase & ".ActivityTracking.Switch.Timeline.Group3") Then
                        cboGroup3.SelectedItem = obj
                    End If
                End If
            Next

            For Each obj As Object In cboGroup4.Items
                If TypeOf obj Is CustomEntities.CustomEntityFieldDescriptor Then
                    Dim cdr As CustomEntities.CustomEntityFieldDescriptor = CType(obj, CustomEntities.CustomEntityFieldDescriptor)
                    If cdr.DisplayName = PreferencesToolkit.GetValue(HostFramework.CurrentDatabase & ".ActivityTracking.Switch.Timeline.Group4") Then
                        cboGroup4.SelectedItem = obj
                    End If
                End If
            Next
        Catch ex As Exception
            ' Any failure is logged under this method's name and ends the fill early. Lists filled
            ' before the failure keep their items.
            LogError.Write(ex, "PopulateProjectDropDowns")
        End Try
    End Sub
#End Region

#End Region
End Class

''' <summary>
''' Pairs a display text with a value of any type, and both can be replaced after construction
''' through the properties.
''' </summary>
Public Class TimeLineComboItem
    Dim mValue As Object
    Dim mText As String

    Public Sub New(ByVal text As String, ByVal itemValue As Object)
        mText = text
        mValue = itemValue
    End Sub

    Public Property Value() As Object
        Get
            Return mValue
        End Get
        Set(ByVal value As Object)
            mValue = value
        End Set
    End Property

    Public Property Text() As String
        Get
            Return mText
        End Get
        Set(ByVal value As String)
            mText = value
        End Set
    End Property

End Class
