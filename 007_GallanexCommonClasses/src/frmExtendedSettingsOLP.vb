' A Windows Forms dialog that stores opportunity-list settings in a Preferences_Impact store. Each
' setting is a checkbox/text pair, plus up to four status names and how many of them are in use.
' On load, the store is built, every control is filled from it, and only then is the status-count
' handler attached. Changing the status count, or clicking Save, writes every control back and
' reloads, so enabling of the status fields follows the count. Handlers are detached around each
' save so the reload cannot trigger another save.
Imports System.IO
Imports Act.Framework
Imports Act.Framework.Global
Imports Act.Framework.Logging
Imports Act.Framework.Persistence
Imports Act.Shared.Collections
Imports Act.Shared.ObjectMap
Imports Act.Shared.Utilities
Imports Act.UI
Imports Act.UI.Core


''' <summary>
''' Checkbox states are kept as the strings "TRUE" and "FALSE". Text fields are stored under keys
''' named after their controls, except the entity name, which is saved under a fixed key.
''' </summary>
Public Class frmExtendedSettingsOLP
    'NOTE: The file names changed in this tool to indicate that this is for Opportunity List

    Dim PreferencesToolkitOLP As Preferences_Impact
    ''' <summary>
    ''' Builds its own store, as the Load handler does, so it can run before the form loads. If the
    ''' key sPrefTextString has no value, the default name is shown and written back. For example,
    ''' an empty stored value with default "Opportunity" shows "Opportunity" and saves it under that
    ''' key.
    ''' </summary>
    Public Sub SetEntityName(ByVal sPrefTextString As String, ByVal sDefaultEntityName As String)
        PreferencesToolkitOLP = New Preferences_Impact(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\Gallanex Impact V4\" & "\Gallanex.Views.OpportunityList\", CommonPlugin.ACTFM.SupplementalFileManager.Workgroup.Path.ToString)
        txtEntityName.Text = PreferencesToolkitOLP.GetValue(sPrefTextString)

        If txtEntityName.Text = String.Empty Then
            txtEntityName.Text = sDefaultEntityName
            PreferencesToolkitOLP.SetValue(sPrefTextString, sDefaultEntityName)
        End If

    End Sub
    ''' <summary>
    ''' The store must exist before LoadPreferences reads from it. Handlers are attached after
    ''' loading, so filling NumStatus from stored values does not fire a save.
    ''' </summary>
    Private Sub ofrmMoreOpportunityList_Load(ByVal sender As Object, _
        ByVal e As System.EventArgs) Handles MyBase.Load

        PreferencesToolkitOLP = New Preferences_Impact(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\Gallanex Impact V4\" & "\Gallanex.Views.OpportunityList\", CommonPlugin.ACTFM.SupplementalFileManager.Workgroup.Path.ToString)

        LoadPreferences()
        Addhandlers()


    End Sub
    ''' <summary>
    ''' Pairs with Removehandlers. Each add should be matched by a remove, otherwise one value
    ''' change would run NumStatus_ValueChanged more than once.
    ''' </summary>
    Private Sub Addhandlers()

        AddHandler NumStatus.ValueChanged, AddressOf NumStatus_ValueChanged

    End Sub
    Private Sub Removehandlers()
        RemoveHandler NumStatus.ValueChanged, AddressOf NumStatus_ValueChanged

    End Sub
    ''' <summary>
    ''' SavePreferences returns True or rethrows. The dialog therefore closes with OK after every
    ''' save that finishes. On an exception it stays open and the exception leaves this handler.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        If SavePreferences() Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        End If

    End Sub
    ''' <summary>
    ''' Any stored value other than "TRUE", including a missing or empty one, leaves a checkbox
    ''' unchecked. Text boxes take the stored string as it is. Any exception in the outer block is
    ''' caught and the function still returns True.
    ''' </summary>
    Private Function LoadPreferences() As Boolean

        Try
            chkOppName.Checked = IIf(PreferencesToolkitOLP.GetValue("chkOppName") = "TRUE", True, False)
            txtOpportunityName.Text = PreferencesToolkitOLP.GetValue("txtOpportunityName")
            chkProcess.Checked = IIf(PreferencesToolkitOLP.GetValue("chkProcess") = "TRUE", True, False)
            txtProcess.Text = PreferencesToolkitOLP.GetValue("txtProcess")
            chkStage.Checked = IIf(PreferencesToolkitOLP.GetValue("chkStage") = "TRUE", True, False)
            txtStage.Text = PreferencesToolkitOLP.GetValue("txtStage")
            chkEstCloseDate.Checked = IIf(PreferencesToolkitOLP.GetValue("chkEstCloseDate") = "TRUE", True, False)
            txtEstCloseDate.Text = PreferencesToolkitOLP.GetValue("txtEstCloseDate")
            chkStatus.Checked = IIf(PreferencesToolkitOLP.GetValue("chkStatus") = "TRUE", True, False)
            txtStatus.Text = PreferencesToolkitOLP.GetValue("txtStatus")
            chkGroups.Checked = IIf(PreferencesToolkitOLP.GetValue("chkGroups") = "TRUE", True, False)
            txtGroups.Text = PreferencesToolkitOLP.GetValue("txtGroups")
            chkCompanies.Checked = IIf(PreferencesToolkitOLP.GetValue("chkCompanies") = "TRUE", True, False)
            txtCompanies.Text = PreferencesToolkitOLP.GetValue("txtCompanies")
            chkProbability.Checked = IIf(PreferencesToolkitOLP.GetValue("chkProbability") = "TRUE", True, False)
            txtProbability.Text = PreferencesToolkitOLP.GetValue("txtProbability")
            chkOpen.Checked = IIf(PreferencesToolkitOLP.GetValue("chkOpen") = "TRUE", True, False)
            txtOpen.Text = PreferencesToolkitOLP.GetValue("txtOpen")
            chkPrivate.Checked = IIf(PreferencesToolkitOLP.GetValue("chkPrivate") = "TRUE", True, False)
            txtIsPrivate.Text = PreferencesToolkitOLP.GetValue("txtIsPrivate")
            chkContact.Checked = IIf(PreferencesToolkitOLP.GetValue("chkContact") = "TRUE", True, False)
            txtContacts.Text = PreferencesToolkitOLP.GetValue("txtContacts")

            chkProdctsServices.Checked = IIf(PreferencesToolkitOLP.GetValue("chkProdctsServices") = "TRUE", True, False)
            txtProductsServices.Text = PreferencesToolkitOLP.GetValue("txtProductsServices")
            chkBilltoShipto.Checked = IIf(PreferencesToolkitOLP.GetValue("chkBilltoShipto") = "TRUE", True, False)
            txtBilltoShipto.Text = PreferencesToolkitOLP.GetValue("txtBilltoShipto")
            chkUserFields.Checked = IIf(PreferencesToolkitOLP.GetValue("chkUserFields") = "TRUE", True, False)
            txtUserFields.Text = PreferencesToolkitOLP.GetValue("txtUserFields")
            chkInformation.Checked = IIf(PreferencesToolkitOLP.GetValue("chkInformation") = "TRUE", True, False)
            txtInformation.Text = PreferencesToolkitOLP.GetValue("txtInformation")
            chkNotesDetails.Checked = IIf(PreferencesToolkitOLP.GetValue("chkNotesDetails") = "TRUE", True, False)
            txtNotesDetails.Text = PreferencesToolkitOLP.GetValue("txtNotesDetails")
            chkActivities.Checked = IIf(PreferencesToolkitOLP.GetValue("chkActivities") = "TRUE", True, False)
            txtActivities.Text = PreferencesToolkitOLP.GetValue("txtActivities")
            ' The defaults are set first, so a missing stored value keeps a count of 4 and the
            ' four standard status names.
            NumStatus.Value = 4
            txtStatus1.Text = "Open"
            txtStatus2.Text = "Closed - Won"
            txtStatus3.Text = "Closed - Lost"
            txtStatus4.Text = "Inactive"

            Dim iNumStatusCount As Integer

            ' If CInt fails on a non-numeric count, the inner catch skips the remaining reads. All
            ' four status names then keep their defaults. For example, "abc" leaves the count at 4
            ' and the names "Open", "Closed - Won", "Closed - Lost" and "Inactive".
            Try
                If PreferencesToolkitOLP.GetValue("numStatuses") <> String.Empty Then
                    iNumStatusCount = CInt(PreferencesToolkitOLP.GetValue("numStatuses"))
                    ' Only a count from 1 to 4 replaces the default. A stored "0" or "7" leaves
                    ' NumStatus at 4.
                    If iNumStatusCount > 0 And iNumStatusCount < 5 Then
                        NumStatus.Value = iNumStatusCount
                    End If
                End If
                ' An empty stored name never replaces a default. Clearing a status text box and
                ' saving therefore brings the default name back on the next reload.
                If PreferencesToolkitOLP.GetValue("txtStatus1") <> String.Empty Then
                    txtStatus1.Text = PreferencesToolkitOLP.GetValue("txtStatus1")
                End If
                If PreferencesToolkitOLP.GetValue("txtStatus2") <> String.Empty Then
                    txtStatus2.Text = PreferencesToolkitOLP.GetValue("txtStatus2")
                End If
                If PreferencesToolkitOLP.GetValue("txtStatus3") <> String.Empty Then
                    txtStatus3.Text = PreferencesToolkitOLP.GetValue("txtStatus3")
                End If
                If PreferencesToolkitOLP.GetValue("txtStatus4") <> String.Empty Then
                    txtStatus4.Text = PreferencesToolkitOLP.GetValue("txtStatus4")
                End If

            Catch ex As Exception
            End Try

            ' Enables the first N status text boxes and their labels and disables the rest. With a
            ' count of 2, boxes 1 and 2 are enabled and boxes 3 and 4 are disabled. Case Else also
            ' resets the value to 4 and enables all four.
            Select Case NumStatus.Value
                Case Is < 0
                    NumStatus.Value = 4
                Case 1
                    txtStatus1.Enabled = True
                    lblStatus1.Enabled = True
                    txtStatus2.Enabled = False
                    lblStatus2.Enabled = False
                    txtStatus3.Enabled = False
                    lblStatus3.Enabled = False
                    txtStatus4.Enabled = False
                    lblStatus4.Enabled = False
                Case 2
                    txtStatus1.Enabled = True
                    lblStatus1.Enabled = True
                    txtStatus2.Enabled = True
                    lblStatus2.Enabled = True
                    txtStatus3.Enabled = False
                    lblStatus3.Enabled = False
                    txtStatus4.Enabled = False
                    lblStatus4.Enabled = False
                Case 3
                    txtStatus1.Enabled = True
                    lblStatus1.Enabled = True
                    txtStatus2.Enabled = True
                    lblStatus2.Enabled = True
                    txtStatus3.Enabled = True
                    lblStatus3.Enabled = True
                    txtStatus4.Enabled = False
                    lblStatus4.Enabled = False
                Case Else
                    NumStatus.Value = 4
                    txtStatus1.Enabled = True
                    lblStatus1.Enabled = True
                    txtStatus2.Enabled = True
                    lblStatus2.Enabled = True
                    txtStatus3.Enabled = True
                    lblStatus3.Enabled = True
                    txtStatus4.Enabled = True
                    lblStatus4.Enabled = True
            End Select

        Catch ex As Exception

            Return True
        End Try
        Return True

    End Function

    ''' <summary>
    ''' Detaching the handler first matters. The reload at the end assigns NumStatus.Value, and with
    ''' the handler attached that would call this method again.
    ''' </summary>
    Private Function SavePreferences() As Boolean

        Try
            Removehandlers()


            ' Written under a fixed key whatever key SetEntityName was given. SetEntityName reads
            ' the same value back only when it is called with this key.
            PreferencesToolkitOLP.SetValue("Act.Entity.Opportunity.Text", txtEntityName.Text)
            PreferencesToolkitOLP.SetValue("chkOppName", IIf(chkOppName.Checked, "TRUE", "FALSE"))
            PreferencesToolkitOLP.SetValue("txtOpportunityName", txtOpportunityName.Text)
            PreferencesToolkitOLP.SetValue("chkProcess", IIf(chkProcess.Checked, "TRUE", "FALSE"))
            PreferencesToolkitOLP.SetValue("txtProcess", txtProcess.Text)
            PreferencesToolkitOLP.SetValue("chkStage", IIf(chkStage.Checked, "TRUE", "FALSE"))
            PreferencesToolkitOLP.SetValue("txtStage", txtStage.Text)
            PreferencesToolkitOLP.SetValue("chkEstCloseDate", IIf(chkEstCloseDate.Checked, "TRUE", "FALSE"))
            PreferencesToolkitOLP.SetValue("txtEstCloseDate", txtEstCloseDate.Text)
            PreferencesToolkitOLP.SetValue("chkStatus", IIf(chkStatus.Checked, "TRUE", "FALSE"))
            PreferencesToolkitOLP.SetValue("txtStatus", txtStatus.Text)
            PreferencesToolkitOLP.SetValue("chkGroups", IIf(chkGroups.Checked, "TRUE", "FALSE"))
            PreferencesToolkitOLP.SetValue("txtGroups", txtGroups.Text)
            PreferencesToolkitOLP.SetValue("chkCompanies", IIf(chkCompanies.Checked, "TRUE", "FALSE"))
            PreferencesToolkitOLP.SetValue("txtCompanies", txtCompanies.Text)
            PreferencesToolkitOLP.SetValue("chkProbability", IIf(chkProbability.Checked, "TRUE", "FALSE"))
            PreferencesToolkitOLP.SetValue("txtProbability", txtProbability.Text)
            PreferencesToolkitOLP.SetValue("chkOpen", IIf(chkOpen.Checked, "TRUE", "FALSE"))
            PreferencesToolkitOLP.SetValue("txtOpen", txtOpen.Text)
            PreferencesToolkitOLP.SetValue("chkPrivate", IIf(chkPrivate.Checked, "TRUE", "FALSE"))
            PreferencesToolkitOLP.SetValue("txtIsPrivate", txtIsPrivate.Text)
            PreferencesToolkitOLP.SetValue("chkContact", IIf(chkContact.Checked, "TRUE", "FALSE"))
            PreferencesToolkitOLP.SetValue("txtContacts", txtContacts.Text)

            PreferencesToolkitOLP.SetValue("chkProdctsServices", IIf(chkProdctsServices.Checked, "TRUE", "FALSE"))
            PreferencesToolkitOLP.SetValue("txtProductsServices", txtProductsServices.Text)

            PreferencesToolkitOLP.SetValue("chkBilltoShipto", IIf(chkBilltoShipto.Checked, "TRUE", "FALSE"))
            PreferencesToolkitOLP.SetValue("txtBilltoShipto", txtBilltoShipto.Text)
            PreferencesToolkitOLP.SetValue("chkUserFields", IIf(chkUserFields.Checked, "TRUE", "FALSE"))
            PreferencesToolkitOLP.SetValue("txtUserFields", txtUserFields.Text)
            PreferencesToolkitOLP.SetValue("chkInformation", IIf(chkInformation.Checked, "TRUE", "FALSE"))
            PreferencesToolkitOLP.SetValue("txtInformation", txtInformation.Text)
            PreferencesToolkitOLP.SetValue("chkNotesDetails", IIf(chkNotesDetails.Checked, "TRUE", "FALSE"))
            PreferencesToolkitOLP.SetValue("txtNotesDetails", txtNotesDetails.Text)
            PreferencesToolkitOLP.SetValue("chkActivities", IIf(chkActivities.Checked, "TRUE", "FALSE"))
            PreferencesToolkitOLP.SetValue("txtActivities", txtActivities.Text)
            ' The count is written as its ToString form. LoadPreferences reads it back with CInt
            ' and accepts only 1 to 4.
            PreferencesToolkitOLP.SetValue("numStatuses", NumStatus.Value.ToString)
            PreferencesToolkitOLP.SetValue("txtStatus1", txtStatus1.Text)
            PreferencesToolkitOLP.SetValue("txtStatus2", txtStatus2.Text)
            PreferencesToolkitOLP.SetValue("txtStatus3", txtStatus3.Text)
            PreferencesToolkitOLP.SetValue("txtStatus4", txtStatus4.Text)

            ' Reloading runs the enable and disable logic again for the new count. It also turns
            ' empty status names back into their defaults. Handlers are then attached again for
            ' further edits.
            LoadPreferences()
            Addhandlers()
        Catch ex As Exception
            ' Rethrowing means the dialog does not close. If the exception comes before the
            ' reload, Addhandlers is skipped, so later count changes stop saving.
            Throw ex
        End Try

        Return True

    End Function

   
    ''' <summary>
    ''' Each change to the status count saves every setting, not only the count. For example,
    ''' changing 4 to 3 writes numStatuses "3", reloads, and disables the fourth status box and its
    ''' label.
    ''' </summary>
    Private Sub NumStatus_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        SavePreferences()

    End Sub

End Class
