' Dialog that loads saved history settings from the given usrExplorer control into its combo
' boxes, check boxes and text boxes, and lets the user change them. The constructor stores the
' framework and explorer, then calls PopulateHistoryButtons, which fills activity types, result
' types and the regarding picklist from the ACT framework. Changing the activity type later
' refills the results and regarding lists to match it. Save only closes the form. Callers read the
' choices back through the read-only get* properties, and check box states come back as the
' strings "True" or "False".
Option Explicit On

Imports System.Windows.Forms
Imports Act.Framework
Imports Act.Framework.Activities
Imports Act.Framework.Histories
Imports Gallanex.Common.Classes.CustomControls

Partial Public Class wzdFolderPicker
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

    ''' <summary>
    ''' Returns the selected activity type name, or Nothing when no item is selected.
    ''' </summary>
    Public ReadOnly Property getActivityType() As String
        Get
            Return cboTypes.SelectedItem
        End Get
    End Property
    Public ReadOnly Property getResults() As String
        Get
            Return cboResults1.SelectedItem
        End Get
    End Property
    Public ReadOnly Property getCreate() As String
        Get
            ' Boolean.ToString gives "True" or "False", so callers must compare or parse these
            ' strings.
            Return chkCreateHistory.Checked.ToString
        End Get
    End Property
    Public ReadOnly Property getOpen() As String
        Get
            Return chkOpen1.Checked.ToString
        End Get
    End Property
    Public ReadOnly Property getTimeBilled() As String
        Get
            Return chkOpenTimeBilled.Checked.ToString
        End Get
    End Property
    Public ReadOnly Property getUseTimer() As String
        Get
            Return chkUseTimer.Checked.ToString
        End Get
    End Property
    Public ReadOnly Property getRegaring() As String
        Get
            ' Reads Text rather than SelectedItem, so a regarding typed by hand is returned as
            ' well as one picked from the list.
            Return cboRegarding.Text
        End Get
    End Property
    Public ReadOnly Property getNotes() As String
        Get
            Return txtNotes.Text
        End Get
    End Property
    Public ReadOnly Property getBillType() As String
        Get
            Return txtBillType.Text
        End Get
    End Property

    ''' <summary>
    ''' Picks a template file extension from the user's default word processor preference. Either of
    ''' the two ACT names gives "TPL", and any other value, including an empty one, gives "DOC".
    ''' </summary>
    Private ReadOnly Property TemplateExtensions() As String
        Get
            Dim strDefaultExtension As String = String.Empty
            Dim strWordProcessor As String = Me.HostFramework.Preferences.UserPreferences.GetStringValue("General/DefaultWordProcessor")
            If strWordProcessor = "ACT! Word Processor" Or strWordProcessor = "ACT" Then
                strDefaultExtension = "TPL"
            Else
                strDefaultExtension = "DOC"
            End If
            Return strDefaultExtension
        End Get
    End Property
#Region ""
    Private HostFramework As Act.Framework.ActFramework
    Private usrExplorerControl As usrExplorer

    Sub New(HostFramework As Act.Framework.ActFramework, usrExplorer As usrExplorer)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        Me.HostFramework = HostFramework
        Me.usrExplorerControl = usrExplorer
        PopulateHistoryButtons()
    End Sub
    Private Sub PopulateHistoryButtons()
        Try
            Me.cboTypes.Items.Clear()
            ' Activity type names fill cboTypes, and the name selected here decides which history
            ' types and regarding picklist are loaded below.
            Dim objActivityTypes() As Act.Framework.Activities.ActivityType = Me.HostFramework.Activities.GetActivityTypes(False)
            For Each objActivityType As Act.Framework.Activities.ActivityType In objActivityTypes
                Me.cboTypes.Items.Add(objActivityType.Name)
            Next
            Me.cboTypes.SelectedItem = Me.usrExplorerControl.usrExplorer_ActivityName
            ' If the saved activity name is not in the list, the first type is chosen so the
            ' lookups below have a type to work with.
            If Me.cboTypes.SelectedIndex = -1 Then
                Me.cboTypes.SelectedIndex = 0
            End If
            '1 results
            Me.cboResults1.DataSource = Nothing
            Me.cboResults1.Items.Clear()
            ' Result names come from the history types of the selected activity. For example, a
            ' saved "Call" type lists only Call results.
            Dim objHistoryTypes() As Act.Framework.Histories.HistoryType = Me.HostFramework.Histories.GetHistoryTypes(Me.HostFramework.Activities.GetActivityType(Me.cboTypes.SelectedItem.ToString))
            For Each objHistoryType As Act.Framework.Histories.HistoryType In objHistoryTypes
                Me.cboResults1.Items.Add(objHistoryType.Name)
            Next
            Me.cboResults1.SelectedItem = Me.usrExplorerControl.usrExplorer_Results
            ' A saved result that is not among this type's results falls back to the first one,
            ' unless the type has no results.
            If cboResults1.SelectedIndex = -1 AndAlso cboResults1.Items.Count > 0 Then
                Me.cboResults1.SelectedIndex = 0
            End If
            ' Each assignment that changes a check box fires its CheckedChanged handler, so the
            ' linked controls are enabled or disabled to match the loaded value.
            Me.chkOpen1.Checked = Me.usrExplorerControl.usrExplorer_Open
            Me.chkUseTimer.Checked = Me.usrExplorerControl.usrExplorer_UseTimer
            Me.chkOpenTimeBilled.Checked = Me.usrExplorerControl.usrExplorer_TimeBilled

            Me.cboRegarding.DataSource = Me.HostFramework.Activities.GetRegardingPicklist(Me.HostFramework.Activities.GetActivityType(Me.cboTypes.SelectedItem)).Items
            ' These steps clear the text that binding puts in the box, so the box starts empty
            ' unless the loop below finds the saved value.
            Me.cboRegarding.SelectedItem = -1
            Me.cboRegarding.SelectedText = ""
            Me.cboRegarding.Text = ""

            ' Matches the saved regarding against each picklist item's value and selects the first
            ' match.
            For Each lvi As PickLists.PickListItem In Me.cboRegarding.DataSource
                If lvi.value = Me.usrExplorerControl.usrExplorer_Regarding Then
                    Me.cboRegarding.SelectedItem = lvi
                    Exit For
                End If
            Next

            Me.txtNotes.Text = Me.usrExplorerControl.usrExplorer_Notes
            Me.txtBillType.Text = Me.usrExplorerControl.usrExplorer_BillType
            Me.chkCreateHistory.Checked = Me.usrExplorerControl.usrExplorer_History_Create

            'set event handler
            AddHandler Me.cboTypes.SelectedIndexChanged, AddressOf cboTypes1_SelectedIndexChanged

        Catch ex As Exception
            Utilities.LogError.Write(ex, "PopulateHistoryButtons")
        End Try


    End Sub
    ''' <summary>
    ''' Rebuilds the result and regarding lists for the newly chosen activity type. It does not
    ''' restore saved values, so the first result is selected and regarding starts empty.
    ''' </summary>
    Private Sub cboTypes1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Me.cboResults1.Items.Clear()
            Dim objHistoryTypes() As Act.Framework.Histories.HistoryType = Me.HostFramework.Histories.GetHistoryTypes(Me.HostFramework.Activities.GetActivityType(Me.cboTypes.SelectedItem.ToString))
            For Each objHistoryType As Act.Framework.Histories.HistoryType In objHistoryTypes
                Me.cboResults1.Items.Add(objHistoryType.Name)
            Next
            If Me.cboResults1.Items.Count > 0 Then
                Me.cboResults1.SelectedIndex = 0
            End If

            Me.cboRegarding.DataSource = Me.HostFramework.Activities.GetRegardingPicklist(Me.HostFramework.Activities.GetActivityType(Me.cboTypes.SelectedItem)).Items
            Me.cboRegarding.SelectedItem = -1
            Me.cboRegarding.SelectedText = ""
            Me.cboRegarding.Text = ""

        Catch ex As Exception
            Utilities.LogError.Write(ex, "cboTypes1_SelectedIndexChanged")
        End Try


    End Sub

    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSave.Click
        Try


            ' Nothing is saved here, so the entered values are read through the get* properties.
            Me.Close()
        Catch ex As Exception
            Utilities.LogError.Write(ex, "btnSave_Click")
        End Try

    End Sub

    Private Sub chkCreateHistory_CheckedChanged(sender As Object, e As EventArgs) Handles chkCreateHistory.CheckedChanged
        ' When no history is to be created, the whole actions panel is disabled.
        pnlActions.Enabled = chkCreateHistory.Checked
    End Sub

    Private Sub chkOpenTimeBilled_CheckedChanged(sender As Object, e As EventArgs) Handles chkOpenTimeBilled.CheckedChanged
        Me.txtBillType.Enabled = chkOpenTimeBilled.Checked
    End Sub


    Private Sub chkOpen1_CheckedChanged(sender As Object, e As EventArgs) Handles chkOpen1.CheckedChanged
        ' The type and result choices can be edited only while the open box is checked.
        cboTypes.Enabled = chkOpen1.Checked
        cboResults1.Enabled = chkOpen1.Checked
    End Sub

#End Region

End Class
