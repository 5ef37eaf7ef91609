' Builds a dialog that edits the activity settings of one ButtonActivityGallanex. The constructor
' stores that object and the host framework, then PopulateDropDowns fills the combo boxes from the
' framework's activity types, a fixed list of relative dates, the date and editable fields of the
' named custom entity, and a half-hour time list in the current culture's format.
' PopulateDropDowns ends by calling UpdateUI, which copies the object's current values into the
' controls, so the lists are filled before any value is matched against them. ButtonOK_Click reads
' the controls back into the object, and GetValue lets a caller read single activity properties by
' name.
Imports Act.Framework
Imports Act.Framework.CustomEntities
Imports Act.Framework.Database
Imports Act.Framework.Activities
Imports System.Threading
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes.Objects
Imports Gallanex.Common.Classes.CustomControls

''' <summary>
''' Dialog that edits the ButtonActivityGallanex passed to the constructor. Values are written back
''' to it only in ButtonOK_Click, so Cancel never changes it.
''' </summary>
Public Class EditorActivityButtons
    Inherits Form

    Private EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
    Public IsCanceled As Boolean = False
    Private Control As Object = Nothing
    Private CurrentValue As Object
    Private PropertyName As String

    ''' <summary>
    ''' The object being edited: GetValue, UpdateUI and ButtonOK_Click read or write it, and
    ''' PopulateDropDowns reads its EntityName to pick the custom entity.
    ''' </summary>
    Private ButtonActivityGallanex As ButtonActivityGallanex

    Friend HostApplication As Act.UI.ActApplication
    Friend HostFramework As ActFramework
    Private Preferences As Preferences_Impact

    ''' <summary>
    ''' Returns the Activity_* property whose name matches exactly. Any name not listed here,
    ''' including ButtonText, falls through to String.Empty, as does any exception, which is logged
    ''' first.
    ''' </summary>
    Public Function GetValue(ByVal propertyName As String) As Object
        Try
            Select Case propertyName
                Case "Activity_Type"
                    Return ButtonActivityGallanex.Activity_Type
                Case "Activity_AnchorField"
                    Return ButtonActivityGallanex.Activity_AnchorField
                Case "Activity_Extended"
                    Return ButtonActivityGallanex.Activity_Extended
                Case "Activity_Regarding"
                    Return ButtonActivityGallanex.Activity_Regarding
                Case "Activity_AnchorTime"
                    Return ButtonActivityGallanex.Activity_AnchorTime
                Case "Activity_AnchorOffset"
                    Return ButtonActivityGallanex.Activity_AnchorOffset
                Case "Activity_AnchorOffsetType"
                    Return ButtonActivityGallanex.Activity_AnchorOffsetType
                Case "Activity_AnchorMinutes"
                    Return ButtonActivityGallanex.Activity_AnchorMinutes
            End Select
        Catch ex As Exception
            LogError.Write(ex, "")
        End Try
        Return String.Empty
    End Function


    ''' <summary>
    ''' The order here matters: the edited object and HostFramework must be stored before
    ''' PopulateDropDowns runs, because it queries HostFramework for activity types and reads
    ''' EntityName from the object.
    ''' </summary>
    Public Sub New(cControl As Object, PropertyName As String, CurrentValue As Object, ByVal HostFramework As ActFramework)
        MyBase.New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' cControl is typed Object, so it must be a ButtonActivityGallanex or this assignment
        ' throws InvalidCastException.
        ButtonActivityGallanex = cControl
        Me.CurrentValue = CurrentValue
        Me.PropertyName = PropertyName
        Me.HostFramework = HostFramework
        PopulateDropDowns()


    End Sub

    Public Sub PopulateDropDowns()
        Try

            cboActivityType.Items.Clear()

            Dim Entity As Object
            ' The combo holds only the type names as strings, so Activity_Type is matched and
            ' saved by name in UpdateUI and ButtonOK_Click.
            Dim ActivityTypes() As ActivityType = HostFramework.Activities.GetActivityTypes(False)

            For Each ActivityType As ActivityType In ActivityTypes
                cboActivityType.Items.Add(ActivityType.Name)
            Next

            cboAnchorField.Items.Clear()

            ' These six fixed anchors always come first and pass the same word twice, e.g. "Next
            ' Week", so the text shown and the value saved are the same.
            cboAnchorField.Items.Add(New ObjectNamed("Today", "Today"))
            cboAnchorField.Items.Add(New ObjectNamed("Tomorrow", "Tomorrow"))
            cboAnchorField.Items.Add(New ObjectNamed("Next Week", "Next Week"))
            cboAnchorField.Items.Add(New ObjectNamed("Next Month", "Next Month"))
            cboAnchorField.Items.Add(New ObjectNamed("Next Quarter", "Next Quarter"))
            cboAnchorField.Items.Add(New ObjectNamed("Next Year", "Next Year"))

            cboRegarding.Items.Clear()

            ' When no descriptor is found for EntityName, the anchor list keeps only the six fixed
            ' entries and the Regarding list stays empty.
            Entity = CustomSubEntity.GetCustomEntityDescriptor(HostFramework, ButtonActivityGallanex.EntityName)

            If Entity IsNot Nothing Then

                Dim EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex) = HostFramework.CustomEntities.GetSubEntityManager(Of CustomSubEntityGallanex)(Entity)

                If EntityManager IsNot Nothing Then

                    Dim FieldDescriptors() As CustomEntityFieldDescriptor = EntityManager.GetCustomEntityFieldDescriptors

                    For Each FieldDescriptor As CustomEntityFieldDescriptor In FieldDescriptors

                        ' DateTime and AccountDivision fields become anchor choices. Each entry
                        ' pairs the field's alias, or its display name when the alias is Nothing
                        ' or empty (a VB string compared with Nothing also matches ""), with a
                        ' longer text naming the entity, e.g. alias Due Date on entity Project
                        ' gives "[Due Date] date on the Project".
                        If FieldDescriptor.ACTFieldType = FieldDataType.DateTime Or FieldDescriptor.ACTFieldType = FieldDataType.AccountDivision Then
                            Dim DisplayValue As String = IIf(FieldDescriptor.Alias = Nothing, FieldDescriptor.DisplayName, FieldDescriptor.Alias)
                            cboAnchorField.Items.Add(New ObjectNamed(DisplayValue, "[" & DisplayValue & "] date on the " & ButtonActivityGallanex.EntityName))
                            ' A saved anchor equal to this field's alias or display name is
                            ' selected as soon as its entry is added; UpdateUI only searches the
                            ' list when nothing was selected here.
                            If ButtonActivityGallanex.Activity_AnchorField = IIf(FieldDescriptor.Alias = Nothing, FieldDescriptor.DisplayName, FieldDescriptor.Alias) Then
                                cboAnchorField.SelectedItem = cboAnchorField.Items.Item(cboAnchorField.Items.Count - 1)
                            End If

                        ElseIf FieldDescriptor.ACTFieldType = FieldDataType.Boolean Or FieldDescriptor.ACTFieldType = FieldDataType.Numeric Or FieldDescriptor.ACTFieldType = FieldDataType.Real Or FieldDescriptor.ACTFieldType = FieldDataType.String Or FieldDescriptor.ACTFieldType = FieldDataType.LongMemo Then
                            Dim DisplayValue As String = IIf(FieldDescriptor.Alias = Nothing, FieldDescriptor.DisplayName, FieldDescriptor.Alias)
                            Select Case DisplayValue.ToUpper
                                Case "ColorInList".ToUpper, "PositionInList".ToUpper, "ChildEntityID".ToUpper, "ChildEntityName".ToUpper, "ParentEntityID".ToUpper, "ParentEntityName".ToUpper
                                Case Else

                                    If Not FieldDescriptor.IsReadOnly Then
                                        cboRegarding.Items.Add(New ObjectNamed("[" & DisplayValue & "]", "[" & DisplayValue & "] "))
                                    End If

                            End Select

                        End If

                    Next

                End If

            End If

            ' DisplayMember and ValueMember name properties of ObjectNamed, so the combos show one
            ' of its strings while SelectedItem stays the ObjectNamed itself, which ButtonOK_Click
            ' casts back. The Regarding tokens are sorted alphabetically whatever the field order.
            cboAnchorField.DisplayMember = "DisplayName"
            cboAnchorField.ValueMember = "Value"
            cboRegarding.Sorted = True

            cboAnchorField.DisplayMember = "DisplayName"
            cboRegarding.ValueMember = "Value"
            cboRegarding.Sorted = True


            ' A short time pattern ending in the AM/PM designator "tt" selects the 12-hour list,
            ' and any other culture gets the 24-hour list. Both lists hold 48 half-hour slots
            ' starting at midnight.
            If Thread.CurrentThread.CurrentCulture.DateTimeFormat.ShortTimePattern.EndsWith("tt") = True Then
                cboTime.Items.Add("12:00 AM")
                cboTime.Items.Add("12:30 AM")
                cboTime.Items.Add("1:00 AM")
                cboTime.Items.Add("1:30 AM")
                cboTime.Items.Add("2:00 AM")
                cboTime.Items.Add("2:30 AM")
                cboTime.Items.Add("3:00 AM")
                cboTime.Items.Add("3:30 AM")
                cboTime.Items.Add("4:00 AM")
                cboTime.Items.Add("4:30 AM")
                cboTime.Items.Add("5:00 AM")
                cboTime.Items.Add("5:30 AM")
                cboTime.Items.Add("6:00 AM")
                cboTime.Items.Add("6:30 AM")
                cboTime.Items.Add("7:00 AM")
                cboTime.Items.Add("7:30 AM")
                cboTime.Items.Add("8:00 AM")
                cboTime.Items.Add("8:30 AM")
                cboTime.Items.Add("9:00 AM")
                cboTime.Items.Add("9:30 AM")
                cboTime.Items.Add("10:00 AM")
                cboTime.Items.Add("10:30 AM")
                cboTime.Items.Add("11:00 AM")
                cboTime.Items.Add("11:30 AM")
                cboTime.Items.Add("12:00 PM")
                cboTime.Items.Add("12:30 PM")
                cboTime.Items.Add("1:00 PM")
                cboTime.Items.Add("1:30 PM")
                cboTime.Items.Add("2:00 PM")
                cboTime.Items.Add("2:30 PM")
                cboTime.Items.Add("3:00 PM")
                cboTime.Items.Add("3:30 PM")
                cboTime.Items.Add("4:00 PM")
                cboTime.Items.Add("4:30 PM")
                cboTime.Items.Add("5:00 PM")
                cboTime.Items.Add("5:30 PM")
                cboTime.Items.Add("6:00 PM")
                cboTime.Items.Add("6:30 PM")
                cboTime.Items.Add("7:00 PM")
                cboTime.Items.Add("7:30 PM")
                cboTime.Items.Add("8:00 PM")
                cboTime.Items.Add("8:30 PM")
                cboTime.Items.Add("9:00 PM")
                cboTime.Items.Add("9:30 PM")
                cboTime.Items.Add("10:00 PM")
                cboTime.Items.Add("10:30 PM")
                cboTime.Items.Add("11:00 PM")
                cboTime.Items.Add("11:30 PM")
            Else
                cboTime.Items.Add("00:00")
                cboTime.Items.Add("00:30")
                cboTime.Items.Add("01:00")
                cboTime.Items.Add("01:30")
                cboTime.Items.Add("02:00")
                cboTime.Items.Add("02:30")
                cboTime.Items.Add("03:00")
                cboTime.Items.Add("03:30")
                cboTime.Items.Add("04:00")
                cboTime.Items.Add("04:30")
                cboTime.Items.Add("05:00")
                cboTime.Items.Add("05:30")
                cboTime.Items.Add("06:00")
                cboTime.Items.Add("06:30")
                cboTime.Items.Add("07:00")
                cboTime.Items.Add("07:30")
                cboTime.Items.Add("08:00")
                cboTime.Items.Add("08:30")
                cboTime.Items.Add("09:00")
                cboTime.Items.Add("09:30")
                cboTime.Items.Add("10:00")
                cboTime.Items.Add("10:30")
                cboTime.Items.Add("11:00")
                cboTime.Items.Add("11:30")
                cboTime.Items.Add("12:00")
                cboTime.Items.Add("12:30")
                cboTime.Items.Add("13:00")
                cboTime.Items.Add("13:30")
                cboTime.Items.Add("14:00")
                cboTime.Items.Add("14:30")
                cboTime.Items.Add("15:00")
                cboTime.Items.Add("15:30")
                cboTime.Items.Add("16:00")
                cboTime.Items.Add("16:30")
                cboTime.Items.Add("17:00")
                cboTime.Items.Add("17:30")
                cboTime.Items.Add("18:00")
                cboTime.Items.Add("18:30")
                cboTime.Items.Add("19:00")
                cboTime.Items.Add("19:30")
                cboTime.Items.Add("20:00")
                cboTime.Items.Add("20:30")
                cboTime.Items.Add("21:00")
                cboTime.Items.Add("21:30")
                cboTime.Items.Add("22:00")
                cboTime.Items.Add("22:30")
                cboTime.Items.Add("23:00")
                cboTime.Items.Add("23:30")

            End If
            ' UpdateUI runs last so that the values it sets can be matched against lists that are
            ' already filled.
            UpdateUI()
        Catch ex As Exception
            ' The exception is rethrown, so a failure here surfaces from the constructor and the
            ' dialog is not created.
            Throw ex
        End Try
    End Sub

    Private Sub UpdateUI()
        Try
            txtButtonText.Text = ButtonActivityGallanex.ButtonText
            cboActivityType.SelectedItem = ButtonActivityGallanex.Activity_Type

            ' This fallback covers the six fixed date entries, which PopulateDropDowns never
            ' preselects: the first entry whose Value equals the saved anchor is chosen.
            If cboAnchorField.SelectedItem Is Nothing Then
                For Each ObjectNamed As ObjectNamed In cboAnchorField.Items
                    If ObjectNamed.Value = ButtonActivityGallanex.Activity_AnchorField Then
                        cboAnchorField.SelectedItem = ObjectNamed
                        Exit For
                    End If
                Next
            End If

            ' Offset and minutes are held as text and converted here. Convert.ToInt32 throws on
            ' non-numeric text, and a value outside the spinner's Minimum and Maximum makes
            ' NumericUpDown throw ArgumentOutOfRangeException.
            numDayOffset.Value = Convert.ToInt32(ButtonActivityGallanex.Activity_AnchorOffset)
            ' Only the exact text "Calendar Days" selects index 0; any other value, including an
            ' empty one, selects index 1.
            cboOffsetType.SelectedIndex = IIf(ButtonActivityGallanex.Activity_AnchorOffsetType = "Calendar Days", 0, 1)
            cboTime.Text = ButtonActivityGallanex.Activity_AnchorTime
            numMinutes.Value = Convert.ToInt32(ButtonActivityGallanex.Activity_AnchorMinutes)
            cboRegarding.Text = ButtonActivityGallanex.Activity_Regarding
            ' Setting Checked raises CheckedChanged only when the value differs, and that handler
            ' enables or disables pnlExtend to match.
            chkExtend.Checked = ButtonActivityGallanex.Activity_Extended

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Copies each control back into the edited object. The spinners are written as decimal
    ''' strings, e.g. 3 becomes "3", and the offset type takes the selected item, so "Calendar Days"
    ''' maps back to index 0 in UpdateUI.
    ''' </summary>
    Private Sub ButtonOK_Click(sender As Object, e As EventArgs) Handles ButtonOK.Click
        Try
            ButtonActivityGallanex.ButtonText = txtButtonText.Text
            ButtonActivityGallanex.Activity_Type = cboActivityType.SelectedItem
            ' With no anchor selected, the saved anchor becomes String.Empty rather than keeping
            ' its earlier value.
            If cboAnchorField.SelectedItem IsNot Nothing Then
                ButtonActivityGallanex.Activity_AnchorField = CType(cboAnchorField.SelectedItem, ObjectNamed).Value
            Else
                ButtonActivityGallanex.Activity_AnchorField = String.Empty
            End If

            ButtonActivityGallanex.Activity_AnchorOffset = numDayOffset.Value.ToString
            ButtonActivityGallanex.Activity_AnchorMinutes = numMinutes.Value.ToString
            ButtonActivityGallanex.Activity_AnchorOffsetType = cboOffsetType.SelectedItem
            ButtonActivityGallanex.Activity_AnchorTime = cboTime.Text
            ButtonActivityGallanex.Activity_Regarding = cboRegarding.Text
            ButtonActivityGallanex.Activity_Extended = chkExtend.Checked

        Catch ex As Exception
            ' The exception is rethrown after the earlier properties have already been assigned,
            ' so the object can be left partly updated.
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Keeps pnlExtend's enabled state in step with the checkbox, both when the user clicks it and
    ''' when UpdateUI sets Checked.
    ''' </summary>
    Private Sub chkExtend_CheckedChanged(sender As Object, e As EventArgs) Handles chkExtend.CheckedChanged
        pnlExtend.Enabled = chkExtend.Checked
    End Sub
End Class
