' Lets the user choose, for each activity type, a contact field and a number of days, and also
' which date the next action date is based on, all kept in preferences. The constructor loads
' these preferences and the activity types into a DataTable. It then limits the grid's
' ContactField column to "(none)" plus the writable text and memo contact fields, and binds the
' grid. The save handler writes each row back under keys built from the activity name, followed by
' the date choice. Errors are logged rather than raised, and a failed save keeps the form open.
Imports Gallanex.Common.Utilities

Public Class frmAboutManageActivity
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex
    Private HostApplication As Act.UI.ActApplication
    Private HostFramework As Act.Framework.ActFramework
    Private Preferences As Gallanex.Common.Classes.Preferences_Impact
    Private dtTActivityTypes As New DataTable
    ''' <summary>
    ''' Preferences must be assigned before BindTypesEditForms runs, because binding reads them; the
    ''' grid style is applied before the data is bound.
    ''' </summary>
    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal Preferences As Gallanex.Common.Classes.Preferences_Impact)
        InitializeComponent()
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.Preferences = Preferences
        Gallanex.Common.GridEx.GridExFunctions.GridExSetDefaultStyle(Me.GridEXActivityTypesEdit)
        BindTypesEditForms()
    End Sub
    Private Sub BindTypesEditForms()

        Try
            ' Only the exact stored text "Today's date" selects index 1; any other value,
            ' including an empty one, falls back to index 0, matching the two strings the save
            ' handler writes.
            If Preferences.GetValue("Activity.Track.NextActionDate.DateToUse") = "Today's date" Then
                Me.cboDateToUse.SelectedIndex = 1
            Else
                Me.cboDateToUse.SelectedIndex = 0
            End If
            'build datatable from activity types
            dtTActivityTypes = New DataTable
            dtTActivityTypes.Columns.Add("ActivityName", Type.GetType("System.String"))
            dtTActivityTypes.Columns.Add("ContactField", Type.GetType("System.String"))
            dtTActivityTypes.Columns.Add("DaysinFuture", Type.GetType("System.Int32"))
            Dim ActivityTypes As Act.Framework.Activities.ActivityType()
            ActivityTypes = HostFramework.Activities.GetActivityTypes(False)
            For Each ActivityType As Act.Framework.Activities.ActivityType In ActivityTypes
                Dim intDaysToMove As Integer = 0
                ' A missing days preference (empty string) leaves 0. A non-numeric value throws
                ' out of the whole method, which is caught and logged before SetDataBinding is
                ' reached.
                If Preferences.GetValue("Activity.Track.NextActionDate.Days." & ActivityType.Name) <> "" Then intDaysToMove = Convert.ToInt32(Preferences.GetValue("Activity.Track.NextActionDate.Days." & ActivityType.Name))
                ' The column order ActivityName, ContactField, DaysinFuture matters because the
                ' save handler reads rows by index 0, 1 and 2.
                dtTActivityTypes.Rows.Add( _
                                    ActivityType.Name, _
                                    Me.Preferences.GetValue("Activity.Track.NextActionDate.Field." & ActivityType.Name), _
                                    intDaysToMove)
            Next

            'fix contact field
            Dim column As Janus.Windows.GridEX.GridEXColumn = Me.GridEXActivityTypesEdit.RootTable.Columns("ContactField")

            Dim items As Janus.Windows.GridEX.GridEXValueListItemCollection

            'Define a valuelist
            column.HasValueList = True
            column.LimitToList = True
            column.EditType = Janus.Windows.GridEX.EditType.Combo
            column.CompareTarget = Janus.Windows.GridEX.ColumnCompareTarget.Text
            items = column.ValueList
            ' "(none)" is the first choice in the list; saving turns it back into an empty
            ' preference value.
            items.Add(New Janus.Windows.GridEX.GridEXValueListItem("(none)", "(none)"))
            For Each DBField As Act.Framework.Contacts.ContactFieldDescriptor In HostFramework.Contacts.GetFieldDescriptors
                If DBField.IsReadOnly = False Then
                    ' Date, date-time, time and yes/no fields fall into the empty Then branch and
                    ' are skipped; of the rest, only memo and text fields are offered, listed by
                    ' alias.
                    If DBField.ACTFieldType = Act.Framework.Database.FieldDataType.FieldDate Or _
                    DBField.ACTFieldType = Act.Framework.Database.FieldDataType.FieldDateTime Or _
                    DBField.ACTFieldType = Act.Framework.Database.FieldDataType.FieldTime Or _
                    DBField.ACTFieldType = Act.Framework.Database.FieldDataType.FieldYes Then
                    Else
                        If DBField.ACTFieldType = Act.Framework.Database.FieldDataType.FieldMemo Or _
                        DBField.ACTFieldType = Act.Framework.Database.FieldDataType.FieldText Then
                            items.Add(New Janus.Windows.GridEX.GridEXValueListItem(DBField.Alias, DBField.Alias))
                        End If
                    End If
                End If
            Next
            ' Binding comes last so the value list is already in place when the rows appear.
            Me.GridEXActivityTypesEdit.SetDataBinding(Me.dtTActivityTypes, "")
        Catch ex As Exception
            LogError.Write(ex, "frmAbout:BindTypesEditForms")
        End Try
    End Sub

    Private Sub frmAboutManageActivity_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.GridEXActivityTypesEdit.Row = 0
        Catch ex As Exception
            LogError.Write(ex, "frmAboutManageActivity_Load")
        End Try

    End Sub

    Private Sub uibtnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uibtnSave.Click
        Try
            For Each myrow As DataRow In Me.dtTActivityTypes.Rows
                Dim test As String = ""
                ' The activity name in column 0 is appended to the fixed key prefixes, so each
                ' activity type gets its own field and days entries.
                Preferences.SetValue("Activity.Track.NextActionDate.Field." + myrow(0), IIf(myrow(1) = "(none)", "", myrow(1)))
                Preferences.SetValue("Activity.Track.NextActionDate.Days." + myrow(0), myrow(2))
            Next
            ' Index 0 stores "Activity date" and index 1 stores "Today's date", the reverse of the
            ' mapping used when loading.
            If Me.cboDateToUse.SelectedIndex = 0 Then
                Preferences.SetValue("Activity.Track.NextActionDate.DateToUse", "Activity date")
            Else
                Preferences.SetValue("Activity.Track.NextActionDate.DateToUse", "Today's date")
            End If
        Catch ex As Exception
            LogError.Write(ex, "uibtnSave_Click")
            ' Setting DialogResult back to None stops a dialog result set by the button from
            ' closing the form after a failed save.
            Me.DialogResult = System.Windows.Forms.DialogResult.None
        End Try
    End Sub
End Class
