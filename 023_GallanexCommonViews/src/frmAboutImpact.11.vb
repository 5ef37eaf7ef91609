' Loads the saved settings for eight history buttons into this form, with one row of controls per
' button numbered 1 to 8. Each row gets a colour list, a caption text box, an activity type list,
' a result list and an open-on-click check box, all filled from preference keys of the form
' "History.Button.N.Setting". A row's result list depends on the activity type chosen in the same
' row, so the types are filled and selected before the results are queried. The change handlers
' for the type lists are attached only after every control holds its value. Any exception stops
' the loading and is reported in an error dialog.
Imports Janus.Windows.GridEX
Imports Janus.Windows.EditControls
Imports Act.Framework.Histories
Imports Act.Framework.Activities
Imports Gallanex.Common
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.CustomControls
Imports Gallanex.Common.UI

Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors.Repository
Imports System
Imports System.Data
Imports System.Security
Imports System.Windows.Forms
Imports System.Drawing

Partial Public Class frmAboutImpact
    Inherits FormGallanex

    ''' <summary>
    ''' Reads from Preferences and HostFramework and writes only to this form's controls; nothing is
    ''' saved back here. Within each block the eight rows are handled the same way, so a change to
    ''' one row's logic usually needs the same change in the other seven. Row N always reads keys
    ''' containing N, for example ComboBox3, txtBtn3, cboTypes3, cboResults3 and chkOpen3 all use
    ''' "History.Button.3.*" keys.
    ''' </summary>
    Private Sub PopulateHistoryButtons()
        Try

            'items contents
            ComboBox1.Items.Clear()
            ' The six colour names are added in this fixed order to every colour list. The stored
            ' colour is later matched by its text, so a stored value must equal one of these
            ' strings to appear as selected.
            ComboBox1.Items.Add("Red")
            ComboBox1.Items.Add("Yellow")
            ComboBox1.Items.Add("Green")
            ComboBox1.Items.Add("Blue")
            ComboBox1.Items.Add("Grey")
            ComboBox1.Items.Add("White")

            ' Each list is cleared before it is filled, so the lists do not grow when the method
            ' runs again on the same form.
            ComboBox2.Items.Clear()
            ComboBox2.Items.Add("Red")
            ComboBox2.Items.Add("Yellow")
            ComboBox2.Items.Add("Green")
            ComboBox2.Items.Add("Blue")
            ComboBox2.Items.Add("Grey")
            ComboBox2.Items.Add("White")

            ComboBox3.Items.Clear()
            ComboBox3.Items.Add("Red")
            ComboBox3.Items.Add("Yellow")
            ComboBox3.Items.Add("Green")
            ComboBox3.Items.Add("Blue")
            ComboBox3.Items.Add("Grey")
            ComboBox3.Items.Add("White")

            ComboBox4.Items.Clear()
            ComboBox4.Items.Add("Red")
            ComboBox4.Items.Add("Yellow")
            ComboBox4.Items.Add("Green")
            ComboBox4.Items.Add("Blue")
            ComboBox4.Items.Add("Grey")
            ComboBox4.Items.Add("White")

            ComboBox5.Items.Clear()
            ComboBox5.Items.Add("Red")
            ComboBox5.Items.Add("Yellow")
            ComboBox5.Items.Add("Green")
            ComboBox5.Items.Add("Blue")
            ComboBox5.Items.Add("Grey")
            ComboBox5.Items.Add("White")

            ComboBox6.Items.Clear()
            ComboBox6.Items.Add("Red")
            ComboBox6.Items.Add("Yellow")
            ComboBox6.Items.Add("Green")
            ComboBox6.Items.Add("Blue")
            ComboBox6.Items.Add("Grey")
            ComboBox6.Items.Add("White")

            ComboBox7.Items.Clear()
            ComboBox7.Items.Add("Red")
            ComboBox7.Items.Add("Yellow")
            ComboBox7.Items.Add("Green")
            ComboBox7.Items.Add("Blue")
            ComboBox7.Items.Add("Grey")
            ComboBox7.Items.Add("White")

            ComboBox8.Items.Clear()
            ComboBox8.Items.Add("Red")
            ComboBox8.Items.Add("Yellow")
            ComboBox8.Items.Add("Green")
            ComboBox8.Items.Add("Blue")
            ComboBox8.Items.Add("Grey")
            ComboBox8.Items.Add("White")

            ' Each stored colour is found by a linear scan: the first item whose Value equals the
            ' stored text becomes selected and the scan stops. If nothing matches, for example a
            ' stored colour name not among the six, the list keeps no selection, because the
            ' colour lists, unlike the type and result lists, get no fallback.
            For Each c As UIComboBoxItem In ComboBox1.Items
                ' Preferences.GetValue is called once per item compared, so a six-colour list can
                ' read the same key up to six times before a match is found.
                If c.Value = Preferences.GetValue("History.Button.1.Color") Then
                    ComboBox1.SelectedItem = c
                    Exit For
                End If
            Next

            For Each c As UIComboBoxItem In ComboBox2.Items
                If c.Value = Preferences.GetValue("History.Button.2.Color") Then
                    ComboBox2.SelectedItem = c
                    Exit For
                End If
            Next

            For Each c As UIComboBoxItem In ComboBox3.Items
                If c.Value = Preferences.GetValue("History.Button.3.Color") Then
                    ComboBox3.SelectedItem = c
                    Exit For
                End If
            Next

            For Each c As UIComboBoxItem In ComboBox4.Items
                If c.Value = Preferences.GetValue("History.Button.4.Color") Then
                    ComboBox4.SelectedItem = c
                    Exit For
                End If
            Next

            For Each c As UIComboBoxItem In ComboBox5.Items
                If c.Value = Preferences.GetValue("History.Button.5.Color") Then
                    ComboBox5.SelectedItem = c
                    Exit For
                End If
            Next

            For Each c As UIComboBoxItem In ComboBox6.Items
                If c.Value = Preferences.GetValue("History.Button.6.Color") Then
                    ComboBox6.SelectedItem = c
                    Exit For
                End If
            Next

            For Each c As UIComboBoxItem In ComboBox7.Items
                If c.Value = Preferences.GetValue("History.Button.7.Color") Then
                    ComboBox7.SelectedItem = c
                    Exit For
                End If
            Next

            For Each c As UIComboBoxItem In ComboBox8.Items
                If c.Value = Preferences.GetValue("History.Button.8.Color") Then
                    ComboBox8.SelectedItem = c
                    Exit For
                End If
            Next


            ' Captions are copied as stored, with no check on their length or content.
            txtBtn1.Text = Preferences.GetValue("History.Button.1.Text")
            txtBtn2.Text = Preferences.GetValue("History.Button.2.Text")
            txtBtn3.Text = Preferences.GetValue("History.Button.3.Text")
            txtBtn4.Text = Preferences.GetValue("History.Button.4.Text")
            txtBtn5.Text = Preferences.GetValue("History.Button.5.Text")
            txtBtn6.Text = Preferences.GetValue("History.Button.6.Text")
            txtBtn7.Text = Preferences.GetValue("History.Button.7.Text")
            txtBtn8.Text = Preferences.GetValue("History.Button.8.Text")

            ' The type lists are emptied before filling, so repeated calls start from the activity
            ' types that HostFramework currently returns.
            cboTypes1.Items.Clear()
            cboTypes2.Items.Clear()
            cboTypes3.Items.Clear()
            cboTypes4.Items.Clear()
            cboTypes5.Items.Clear()
            cboTypes6.Items.Clear()
            cboTypes7.Items.Clear()
            cboTypes8.Items.Clear()

            ' The activity types are fetched once and each name is added to all eight lists, so
            ' every row offers the same types in the same order. The False argument is passed
            ' through unchanged.
            For Each t As ActivityType In HostFramework.Activities.GetActivityTypes(False)
                cboTypes1.Items.Add(t.Name)
                cboTypes2.Items.Add(t.Name)
                cboTypes3.Items.Add(t.Name)
                cboTypes4.Items.Add(t.Name)
                cboTypes5.Items.Add(t.Name)
                cboTypes6.Items.Add(t.Name)
                cboTypes7.Items.Add(t.Name)
                cboTypes8.Items.Add(t.Name)
            Next

            ' Same matching as for the colours, here keyed on the stored ActivityName for each
            ' row.
            For Each c As UIComboBoxItem In cboTypes1.Items
                If c.Value = Preferences.GetValue("History.Button.1.ActivityName") Then
                    cboTypes1.SelectedItem = c
                    Exit For
                End If
            Next

            For Each c As UIComboBoxItem In cboTypes2.Items
                If c.Value = Preferences.GetValue("History.Button.2.ActivityName") Then
                    cboTypes2.SelectedItem = c
                    Exit For
                End If
            Next

            For Each c As UIComboBoxItem In cboTypes3.Items
                If c.Value = Preferences.GetValue("History.Button.3.ActivityName") Then
                    cboTypes3.SelectedItem = c
                    Exit For
                End If
            Next

            For Each c As UIComboBoxItem In cboTypes4.Items
                If c.Value = Preferences.GetValue("History.Button.4.ActivityName") Then
                    cboTypes4.SelectedItem = c
                    Exit For
                End If
            Next

            For Each c As UIComboBoxItem In cboTypes5.Items
                If c.Value = Preferences.GetValue("History.Button.5.ActivityName") Then
                    cboTypes5.SelectedItem = c
                    Exit For
                End If
            Next

            For Each c As UIComboBoxItem In cboTypes6.Items
                If c.Value = Preferences.GetValue("History.Button.6.ActivityName") Then
                    cboTypes6.SelectedItem = c
                    Exit For
                End If
            Next

            For Each c As UIComboBoxItem In cboTypes7.Items
                If c.Value = Preferences.GetValue("History.Button.7.ActivityName") Then
                    cboTypes7.SelectedItem = c
                    Exit For
                End If
            Next

            For Each c As UIComboBoxItem In cboTypes8.Items
                If c.Value = Preferences.GetValue("History.Button.8.ActivityName") Then
                    cboTypes8.SelectedItem = c
                    Exit For
                End If
            Next

            ' When the stored activity name is empty or not among the listed types, the row falls
            ' back to the first type. The result lookup below then has a selected type to work
            ' from. Example: a stored name that matches no item leaves SelectedIndex at -1, and
            ' this line sets it to 0.
            If cboTypes1.SelectedIndex = -1 Then cboTypes1.SelectedIndex = 0
            If cboTypes2.SelectedIndex = -1 Then cboTypes2.SelectedIndex = 0
            If cboTypes3.SelectedIndex = -1 Then cboTypes3.SelectedIndex = 0
            If cboTypes4.SelectedIndex = -1 Then cboTypes4.SelectedIndex = 0
            If cboTypes5.SelectedIndex = -1 Then cboTypes5.SelectedIndex = 0
            If cboTypes6.SelectedIndex = -1 Then cboTypes6.SelectedIndex = 0
            If cboTypes7.SelectedIndex = -1 Then cboTypes7.SelectedIndex = 0
            If cboTypes8.SelectedIndex = -1 Then cboTypes8.SelectedIndex = 0

            ' DataSource is cleared before the items, so each result list holds only the names
            ' added by hand below and not a bound list.
            cboResults1.DataSource = Nothing
            cboResults2.DataSource = Nothing
            cboResults3.DataSource = Nothing
            cboResults4.DataSource = Nothing
            cboResults5.DataSource = Nothing
            cboResults6.DataSource = Nothing
            cboResults7.DataSource = Nothing
            cboResults8.DataSource = Nothing

            cboResults1.Items.Clear()
            cboResults2.Items.Clear()
            cboResults3.Items.Clear()
            cboResults4.Items.Clear()
            cboResults5.Items.Clear()
            cboResults6.Items.Clear()
            cboResults7.Items.Clear()
            cboResults8.Items.Clear()

            ' Each row looks up the activity type by the name selected in its own type list and
            ' asks HostFramework for that type's history types; their names become the result
            ' choices. This step relies on the type fallback above having left a selected item,
            ' because SelectedItem.Value is read directly.
            For Each t As HistoryType In HostFramework.Histories.GetHistoryTypes(HostFramework.Activities.GetActivityType(cboTypes1.SelectedItem.Value.ToString))
                cboResults1.Items.Add(t.Name)
            Next

            For Each t As HistoryType In HostFramework.Histories.GetHistoryTypes(HostFramework.Activities.GetActivityType(cboTypes2.SelectedItem.Value.ToString))
                cboResults2.Items.Add(t.Name)
            Next

            For Each t As HistoryType In HostFramework.Histories.GetHistoryTypes(HostFramework.Activities.GetActivityType(cboTypes3.SelectedItem.Value.ToString))
                cboResults3.Items.Add(t.Name)
            Next

            For Each t As HistoryType In HostFramework.Histories.GetHistoryTypes(HostFramework.Activities.GetActivityType(cboTypes4.SelectedItem.Value.ToString))
                cboResults4.Items.Add(t.Name)
            Next

            For Each t As HistoryType In HostFramework.Histories.GetHistoryTypes(HostFramework.Activities.GetActivityType(cboTypes5.SelectedItem.Value.ToString))
                cboResults5.Items.Add(t.Name)
            Next

            For Each t As HistoryType In HostFramework.Histories.GetHistoryTypes(HostFramework.Activities.GetActivityType(cboTypes6.SelectedItem.Value.ToString))
                cboResults6.Items.Add(t.Name)
            Next

            For Each t As HistoryType In HostFramework.Histories.GetHistoryTypes(HostFramework.Activities.GetActivityType(cboTypes7.SelectedItem.Value.ToString))
                cboResults7.Items.Add(t.Name)
            Next

            For Each t As HistoryType In HostFramework.Histories.GetHistoryTypes(HostFramework.Activities.GetActivityType(cboTypes8.SelectedItem.Value.ToString))
                cboResults8.Items.Add(t.Name)
            Next

            ' The stored HistoryName is matched only against the results offered for the chosen
            ' type. A name saved under a different type is therefore not found, and the fallback
            ' below applies.
            For Each c As UIComboBoxItem In cboResults1.Items
                If c.Value = Preferences.GetValue("History.Button.1.HistoryName") Then
                    cboResults1.SelectedItem = c
                    Exit For
                End If
            Next

            For Each c As UIComboBoxItem In cboResults2.Items
                If c.Value = Preferences.GetValue("History.Button.2.HistoryName") Then
                    cboResults2.SelectedItem = c
                    Exit For
                End If
            Next

            For Each c As UIComboBoxItem In cboResults3.Items
                If c.Value = Preferences.GetValue("History.Button.3.HistoryName") Then
                    cboResults3.SelectedItem = c
                    Exit For
                End If
            Next

            For Each c As UIComboBoxItem In cboResults4.Items
                If c.Value = Preferences.GetValue("History.Button.4.HistoryName") Then
                    cboResults4.SelectedItem = c
                    Exit For
                End If
            Next

            For Each c As UIComboBoxItem In cboResults5.Items
                If c.Value = Preferences.GetValue("History.Button.5.HistoryName") Then
                    cboResults5.SelectedItem = c
                    Exit For
                End If
            Next

            For Each c As UIComboBoxItem In cboResults6.Items
                If c.Value = Preferences.GetValue("History.Button.6.HistoryName") Then
                    cboResults6.SelectedItem = c
                    Exit For
                End If
            Next

            For Each c As UIComboBoxItem In cboResults7.Items
                If c.Value = Preferences.GetValue("History.Button.7.HistoryName") Then
                    cboResults7.SelectedItem = c
                    Exit For
                End If
            Next

            For Each c As UIComboBoxItem In cboResults8.Items
                If c.Value = Preferences.GetValue("History.Button.8.HistoryName") Then
                    cboResults8.SelectedItem = c
                    Exit For
                End If
            Next

            ' The same fallback applies to results: if the saved history name is not offered for
            ' the chosen type, the first result, if any, is selected instead.
            If cboResults1.SelectedIndex = -1 AndAlso cboResults1.Items.Count > 0 Then cboResults1.SelectedIndex = 0
            ' Unlike the type lists, a result list can be empty when the chosen type has no
            ' history types; the Items.Count test leaves such a list with no selection instead of
            ' setting index 0.
            If cboResults2.SelectedIndex = -1 AndAlso cboResults2.Items.Count > 0 Then cboResults2.SelectedIndex = 0
            If cboResults3.SelectedIndex = -1 AndAlso cboResults3.Items.Count > 0 Then cboResults3.SelectedIndex = 0
            If cboResults4.SelectedIndex = -1 AndAlso cboResults4.Items.Count > 0 Then cboResults4.SelectedIndex = 0
            If cboResults5.SelectedIndex = -1 AndAlso cboResults5.Items.Count > 0 Then cboResults5.SelectedIndex = 0
            If cboResults6.SelectedIndex = -1 AndAlso cboResults6.Items.Count > 0 Then cboResults6.SelectedIndex = 0
            If cboResults7.SelectedIndex = -1 AndAlso cboResults7.Items.Count > 0 Then cboResults7.SelectedIndex = 0
            If cboResults8.SelectedIndex = -1 AndAlso cboResults8.Items.Count > 0 Then cboResults8.SelectedIndex = 0


            ' Only a stored value equal to "TRUE" ticks a box. Any other stored value, or none,
            ' leaves the check box in whatever state it already had rather than clearing it.
            If Preferences.GetValue("History.Button.1.OpenOnClick") = "TRUE" Then chkOpen1.Checked = True
            If Preferences.GetValue("History.Button.2.OpenOnClick") = "TRUE" Then chkOpen2.Checked = True
            If Preferences.GetValue("History.Button.3.OpenOnClick") = "TRUE" Then chkOpen3.Checked = True
            If Preferences.GetValue("History.Button.4.OpenOnClick") = "TRUE" Then chkOpen4.Checked = True
            If Preferences.GetValue("History.Button.5.OpenOnClick") = "TRUE" Then chkOpen5.Checked = True
            If Preferences.GetValue("History.Button.6.OpenOnClick") = "TRUE" Then chkOpen6.Checked = True
            If Preferences.GetValue("History.Button.7.OpenOnClick") = "TRUE" Then chkOpen7.Checked = True
            If Preferences.GetValue("History.Button.8.OpenOnClick") = "TRUE" Then chkOpen8.Checked = True

            ' The handlers are attached only now, after all programmatic selections, so setting
            ' SelectedItem and SelectedIndex above does not trigger them. From here on, a user's
            ' change in a type list reaches the handler for that row.
            AddHandler cboTypes1.SelectedIndexChanged, AddressOf cboTypes1_SelectedIndexChanged
            AddHandler cboTypes2.SelectedIndexChanged, AddressOf cboTypes2_SelectedIndexChanged
            AddHandler cboTypes3.SelectedIndexChanged, AddressOf cboTypes3_SelectedIndexChanged
            AddHandler cboTypes4.SelectedIndexChanged, AddressOf cboTypes4_SelectedIndexChanged
            AddHandler cboTypes5.SelectedIndexChanged, AddressOf cboTypes5_SelectedIndexChanged
            AddHandler cboTypes6.SelectedIndexChanged, AddressOf cboTypes6_SelectedIndexChanged
            AddHandler cboTypes7.SelectedIndexChanged, AddressOf cboTypes7_SelectedIndexChanged
            AddHandler cboTypes8.SelectedIndexChanged, AddressOf cboTypes8_SelectedIndexChanged

        Catch ex As Exception
            ' An exception at any step shows its message under the title "History Buttons" and
            ' ends the method. Controls handled after the failing step keep their earlier state,
            ' and the type-list handlers are not attached.
            MessageBox.Show(ex.Message, "History Buttons", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
End Class
